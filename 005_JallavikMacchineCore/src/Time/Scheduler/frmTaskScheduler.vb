' Shows the application's scheduled tasks in a grid and lets the user add and delete them through
' the edit-menu contract. Grid cells are reformatted per column: timestamps, intervals, the owning
' user and the last trigger error. The New drop-down is built once from the scheduler's
' task-target types, and each menu item carries its type row through mnuAdd_Click into NewItem.
' Adding and deleting both go through the shared scheduler: create or delete, then Save, with
' failures reported via EventMan.Display. Access is gated by a lazily cached minimum authorization
' and a database revision check.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Attributes
Imports Jallavik.Framework.Core.Time.Scheduler.Events
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.Users

Namespace Time.Scheduler
Public Class frmTaskScheduler
    Implements IAppWinStyle, Framework.UI.Menu.ISupportsEdit, IUserSupportInterface

#Region "Private members"
    ''' <summary>
    ''' Cache for the Scheduler property; it stays Nothing until that property is first read.
    ''' </summary>
    Private cScheduler As clTaskScheduler

    ''' <summary>
    ''' True once the New drop-down has been filled, so reopening it does not add the same items
    ''' again.
    ''' </summary>
    Private boPopulateAddButton As Boolean

    Private cAutMin As clAutorizzazioneUtente = Nothing

    Private cAutorizzazioneUtente As clAutorizzazioneUtente = Nothing
#End Region ' Private members

#Region "Public properties"
    Public ReadOnly Property Scheduler As clTaskScheduler
        Get
            ' Fetched once from the running application and then reused, so every later read
            ' returns the same scheduler instance.
            If cScheduler Is Nothing Then cScheduler = BaseApp(Of Jallavik.Macchine.App.CEMApp).Current.Scheduler

            Return cScheduler
        End Get
    End Property
#End Region ' Public properties

#Region "Grid events"
    ''' <summary>
    ''' Columns are matched case-insensitively by name. When no branch sets e.Format, the grid keeps
    ''' its default text, which is the case for zero or missing timestamps and intervals.
    ''' </summary>
    Private Sub grdTasks_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdTasks.CustomAspectToStringConverting
        Dim szColumn As String = e.Column.ToLowerInvariant

        If szColumn.EndsWith("unixtimestamp") Then
            Dim lTimestamp As Long = BaseApp.NotNull(e.Value, CLng(0))

            If lTimestamp > 0 Then
                ' A positive value is converted to a UTC date by TimeUtils and then shown in local
                ' time.
                Dim dtDateTime As Date = TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lTimestamp)

                e.Format = dtDateTime.ToLocalTime.ToString

                Return
            End If
        ElseIf szColumn = "interval" Then
            Dim lTimestamp As Long = BaseApp.NotNull(e.Value, CLng(0))

            If lTimestamp > 0 Then
                ' The stored value is used as TimeSpan ticks. Example: 972,000,000,000 ticks is 1
                ' day 3 hours, shown as "27h:00m:00s" because days are folded into the hour count.
                Dim ts As New TimeSpan(lTimestamp)

                e.Format = String.Format("{0:00}h:{1:mm\m\:ss\s}", ts.Days * 24 + ts.Hours, ts)

                Return
            End If
        ElseIf szColumn = "guidp_user" Then
            Dim guidUser As Guid = BaseApp.NotNull(e.Value, Guid.Empty)

            If guidUser = Guid.Empty Then
                e.Format = String.Empty

                Return
            End If

            ' Only the current user's GUID can be resolved, using that user's "CI" field. Any
            ' other non-empty GUID is shown blank.
            If guidUser = clUtente.CurrentUser.UserGUID Then
                e.Format = clUtente.CurrentUser.Campi("CI", String.Empty)

                Return
            End If

            e.Format = String.Empty

            Return
        ElseIf szColumn = "lasttriggerexception" Then
            ' A non-null exception is shown by its message. A null one leaves the cell with its
            ' default text.
            Dim exc As Exception = BaseApp.NotNull(e.Value, CType((Nothing), Exception))

            If exc Is Nothing Then
            Else
                e.Format = exc.Message
            End If

            Return
        End If
    End Sub
#End Region ' Grid events

#Region "Form events"
    Private Sub frmTaskScheduler_Load(sender As Object, e As EventArgs) Handles Me.Load
        grdTasks.ColumnCheckVisible = False
        grdTasks.ColumnIconVisible = True
        grdTasks.ColumnRadioVisible = False

        ' If the saved layout cannot be loaded, the form stays unbound: no empty-list message and
        ' no data source.
        If Not grdTasks.LoadLayout("SCHEDULER.MAN") Then
            Return
        End If

        grdTasks.EmptyListMsg = BaseApp.GetString("Nessuna attività pianificata per questa sessione")

        ' The grid is bound to the scheduler's dataset only while the P1 tab is selected.
        If tabFilter.SelectedTab Is P1 Then
            grdTasks.SetDataSource(Scheduler.InternalDataset, "fraTaskScheduler")
        End If
    End Sub

    Private Sub mnuAdd_Click(sender As Object, e As EventArgs)
        ' Tag holds the task-type DataRow set in priPopulateAddButton. When NewItem fails, the
        ' queued events (such as the duplicate warning or the error) are shown.
        If NewItem(CType(DirectCast(sender, ToolStripMenuItem).Tag, DataRow)) = False Then
            BaseApp.Current.EventMan.Display()

            Return
        End If

        ' CanShowProperties always returns False, so this branch is never taken as the form
        ' stands.
        If CanShowProperties = True Then
            ShowProperties()
        End If
    End Sub

    Private Sub tbrNew_DropDownOpening(sender As Object, e As EventArgs) Handles tbrNew.DropDownOpening
        priPopulateAddButton()
    End Sub

    ''' <summary>
    ''' Returns whether the menu is populated. Rows whose attribute lacks a Name or a Description
    ''' get no menu item.
    ''' </summary>
    Private Function priPopulateAddButton() As Boolean
        Try
            If boPopulateAddButton = False Then
                Dim dtTypes As DataTable = Scheduler.TableTaskTargetsTypes

                For Each dr As DataRow In dtTypes.Rows
                    Dim att As TaskTargetAttribute = CType(dr("Attribute"), TaskTargetAttribute)

                    If att.Name = String.Empty Then Continue For
                    If att.Description = String.Empty Then Continue For

                    Dim mnu As New ToolStripMenuItem(att.Description, Nothing, AddressOf mnuAdd_Click)

                    ' Menu names are derived from the attribute Name, so they are unique only if
                    ' the type names are.
                    mnu.Name = String.Format("mnuAdd{0}", att.Name)
                    mnu.Tag = dr

                    tbrNew.DropDownItems.Add(mnu)
                Next

                boPopulateAddButton = True
            End If
        Catch ex As Exception
            ' Clearing the flag makes the next drop-down opening try to build the menu again.
            boPopulateAddButton = False

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boPopulateAddButton
    End Function

    Public Sub New()
        InitializeComponent()
        ' Skipped in the designer so that theming and the help file are applied only at run time.
        If Not BaseApp.DesignMode Then
            Framework.App.BaseApp.FixDefaultFont(Controls)
            If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            hlpProv.HelpNamespace = Framework.App.BaseApp.HelpFile
        End If
    End Sub
#End Region ' Form events

#Region "ISupportsEdit"

    Public ReadOnly Property CanCopy As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanCut As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanDelete As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanDelete
        Get
            ' Delete is enabled exactly when a grid row is selected.
            Return grdTasks.SelectedObject IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CanPaste As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanShowProperties As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RedoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property UndoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

    Public Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy
        Throw New NotImplementedException
    End Sub

    Public Sub Cut() Implements Framework.UI.Menu.ISupportsEdit.Cut
        Throw New NotImplementedException
    End Sub

    Public Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete
        Dim blnSuccess As Boolean = False
        Dim szItemDescription As String = BaseApp.GetString("<sconosciuto>")

        Try
            ' Any early Exit Try leaves blnSuccess False, so the final Display still runs.
            Dim rw As DataRow = grdTasks.ObjectToDataRow()

            If rw Is Nothing Then Exit Try

            Dim tw As clTaskWrapper = Scheduler.Tasks(rw("GUID"))

            If tw Is Nothing Then Exit Try

            szItemDescription = tw.Name

            ' Queues the event for this task's name. The Display call below returns the user's
            ' answer, and only Yes lets deletion proceed.
            BaseApp.Current.EventMan.Generate(19770, szItemDescription)

            ' Save runs only after DeleteTask succeeds, so a refused or failed deletion never
            ' persists. A "No" answer also leaves blnSuccess False.
            If BaseApp.Current.EventMan.Display() = Framework.Core.Log.enMsgBoxResult.Yes AndAlso Scheduler.DeleteTask(tw) = True Then
                blnSuccess = Scheduler.Save(tw)
            End If
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(19746, ex, szItemDescription)

            blnSuccess = False
        End Try

        If blnSuccess = False Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Public Sub Paste() Implements Framework.UI.Menu.ISupportsEdit.Paste
        Throw New NotImplementedException
    End Sub

    Public Sub Redo() Implements Framework.UI.Menu.ISupportsEdit.Redo
        Throw New NotImplementedException
    End Sub

    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' Creates and saves one task of the type described by rowType. Returns True only when Save
    ''' succeeds, and False when a task with the same Name exists or an exception occurs.
    ''' </summary>
    Public Overridable Function NewItem(rowType As DataRow) As Boolean
        Dim boSuccess As Boolean = False
        Dim szItemDescription As String = BaseApp.GetString("<sconosciuto>")

        Try
            Dim tw As clTaskWrapper = Nothing

            szItemDescription = rowType("Name").ToString

            ' The existing-task check matches on the type row's Name, so at most one task per type
            ' can be added this way.
            Dim FiltroTaskEsistenti As String = String.Format(" Name = '{0}' ", szItemDescription)
            Dim TasksEsistenti As IList(Of clTaskWrapper) = Scheduler.FilterTaskWrappers(FiltroTaskEsistenti)

            If TasksEsistenti IsNot Nothing AndAlso TasksEsistenti.Count > 0 Then
                ' The duplicate is reported through EventMan and boSuccess stays False. The caller
                ' then displays the queued event.
                BaseApp.Current.EventMan.Generate(19761, szItemDescription)
            Else
                tw = Scheduler.NewTask(rowType)

                If tw IsNot Nothing Then
                    boSuccess = Scheduler.Save(tw)
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(19746, ex, szItemDescription)

            boSuccess = False
        End Try

        Return boSuccess
    End Function

    Public Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties
    End Sub

    Public Sub Undo() Implements Framework.UI.Menu.ISupportsEdit.Undo
        Throw New NotImplementedException
    End Sub

    Public Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
    End Sub

    Public ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
        Get
            ' Looked up once from the authorization library and cached in cAutMin.
            If cAutMin Is Nothing Then cAutMin = clUtente.LibreriaAutorizzazioni(Jallavik.Framework.Users.enAutorizzazioni.IMP_Utenti_Get)

            Return cAutMin
        End Get
    End Property

    Public Property AutorizzazioneUtente() As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
        Get
            Return cAutorizzazioneUtente
        End Get
        Set(value As clAutorizzazioneUtente)
            cAutorizzazioneUtente = value
        End Set
    End Property

    Public Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
        ' AutorizzazioneMinimaRichiesta always resolves to IMP_Utenti_Get, so the first branch
        ' runs and authorization is requested from another user. Case Else denies.
        Select Case AutorizzazioneMinimaRichiesta.ID
            Case enAutorizzazioni.IMP_Utenti_Get
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID,
                    AutorizzazioneMinimaRichiesta,
                    clUtente.CurrentUser.ToString)
            Case Else
                Return enAutorizzazioneElevata.Nega
        End Select
    End Function

    Public Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
        ' The form's conditions hold only when the database passes the Revision36 check.
        Return BaseApp.Current.EventMan.DBRevisionCheck(enRevisioni.Revision36)
    End Function

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            ' panTitolo is the only control exposed as the window's title area.
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region ' ISupportsEdit
End Class
End Namespace
