' Drives a restore wizard that brings a database back from a backup file through a clRANU engine.
' The welcome page first offers to delete scheduled tasks named Restore. The requirements page
' builds a text from the current connection and enables Next only while the agreement box is
' ticked. The source page lets the user pick a .bak file on the server, lists its backup sets in a
' grid and chooses between the last set and a selected row. Leaving that page confirms the
' restore, runs it and moves to the finish page, which calls the host's after-action delegate. The
' pages share their state through SetDevice, SetNumber, DataSource and LastStatus, and the host
' plugs in behaviour through the delegate properties.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql

Namespace Data.Sql
Public Class frmWizardRestoreDB


#Region "Database members"

    ''' <summary>
    ''' Created in the constructor only outside design mode. The restore, the server browse dialog
    ''' and the reading of backup contents all use this one engine.
    ''' </summary>
    Private cEngine As clRANU = Nothing
    ''' <summary>
    ''' Created on the first priFillSetHeader call and reused after that, with only its DataSource
    ''' replaced for each new file.
    ''' </summary>
    Private bsHeader As BindingSource = Nothing

    ''' <summary>
    ''' Cache for the requirements text. pagRequirements_Show fills it while it is still empty, so
    ''' the text is normally built once for the life of the form.
    ''' </summary>
    Private sRequirements As String = String.Empty

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Requirements() As String
        Get
            Return sRequirements
        End Get
        Protected Set(ByVal value As String)
            sRequirements = value
        End Set
    End Property

    ''' <summary>
    ''' Server name from the current connection, set by priMakeRequirementsText. Several methods
    ''' test it for "(LocalDB)" to choose between the single-file mode and the whole-server mode.
    ''' </summary>
    Private sDataSource As String = String.Empty

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property DataSource() As String
        Get
            Return sDataSource
        End Get
        Protected Set(ByVal value As String)
            sDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' A non-empty value marks a connection that attaches a database file. In that case
    ''' priMakeRequirementsText clears InitialCatalog and uses the desktop requirements text.
    ''' </summary>
    Private sAttachDBFileName As String = String.Empty

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AttachDBFileName() As String
        Get
            Return sAttachDBFileName
        End Get
        Protected Set(ByVal value As String)
            sAttachDBFileName = value
        End Set
    End Property

    Private sInitialCatalog As String = String.Empty

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property InitialCatalog() As String
        Get
            Return sInitialCatalog
        End Get
        Protected Set(ByVal value As String)
            sInitialCatalog = value
        End Set
    End Property

    ''' <summary>
    ''' Path of the backup file to restore. The setter also writes the path into txtSetDevice, so
    ''' assigning the property keeps the text box in step. buDefault_Click sets it back to empty.
    ''' </summary>
    Private sSetDevice As String = String.Empty

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SetDevice() As String
        Get
            Return sSetDevice
        End Get
        Protected Set(ByVal value As String)
            sSetDevice = value
            txtSetDevice.Text = sSetDevice
        End Set
    End Property

    ''' <summary>
    ''' Backup set to restore. 0 stands for the last set (opiSetLast); any other value is the
    ''' 1-based grid row chosen with opiSetSelected. RestoreDatabase hands it to the engine.
    ''' </summary>
    Private iSetNumber As Integer = 0

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SetNumber() As Integer
        Get
            Return iSetNumber
        End Get
        Set(ByVal value As Integer)
            iSetNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Result of the most recent restore attempt, read by the finish page and by OnAfterAction.
    ''' </summary>
    Private byLastStatus As enRANUActionStatus = enRANUActionStatus.Unknown

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property LastStatus() As enRANUActionStatus
        Get
            Return byLastStatus
        End Get
        Protected Set(ByVal value As enRANUActionStatus)
            byLastStatus = value
        End Set
    End Property

#End Region

#Region "Theatre delegates"

    ''' <summary>
    ''' The host assigns these delegates before showing the form. Each is called only when it is not
    ''' Nothing, and their getters are Protected, so only derived classes can read them back.
    ''' </summary>
    Dim deleOpening As EventHandler(Of System.EventArgs) = Nothing

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property OpeningDelegate() As EventHandler(Of System.EventArgs)
        Protected Get
            Return deleOpening
        End Get
        Set(ByVal value As EventHandler(Of System.EventArgs))
            deleOpening = value
        End Set
    End Property

    Dim deleClosing As EventHandler(Of System.EventArgs) = Nothing

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ClosingDelegate() As EventHandler(Of System.EventArgs)
        Protected Get
            Return deleClosing
        End Get
        Set(ByVal value As EventHandler(Of System.EventArgs))
            deleClosing = value
        End Set
    End Property

    ''' <summary>
    ''' Receives the Name of the wizard page that is current when Help is clicked.
    ''' </summary>
    Dim deleHelping As EventHandler(Of EventArgs(Of String)) = Nothing

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property HelpingDelegate() As EventHandler(Of EventArgs(Of String))
        Protected Get
            Return deleHelping
        End Get
        Set(ByVal value As EventHandler(Of EventArgs(Of String)))
            deleHelping = value
        End Set
    End Property

    ''' <summary>
    ''' A handler that sets Cancel to True stops the restore and keeps the user on the source page;
    ''' see priCancelWizardIfUserChooseNo.
    ''' </summary>
    Dim deleBeforeAction As EventHandler(Of System.ComponentModel.CancelEventArgs) = Nothing

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property BeforeActionDelegate() As EventHandler(Of System.ComponentModel.CancelEventArgs)
        Protected Get
            Return deleBeforeAction
        End Get
        Set(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            deleBeforeAction = value
        End Set
    End Property

    Dim deleAfterAction As EventHandler(Of EventArgs(Of enRANUActionStatus)) = Nothing

    <Browsable(False)> <Localizable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AfterActionDelegate() As EventHandler(Of EventArgs(Of enRANUActionStatus))
        Protected Get
            Return deleAfterAction
        End Get
        Set(ByVal value As EventHandler(Of EventArgs(Of enRANUActionStatus)))
            deleAfterAction = value
        End Set
    End Property

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Returns True for OK and Failed, so both reach the finish page with their
    ''' message. Any other status returns False and the caller keeps the user on pagSource.
    ''' </summary>
    Public Function RestoreDatabase() As Boolean

        ' Cleared at the start of each attempt, so a status from an earlier run does not linger.
        LastStatus = 0
        Dim boRes As Boolean = True

        Me.cEngine.SetDevice = SetDevice
        Me.cEngine.SetNumber = SetNumber
        ' For connections whose data source contains "(LocalDB)" the engine is told not to offer
        ' its default.
        Me.cEngine.AskTryDefault = Not DataSource.Contains("(LocalDB)")

        ' A new progress form is passed on every attempt.
        LastStatus = Me.cEngine.RestoreDatabase(New frmBackupRestoreProgress)
        ' ci pensa lui a loggare eventuali errori e/o eccezioni.

        Select Case LastStatus
            Case enRANUActionStatus.OK
                infoFinish.PageTitle = BaseApp.GetString("Operazione conclusa con successo!")
                infoFinish.PageText = BaseApp.GetStringFormat("L'operazione di ripristino è terminata senza problemi.{0}Prima di accedere al database, sarà necessario eseguire nuovamente l'accesso col proprio utente.", Environment.NewLine)
            Case enRANUActionStatus.Failed
                infoFinish.PageTitle = BaseApp.GetString("Operazione fallita")
                infoFinish.PageText = BaseApp.GetStringFormat("Si sono verificati uno o più errori che hanno impedito di effettuare il ripristino.{0}È possibile tornare indietro e riprovare con un altro percorso. Per maggiori informazioni sulla natura dell'errore, consulta il log generato dal software.", Environment.NewLine)
            ' The finish page texts are left as they were, because the user stays on pagSource.
            Case Else
                boRes = False
        End Select

        Return boRes

    End Function

#End Region

#Region "User class methods"

    ''' <summary>
    ''' Raised from the form's Load handler.
    ''' </summary>
    Protected Sub OnWizardOpening()
        If deleOpening IsNot Nothing Then
            deleOpening(Me, System.EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Raised from FormClosed, so it runs however the wizard was closed.
    ''' </summary>
    Protected Sub OnWizardClosing()
        If deleClosing IsNot Nothing Then
            deleClosing(Me, System.EventArgs.Empty)
        End If
    End Sub

    Protected Sub OnWizardHelping()
        If deleHelping IsNot Nothing Then
            Dim sPage As String = wizMain.Page.Name
            Dim eArgs As New EventArgs(Of String)(sPage)
            deleHelping(Me, eArgs)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no delegate is set. Otherwise it returns True unless the handler set
    ''' Cancel. For example, a handler that sets Cancel = True makes this return False.
    ''' </summary>
    Protected Function OnBeforeAction() As Boolean
        Dim boRes As Boolean = True
        If deleBeforeAction IsNot Nothing Then
            Dim eArgs As New ComponentModel.CancelEventArgs(False)
            deleBeforeAction(Me, eArgs)
            boRes = Not eArgs.Cancel
        End If
        Return boRes
    End Function

    Protected Sub OnAfterAction()
        If deleAfterAction IsNot Nothing Then
            Dim eArgs As New EventArgs(Of enRANUActionStatus)()
            ' The delegate gets the status of the last restore, including Failed.
            eArgs.Value = LastStatus
            deleAfterAction(Me, eArgs)
        End If
    End Sub

    ''' <summary>
    ''' Returns True to keep the user on the welcome page. That happens when the user declines to
    ''' remove the scheduled Restore tasks, or when a deletion fails; the loop stops at the first
    ''' failure, so later tasks are not tried. It returns False when no task matches, when every
    ''' task was deleted, or after a logged exception. If event 1331 is not generated, the answer
    ''' stays Yes and the tasks are deleted without asking.
    ''' </summary>
    Private Function priCancelWizardIfActivityPlanned() As Boolean
        Dim boRes As Boolean = False
        Try
            ' Filter text handed to the scheduler's FilterTaskWrappers, selecting tasks whose Name
            ' is Restore.
            Dim sWhereClause As String = " Name = 'Restore' "
            Dim cScheduler As Core.Time.Scheduler.clTaskScheduler = Core.Time.Scheduler.clTaskScheduler.Current
            Dim lst As Generic.IList(Of Core.Time.Scheduler.clTaskWrapper) = _
                cScheduler.FilterTaskWrappers(sWhereClause)
            If lst IsNot Nothing AndAlso lst.Count > 0 Then
                ' dimostrata la presenza di task preventivamente pianificati per salvataggio (o per ripristino)
                Dim myAnswer As Core.Log.enMsgBoxResult = enMsgBoxResult.Yes
                If BaseApp.Current.EventMan.Generate(1331) Then
                    myAnswer = BaseApp.Current.EventMan.Display()
                    ' Display Attivita' pianificata per il ripristino presente. Rimuoverle ora?  Sì/No";
                End If
                If myAnswer = enMsgBoxResult.Yes Then
                    For Each task As Core.Time.Scheduler.clTaskWrapper In lst
                        If Not cScheduler.DeleteTask(task) Then
                            If BaseApp.Current.EventMan.Generate(1332) Then
                                BaseApp.Current.EventMan.Display()
                                ' Display Errore durante la cancellazione di una o piu' attivita' pianificate per il ripristino
                            End If
                            boRes = True
                            Exit For
                        End If
                    Next
                Else
                    boRes = True
                End If
            Else
                ' non c'e' niente da cancellare
            End If
        Catch ex As Exception
            ' An exception lets the wizard go on; it is only logged.
            boRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    ''' <summary>
    ''' Reads the connection string builder for the application's current ConnectionKey. As a side
    ''' effect it sets AttachDBFileName, DataSource and InitialCatalog. It picks the desktop or the
    ''' server text by whether a file is attached, then adds the disclaimer on a new line. On an
    ''' exception the exception text takes the place of the rest. The Finally block logs the result
    ''' at debug level under "Restore", even after an error.
    ''' </summary>
    Private Function priMakeRequirementsText() As String

        Dim sContent As New Text.StringBuilder(1024)
        ' This local hides the field of the same name. The field is filled only by the caller,
        ' through the Requirements property.
        Dim sRequirements As String = String.Empty
        Try

            Dim sbConnection As SqlClient.SqlConnectionStringBuilder = _
                BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection
            AttachDBFileName = sbConnection.AttachDBFilename
            If Not String.IsNullOrEmpty(AttachDBFileName) Then
                DataSource = sbConnection.DataSource
                InitialCatalog = String.Empty
                sContent.Append(BaseApp.GetStringFormat("BackupReqDesktop", DataSource))
            Else
                DataSource = sbConnection.DataSource
                InitialCatalog = sbConnection.InitialCatalog
                sContent.Append(BaseApp.GetStringFormat("BackupReqServer", DataSource))
            End If
            sContent.AppendLine()
            sContent.Append(BaseApp.GetString("BackupReqDisclaimer"))
        Catch ex As Exception
            sContent.Append(ex.ToString())
        Finally
            sRequirements = sContent.ToString()
            BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.DBGDebug, sRequirements)
        End Try

        Return sRequirements

    End Function

    ''' <summary>
    ''' Loads the backup sets of sFileName into grdSetHeader and returns True on success. On later
    ''' calls it clears the grid's rows and columns before rebinding, so columns generated for the
    ''' previous file do not stay. On an exception the result is the negation of Generate(1321);
    ''' callers call EventMan.Display only when the result is False.
    ''' </summary>
    Private Function priFillSetHeader(ByVal sFileName As String) As Boolean

        Dim boRes As Boolean = False
        Try
            If bsHeader Is Nothing Then
                bsHeader = New BindingSource
                bsHeader.DataSource = cEngine.GetBackupContent(sFileName)
                bsHeader.DataMember = String.Empty
                grdSetHeader.AutoGenerateColumns = True
                grdSetHeader.DataSource = bsHeader
                boRes = True
            Else
                Me.grdSetHeader.DataSource = Nothing
                Me.grdSetHeader.Rows.Clear()
                Me.grdSetHeader.Columns.Clear()
                bsHeader.DataSource = cEngine.GetBackupContent(sFileName)
                bsHeader.DataMember = String.Empty
                grdSetHeader.AutoGenerateColumns = True
                grdSetHeader.DataSource = bsHeader
                boRes = True
            End If
        Catch ex As Exception
            ' Event 1321 is only generated here. The callers show it through EventMan.Display.
            boRes = Not BaseApp.Current.EventMan.Generate(1321, ex, sFileName)
            ' Display Non e' possibile caricare il contenuto del file di backup {0}
        Finally
            ' On success both options are enabled and opiSetLast is checked, which selects the
            ' last set.
            If boRes Then
                opiSetLast.Enabled = True
                opiSetSelected.Enabled = True
                opiSetLast.Checked = True
            Else
                ' On failure only the last-set option can remain checked, it is disabled together
                ' with the selected option, and the grid is emptied.
                opiSetLast.Enabled = False
                opiSetLast.Checked = True
                opiSetSelected.Enabled = False
                Me.grdSetHeader.DataSource = Nothing
                Me.grdSetHeader.Rows.Clear()
                Me.grdSetHeader.Columns.Clear()
            End If
        End Try

        Return boRes

    End Function

    ''' <summary>
    ''' Returns True to stop the restore, after three gates in order. First, the confirmation (event
    ''' 1510): any answer but Yes stops it. Second, only when no file was chosen, event 1530 asks
    ''' whether to choose one: Yes stops it so the user can pick a file, No goes on with an empty
    ''' device. Third, the host's BeforeAction delegate. A gate whose event is not generated lets
    ''' the restore go on.
    ''' </summary>
    Private Function priCancelWizardIfUserChooseNo() As Boolean

        Dim boRes As Boolean = False

        If BaseApp.Current.EventMan.Generate(1510) Then
            Dim myAnswer As Core.Log.enMsgBoxResult = BaseApp.Current.EventMan.Display()
            boRes = myAnswer <> enMsgBoxResult.Yes
            ' Display Sei sicuro di voler effettuare il ripristino? Sì/No
        End If

        If Not boRes Then

            If String.IsNullOrEmpty(SetDevice) Then
                If BaseApp.Current.EventMan.Generate(1530) Then
                    Dim myAnswer As Core.Log.enMsgBoxResult = BaseApp.Current.EventMan.Display()
                    boRes = myAnswer = enMsgBoxResult.Yes
                    ' Display Nessun file e' stato selezionato per il ripristino. Vuoi scegliere un file da ripristinare? Sì/No
                End If
            End If

        End If

        If Not boRes Then
            ' Reached only when the questions above let the restore go on, so the host is never
            ' asked about a restore the user already declined.
            boRes = Not OnBeforeAction()
        End If

        Return boRes

    End Function

#End Region

#Region "Page handlers"

    ''' <summary>
    ''' Setting e.Page to the welcome page itself cancels the move to the next page.
    ''' </summary>
    Private Sub pagMainWelcome_CloseFromNext(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagMainWelcome.CloseFromNext

        If priCancelWizardIfActivityPlanned() Then
            e.Page = pagMainWelcome
        End If

    End Sub

    Private Sub pagRequirements_Show(ByVal sender As Object, ByVal e As EventArgs) Handles pagRequirements.ShowFromBack, pagRequirements.ShowFromNext

        ' Going Back and Next again reuses the cached text instead of reading the connection
        ' again.
        If String.IsNullOrEmpty(Me.Requirements) Then
            ' read requirements and store them in a member.
            Requirements = priMakeRequirementsText()
        End If
        ' Re-applied on each show, because other pages may have changed NextEnabled.
        wizMain.NextEnabled = Me.cheAgreement.Checked
        txtRequirements.Text = Requirements

    End Sub

    Private Sub pagSource_Show(ByVal sender As Object, ByVal e As EventArgs) Handles pagSource.ShowFromBack, pagSource.ShowFromNext

        ' False when the data source contains "(LocalDB)"; only a single .bak file can then be
        ' restored.
        Dim boIsWholeServer As Boolean = Not DataSource.Contains("(LocalDB)")
        ' The grid is reloaded from the current SetDevice on each show, and also when SetDevice is
        ' empty, as buDefault_Click does.
        If Not priFillSetHeader(SetDevice) Then
            BaseApp.Current.EventMan.Display()
        End If

        ' In single-file mode the default button is disabled and Next needs a chosen file. For
        ' other servers NextEnabled is not changed here.
        If Not boIsWholeServer Then
            ' Lavoriamo con il solo file bak, quindi un solo set.
            Me.buDefault.Enabled = False
            Me.labSetDeviceInfo.Text = BaseApp.GetString("Nome e percorso del file (obbligatorio):")
            wizMain.NextEnabled = Not String.IsNullOrEmpty(SetDevice)
        End If

    End Sub

    Private Sub pagSource_CloseFromNext(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagSource.CloseFromNext

        ' Confirmation comes before the restore. Both the cancelled branch and the branch for a
        ' non-final status leave the user on this page.
        If priCancelWizardIfUserChooseNo() Then
            e.Page = pagSource
        ElseIf RestoreDatabase() Then
            e.Page = Me.pagMainFinish
        Else
            e.Page = Me.pagSource
        End If

    End Sub

    Private Sub pagMainFinish_ShowFromNext(ByVal sender As Object, ByVal e As EventArgs) Handles pagMainFinish.ShowFromNext

        If LastStatus = enRANUActionStatus.OK Then
            ' si disabilita il pulsante Indietro solo in caso di successo del ripristino.
            wizMain.BackEnabled = False
        End If
        ' Cancel is disabled on every arrival. After a failed restore Back stays enabled, so the
        ' user can go back and pick another path.
        wizMain.CancelEnabled = False

        ' Runs on each forward arrival, for Failed as well as OK.
        Me.OnAfterAction()

    End Sub

#End Region

#Region "Wizard class handlers"

    ''' <summary>
    ''' Forwards the help click to the host through HelpingDelegate.
    ''' </summary>
    Private Sub wizMain_HelpButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizMain.HelpButtonClicked

        OnWizardHelping()

    End Sub

#End Region

#Region "Form class handlers"

    Private Sub frmWizardRestoreDB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        OnWizardClosing()

    End Sub

    Private Sub frmWizardRestoreDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        OnWizardOpening()

    End Sub

#End Region

#Region "Button handlers"

    Private Sub cheAgreement_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheAgreement.CheckedChanged

        wizMain.NextEnabled = Me.cheAgreement.Checked

    End Sub

    Private Sub buBrowseServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buBrowseServer.Click

        ' Computed as in pagSource_Show.
        Dim boIsWholeServer As Boolean = Not DataSource.Contains("(LocalDB)")
        ' The dialog browses the server through the same engine, and its file name is read-only.
        Dim frm As New frmBrowseServerDirectories(Me.cEngine)
        frm.ReadOnlyFileName = True
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim sFileName As String = frm.FileName
            ' A name without the extension gets it, e.g. "dump" becomes "dump.bak"; the check ignores
            ' case, as the backup wizard's and the server's file names do.
            If Not sFileName.ToUpperInvariant.EndsWith(".BAK") Then
                sFileName &= ".bak"
            End If
            ' The setter also updates txtSetDevice. The grid is then reloaded from the new path,
            ' and any failure event is shown.
            SetDevice = frm.PathWithoutFileName & sFileName
            If Not priFillSetHeader(SetDevice) Then
                BaseApp.Current.EventMan.Display()
            End If
        End If
        ' Disposed whether or not the dialog returned OK.
        frm.Dispose()

        ' Only single-file mode makes a chosen file a condition for Next.
        If Not boIsWholeServer Then
            wizMain.NextEnabled = Not String.IsNullOrEmpty(SetDevice)
            ' non lo abilitiamo in caso di ripristino per file perchè è obbligatorio.
        End If

    End Sub

    Private Sub buDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDefault.Click

        ' Clears the chosen file. The grid is then reloaded for an empty device name, and any
        ' failure event is shown.
        SetDevice = String.Empty
        If Not priFillSetHeader(SetDevice) Then
            BaseApp.Current.EventMan.Display()
        End If

    End Sub

    Private Sub opiSetLast_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiSetLast.CheckedChanged

        ' Runs both when the option becomes checked and when it becomes unchecked. In the second
        ' case opiSetSelected_CheckedChanged runs afterwards and overwrites the value.
        SetNumber = 0

    End Sub

    Private Sub opiSetSelected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opiSetSelected.CheckedChanged

        ' Set numbers are 1-based: the third row gives SetNumber 3. The number is read when this
        ' option changes and when the current row changes.
        If grdSetHeader.Rows.Count > 0 AndAlso grdSetHeader.CurrentRow IsNot Nothing Then
            ' ci spostiamo sulla riga corrente.
            SetNumber = grdSetHeader.CurrentRow.Index + 1
        Else
            ' With no rows or no current row the restore falls back to the last set.
            SetNumber = 0
        End If

    End Sub

    Private Sub grdSetHeader_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSetHeader.CurrentCellChanged

        ' Aggiorna il backup set selezionato al cambio della riga corrente.
        If opiSetSelected.Checked Then
            ' Reuses the option handler, so moving to another row updates SetNumber only while the
            ' selected-set option is active.
            opiSetSelected_CheckedChanged(sender, e)
        End If

    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds the form. Outside design mode it also creates the engine, appends the application's
    ''' window title and applies the framework's default font to the child controls.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' In design mode the engine is not created and the title is left alone, so the form can
        ' open without a running application.
        If BaseApp.DesignMode Then
            Return
        End If

        ' Add any initialization after the InitializeComponent() call.
        cEngine = New clRANU

        ' change the window title to the Application's one
        Me.Text += " - " & BaseApp.Current.WindowsTitle

        ' Applied after the title change, to every control in the form's Controls collection.
        BaseApp.FixDefaultFont(Me.Controls)

    End Sub

#End Region

End Class
End Namespace
