' Shows a read-only grid of documents and related items for one parent object, and lets the user
' open, copy, cut, paste and delete entries from it. Activation stores the parameters, re-syncs a
' fresh database context through ManLinqQueryGenerator, merges the query results into
' CurrentTable, and the eAfterSync handler binds that table to grdManager using the
' "<ObjectParent>.MAN" layout. Grid selection and clicks rebuild CurrentList and
' CurrentEntityList, and every edit command, property and action reads the selection from those
' lists. Handlers are attached on load or initialization and removed on close, and BaseApp
' "Reload" notifications re-sync the form silently when they concern the objects it shows.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.JSON
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager

Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Entities.Utilities
Imports Jallavik.ADR.Entities.Main.Interfaces

Imports BrightIdeasSoftware

Imports System.Windows.Forms


Namespace Documents
<CALVIVANWindow("DocManager.doc", False)> _
Partial Public Class frmDocManager
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocManager
    Implements ISupportsEditExtended, IAppWinStyle, ISupportEditCopyCutCurrent


#Region "AREA ISUPPORTSEDIT"

#Region " ISUPPORTSEDIT (COMMANDS) "

    ''' <summary>
    ''' Routes toolbar and menu commands for this form. A command that is not recognised is handed
    ''' back with Managed = False, so other handlers can still process it. Only a failed tbrAction
    ''' marks the command as cancelled and shows the pending error message.
    ''' </summary>
    Private Sub frmDocManager_ExecuteUICommand(
     ByVal sender As Object,
     ByVal e As ExecuteUICommandCancelEventArgs)

        If Not e.Managed Then

            Dim boOk As Boolean = True
            Dim boDisplayError As Boolean = False

            ' Managed is set optimistically here and reset in the final Else. A "tbrAction"
            ' command arriving while the action is hidden or disabled therefore falls through to
            ' that Else and stays unmanaged.
            e.Managed = True

            ' ActionItem returns False only when FormManager.OpenDOC reports a failure. In that
            ' case boDisplayError makes the error queued by that call appear below.
            If e.Name = "tbrAction" AndAlso Me.ActionVisible AndAlso Me.CanShowAction Then

                boOk = ActionItem()

                If Not boOk Then
                    boDisplayError = True
                End If

            ElseIf e.Name = "mnuViewTitles" Then
                ' Each view mode pairs a ListView view with an icon library of a matching size:
                ' Tile uses 48x48, LargeIcon uses 32x32, List uses 16x16 and Details uses 24x24.
                ' Tile and LargeIcon replace LargeImageList, while List and Details replace
                ' SmallImageList. The toolbar drop-down image is changed to show the chosen mode.
                Me.tbrView.Image =
                    absIconManager.Current.GetSingleResourceImage("tbrViewTiles",
                                                                  enIconSize.Size32x32, False)

                ' Layout is suspended so that the swap of image list and view is applied as one
                ' relayout instead of two.
                Me.grdManager.SuspendLayout()
                Me.grdManager.LargeImageList =
                    absIconManager.Current.Library(
                        enIconSize.Size48x48)
                Me.grdManager.View = View.Tile
                Me.grdManager.ResumeLayout()

            ElseIf e.Name = "mnuViewIcons" Then
                Me.tbrView.Image =
                    absIconManager.Current.GetSingleResourceImage("tbrViewIcons",
                                                                  enIconSize.Size32x32, False)
                Me.grdManager.SuspendLayout()
                Me.grdManager.LargeImageList =
                    absIconManager.Current.Library(
                        enIconSize.Size32x32)
                Me.grdManager.View = View.LargeIcon
                Me.grdManager.ResumeLayout()

            ElseIf e.Name = "mnuViewList" Then
                Me.tbrView.Image =
                    absIconManager.Current.GetSingleResourceImage("tbrViewList",
                                                                  enIconSize.Size32x32, False)
                Me.grdManager.SuspendLayout()
                Me.grdManager.SmallImageList =
                    absIconManager.Current.Library(
                        enIconSize.Size16x16)
                Me.grdManager.View = View.List
                Me.grdManager.ResumeLayout()

            ElseIf e.Name = "mnuViewDetails" Then
                Me.tbrView.Image =
                    absIconManager.Current.GetSingleResourceImage("tbrViewDetails",
                                                                  enIconSize.Size32x32, False)
                Me.grdManager.SuspendLayout()
                Me.grdManager.SmallImageList =
                    absIconManager.Current.Library(
                        enIconSize.Size24x24)
                Me.grdManager.View = View.Details
                Me.grdManager.ResumeLayout()

            Else

                ' Returning the event unmanaged lets a later subscriber or the base class handle
                ' command names this form does not know.
                e.Managed = False

            End If

            ' Cancel mirrors boOk. It is True only for a failed action, and the view-switch
            ' branches always leave it False.
            If Not boOk Then
                e.Cancel = True

                If boDisplayError Then
                    'Mostro l'errore di apertura
                    BaseApp.Current.EventMan.Display()
                End If
            Else
                e.Cancel = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Detaches the command handler and then this handler itself. Each Add in InitializeCommands is
    ''' matched by exactly one Remove here, so a later reload of the form starts with no leftover
    ''' subscriptions.
    ''' </summary>
    Private Sub frmDocManager_FormClosed_Commands(
      ByVal sender As Object,
      ByVal e As System.Windows.Forms.FormClosedEventArgs)

        'NB. Questo evento serve a rimuovere gli handler al form chiuso per 
        '    evitare di trovarli in memoria in caso di reload del form doc cosa che
        '    farebbe eseguire due volte il codice degli eventi.
        RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmDocManager_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf Me.frmDocManager_FormClosed_Commands

    End Sub

    ''' <summary>
    ''' Wires command handling and resolves the action and view items from the loaded menu and bar
    ''' layouts. The item lookups run only while the fields are still Nothing, so repeated calls
    ''' keep the first items found. The grid context menu is rebuilt on every call, or removed when
    ''' GridMenuLayout is empty.
    ''' </summary>
    Private Sub InitializeCommands()
        Dim cContextMenu As ContextMenuStrip

        'ContextMenu della griglia
        If Not String.IsNullOrEmpty(Me.MenuLayout) Or
           Not String.IsNullOrEmpty(Me.BarLayout) Then

            'NB. Questo evento serve a rimuovere gli handler al form chiuso per 
            '    evitare di trovarli in memoria in caso di reload del form doc cosa che
            '    farebbe eseguire due volte il codice degli eventi.
            AddHandler Me.ExecuteUICommand, AddressOf Me.frmDocManager_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf Me.frmDocManager_FormClosed_Commands

            ' The action menu item is looked up under key "tbrAction" inside the "mnuFile"
            ' drop-down. DirectCast throws if an item with that key is not a ToolStripMenuItem,
            ' and the same applies to the ToolStripButton and ToolStripDropDownButton casts below.
            If Me.mnuAction Is Nothing AndAlso Me.barMenu.Items.ContainsKey("mnuFile") Then
                Dim mnuFile As ToolStripMenuItem
                Dim cMenuItem As ToolStripMenuItem

                mnuFile = DirectCast(Me.barMenu.Items("mnuFile"), ToolStripMenuItem)

                If mnuFile.DropDownItems.ContainsKey("tbrAction") Then
                    cMenuItem = DirectCast(mnuFile.DropDownItems("tbrAction"), ToolStripMenuItem)

                    Me.mnuAction = cMenuItem

                End If
            End If

            ' tbrAction and tbrView stay Nothing when the bar layout lacks those keys. The
            ' edit-state handler checks tbrAction for Nothing for this reason, but the view
            ' commands write to tbrView without such a check.
            If Me.tbrAction Is Nothing AndAlso Me.barMain.Items.ContainsKey("tbrAction") Then
                Dim cBarButton As ToolStripButton

                cBarButton = DirectCast(Me.barMain.Items("tbrAction"), ToolStripButton)

                Me.tbrAction = cBarButton

            End If

            If Me.tbrView Is Nothing AndAlso Me.barMain.Items.ContainsKey("tbrView") Then
                Dim cBarButton As ToolStripDropDownButton

                cBarButton = DirectCast(Me.barMain.Items("tbrView"), ToolStripDropDownButton)

                Me.tbrView = cBarButton

            End If

        End If

        'Context Menu
        If Not String.IsNullOrEmpty(Me.GridMenuLayout) Then
            ' Builds the grid's context menu from the "MAIN.EDIT" layout (or a subclass override),
            ' with this form passed as its owner.
            cContextMenu = clContextMenuManager.CreateStrip(Me.GridMenuLayout, Nothing, Me)
        Else
            cContextMenu = Nothing
        End If

        Me.grdManager.ContextMenuStrip = cContextMenu

    End Sub

#End Region

#Region "BASEAPP RELOAD (Upgrade da BaseApp_Reload)"

    ''' <summary>
    ''' Undoes both subscriptions made by InitializeReload once the form has closed, so a closed
    ''' form no longer reacts to application-wide reloads.
    ''' </summary>
    Private Sub frmDocManager_Closed_Reload(
      ByVal sender As Object,
      ByVal e As System.EventArgs)

        'Ne vado a togliere l'evento di reload della BaseApp
        BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload",
                                                    AddressOf Me.BaseApp_Reload)

        'Ne vado a togliere l'evento di FormClosed (automatico)
        RemoveHandler Me.FormClosed, AddressOf Me.frmDocManager_Closed_Reload

    End Sub

    ''' <summary>
    ''' Re-syncs the grid when an application-wide reload concerns it. When the event carries a
    ''' GUID, the form reloads only if CurrentTable has a GUID column and a row with that GUID.
    ''' Without a GUID, it reloads when no object is named or the object matches Parameters.Object
    ''' or CurrentEntity. Both paths pass boSuspendActivation = True, so the form is neither focused
    ''' nor shows errors.
    ''' </summary>
    Public Overloads Sub BaseApp_Reload(
      ByVal sender As Object,
      ByVal e As OpenDocFormEventArgs)

        If Not e.ObjectGUID = Guid.Empty AndAlso Me.CurrentTable IsNot Nothing AndAlso Me.CurrentTable.Columns.Contains("GUID") Then
            Dim arrResult As DataRow()
            Dim strSelect As String

            ' The GUID is formatted with its default "D" form, so the filter reads " GUID =
            ' '<36-character guid>' " and matches only rows whose GUID column compares equal to
            ' that text.
            strSelect = String.Format(" GUID = '{0}' ", e.ObjectGUID)
            arrResult = Me.CurrentTable.Select(strSelect)


            If arrResult IsNot Nothing AndAlso arrResult.Length > 0 Then
                ' The stored parameters are reused unchanged, so the reload repeats the same
                ' queries and refreshes the rows in place.
                Me.ActivateWithParameters(MyBase.Parameters, True)
            End If

        ElseIf String.IsNullOrEmpty(e.Object) OrElse
               e.Object = MyBase.Parameters.Object OrElse
               e.Object = Me.CurrentEntity Then
            Me.ActivateWithParameters(MyBase.Parameters, True)

        End If


    End Sub

    ''' <summary>
    ''' Subscribes to the application "Reload" event and to FormClosed for cleanup. FormClosed is
    ''' registered first so that cleanup is in place before the global handler exists. On any
    ''' exception both registrations are undone and the exception is logged, which leaves the form
    ''' unsubscribed instead of half-subscribed.
    ''' </summary>
    Public Sub InitializeReload()

        Try
            'Ne vado a inizializare il gestore attivazione esterna
            'in questo caso attivandolo se specificamente implementato
            AddHandler Me.FormClosed, AddressOf Me.frmDocManager_Closed_Reload

            'Aggiungo il botting per il reload
            BaseApp.Current.AddCustomHandler(Of OpenDocFormEventArgs)("Reload",
                                            AddressOf Me.BaseApp_Reload)

        Catch ex As Exception
            'Qualsiasi errore vado a rimuovere gli eventi
            RemoveHandler Me.FormClosed, AddressOf Me.frmDocManager_Closed_Reload

            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload",
                                                        AddressOf Me.BaseApp_Reload)

        End Try

    End Sub

#End Region

#Region "ENTERPRISE OBJECT OVERRIDE IMPLEMENTABLE"

#Region " NEW ITEM "

#End Region

#End Region

#Region " EVENTS - ISUPPORTSEDIT "

#Region " SUPPORTED ACTIONS "

    ''' <summary>
    ''' Stores subscribers in the component's Events list under the key "GettingISupportsEditState"
    ''' instead of in a private delegate field. Adding combines the new delegate with any existing
    ''' one, removing subtracts it, and raising invokes the combined delegate only when at least one
    ''' subscriber remains.
    ''' </summary>
    Public Custom Event GettingISupportsEditState As EventHandler(Of EventArgs(Of enEditMenuState)) _
      Implements ISupportsEditExtended.GettingISupportsEditState
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of enEditMenuState)))
            Dim cHandler As EventHandler(Of EventArgs(Of enEditMenuState))

            cHandler = CType(Me.Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))

            If cHandler Is Nothing Then
                Me.Events.AddHandler("GettingISupportsEditState", value)
            Else
                ' Delegate.Combine appends, so subscribers run in the order they were added,
                ' including this form's own Handles-bound handler.
                Me.Events("GettingISupportsEditState") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler

        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of enEditMenuState)))
            Dim cHandler As EventHandler(Of EventArgs(Of enEditMenuState))

            cHandler = CType(Me.Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))

            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("GettingISupportsEditState", value)
            Else
                Me.Events("GettingISupportsEditState") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of enEditMenuState))
            Dim cHandler As EventHandler(Of EventArgs(Of enEditMenuState))

            cHandler = CType(Me.Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))

            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raises the edit-state event with the given menu state. The event arguments are allocated
    ''' only when the Events list holds a handler for that key, so the call costs almost nothing
    ''' when nobody listens.
    ''' </summary>
    Protected Overridable Sub OnGettingISupportsEditState(
      ByVal sender As ISupportsEdit,
      ByVal state As enEditMenuState) Implements ISupportsEditExtended.OnGettingISupportsEditState

        Dim e As EventArgs(Of enEditMenuState)

        If Me.Events("GettingISupportsEditState") IsNot Nothing Then
            e = New EventArgs(Of enEditMenuState)(state)
            RaiseEvent GettingISupportsEditState(sender, e)

        End If


    End Sub

#Region " CLIPBOARD ACTIONS "

    ''' <summary>
    ''' The clipboard format name is built lazily and cached as "&lt;database internal
    ''' code&gt;.&lt;ObjectParent&gt;.CopySelect". For example, with ObjectParent "DocRelazione" it
    ''' becomes "&lt;code&gt;.DocRelazione.CopySelect". Because ObjectParent is part of the name,
    ''' data can be pasted only into managers with the same parent object and database code.
    ''' </summary>
    Public Property ClipFormatCopy As String Implements ISupportEditCopyCutCurrent.ClipFormatCopy
        Get
            If String.IsNullOrEmpty(Me.sClipFormatCopy) Then
                Me.sClipFormatCopy = (BaseApp.Current.DatabaseInternalCode(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version) & "." &
                                              Me.Parameters.ObjectParent) & "." &
                                              enMenuIndex.CopySelect.ToString
            End If

            Return Me.sClipFormatCopy

        End Get
        Protected Set(value As String)
            Me.sClipFormatCopy = value

        End Set
    End Property

    ''' <summary>
    ''' Same scheme as ClipFormatCopy but ending in ".CutSelect". This separate format is what lets
    ''' Paste tell a cut from a copy.
    ''' </summary>
    Public Property ClipFormatCut As String Implements ISupportEditCopyCutCurrent.ClipFormatCut
        Get
            If String.IsNullOrEmpty(Me.sClipFormatCut) Then
                Me.sClipFormatCut = (BaseApp.Current.DatabaseInternalCode(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version) & "." &
                                             Me.Parameters.ObjectParent) & "." &
                                             enMenuIndex.CutSelect.ToString
            End If

            Return Me.sClipFormatCut

        End Get
        Protected Set(value As String)
            Me.sClipFormatCut = value

        End Set
    End Property

    ''' <summary>
    ''' Last result of CanPaste. It lets the indicator line be cleared once, on the change from
    ''' pasteable to not pasteable, and not on every poll.
    ''' </summary>
    Private boPreviousCanPaste As Boolean
    ''' <summary>
    ''' Cache fields behind ClipFormatCopy and ClipFormatCut. ActivateWithParameters sets them empty
    ''' so that the next read rebuilds them for the new ObjectParent. Paste reads the fields
    ''' directly, which works only after the property getters have filled them.
    ''' </summary>
    Private sClipFormatCopy As String
    Private sClipFormatCut As String

    ''' <summary>
    ''' Copy is allowed for any non-empty selection, whatever the entity type.
    ''' </summary>
    Public ReadOnly Property CanCopy As Boolean _
      Implements ISupportsEdit.CanCopy
        Get
            Return (Me.CurrentList IsNot Nothing AndAlso Me.CurrentList.Count > 0)

        End Get
    End Property

    ''' <summary>
    ''' Cut applies only to the first selected entity, and only when it implements
    ''' ISupportEditCutEntity for Azienda or Dipendente. Any other type, or an empty selection,
    ''' disables it.
    ''' </summary>
    Public ReadOnly Property CanCut As Boolean _
      Implements ISupportsEdit.CanCut
        Get
            Dim cEntity As EntityBase

            cEntity = Me.Current

            Return (cEntity IsNot Nothing AndAlso
                   (TypeOf cEntity Is ISupportEditCutEntity(Of Azienda) Or
                    TypeOf cEntity Is ISupportEditCutEntity(Of Dipendente)))

        End Get
    End Property

    ''' <summary>
    ''' Delete has the same condition as Copy: at least one selected entity. Per-entity checks
    ''' happen later, in proDelete.
    ''' </summary>
    Public ReadOnly Property CanDelete As Boolean _
      Implements ISupportsEdit.CanDelete
        Get
            'Come Azienda Basta che ci sia una selezione
            Return (Me.CurrentList IsNot Nothing AndAlso Me.CurrentList.Count > 0)

        End Get
    End Property

    ''' <summary>
    ''' Reports whether the clipboard holds data in this manager's copy or cut format. Any clipboard
    ''' exception, such as the clipboard being held by another process, is treated as "nothing to
    ''' paste".
    ''' </summary>
    Public ReadOnly Property CanPaste As Boolean _
      Implements ISupportsEdit.CanPaste
        Get

            Dim boResult As Boolean

            boResult = False

            Try

                boResult = Clipboard.ContainsData(Me.ClipFormatCopy)

                If Not boResult Then
                    boResult = Clipboard.ContainsData(Me.ClipFormatCut)
                End If

            Catch ex As Exception
                boResult = False

            Finally
                ' Example: on the previous poll CanPaste was True, and the clipboard is now
                ' cleared. This call logs an empty "Indicate.CopySelect" line once and stores
                ' False, so the next poll logs nothing.
                If Not boResult And Me.boPreviousCanPaste Then
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate." & enMenuIndex.CopySelect.ToString, String.Empty)
                End If

                Me.boPreviousCanPaste = boResult

            End Try

            Return boResult

        End Get


    End Property

    ''' <summary>
    ''' Redo, Undo and Select All are not offered by this manager. Their properties are constant
    ''' False, so the matching command methods below never do anything.
    ''' </summary>
    Public ReadOnly Property CanRedo As Boolean _
      Implements ISupportsEdit.CanRedo
        Get
            Return False

        End Get
    End Property

    Public ReadOnly Property CanSelectAll As Boolean _
      Implements ISupportsEdit.CanSelectAll
        Get
            Return False

        End Get
    End Property

    Public ReadOnly Property CanShowProperties As Boolean _
      Implements ISupportsEdit.CanShowProperties
        Get
            ' Properties can be shown whenever something is selected, because Current is the first
            ' entry of CurrentList.
            Return (Me.Current IsNot Nothing)

        End Get
    End Property

    ''' <summary>
    ''' By default the action is enabled under the same condition as properties. Subclasses can
    ''' override this to narrow it.
    ''' </summary>
    Public Overridable ReadOnly Property CanShowAction As Boolean
        Get
            Return Me.CanShowProperties

        End Get
    End Property

    Public ReadOnly Property CanUndo As Boolean _
      Implements ISupportsEdit.CanUndo
        Get
            Return False

        End Get
    End Property

    Public ReadOnly Property RedoVisible As Boolean _
      Implements ISupportsEdit.RedoVisible
        Get
            Return False

        End Get
    End Property

    Public ReadOnly Property UndoVisible As Boolean _
      Implements ISupportsEdit.UndoVisible
        Get
            Return False

        End Get
    End Property

    ''' <summary>
    ''' The action button appears only for the listed entity names, and the comparison is on
    ''' CurrentEntity, the entity name of the first selected row. With no selection CurrentEntity is
    ''' Nothing, which matches none of the names, so the action stays hidden.
    ''' </summary>
    Public Overridable ReadOnly Property ActionVisible As Boolean
        Get
            Dim boResult As Boolean

            boResult = False

            Select Case Me.CurrentEntity

                Case "Trasporto",
                    "DocRelazione.RAI",
                    "DocRelazione.RAA",
                    "DocRelazione.RAX",
                    "DocRelazioneIncidente",
                    "DocProcedura",
                    "docScheda.CALVIVAN",
                    "docScheda.ONU",
                    "DocRicerca",
                    "DocEsenzione"
                    boResult = True

                Case Else
                    boResult = False
            End Select

            Return boResult

        End Get


    End Property

#End Region

#End Region

#Region " EXECUTE ACTIONS "

    ''' <summary>
    ''' Serializes the selection to JSON and places it on the clipboard under ClipFormatCopy, then
    ''' logs an informational line naming the copied item or the number of items. Exceptions from
    ''' serialization or the clipboard are logged, not raised.
    ''' </summary>
    Public Sub Copy() _
      Implements ISupportsEdit.Copy
        Dim cParameters As JSONParameters
        Dim strJSON As String

        If Me.CanCopy Then

            Try

                cParameters = New JSONParameters
                ' UseBaseType asks the JSON serializer to keep base-type information. Paste relies
                ' on it to rebuild entities of the right type with JSON.Instance.ToObject.
                cParameters.UseBaseType = True

                ' A single selected entity is serialized alone; several are serialized as a list.
                ' The count in the message below is the size of the selection.
                If Me.CurrentList.Count = 1 Then
                    strJSON = JSON.Instance.ToJSON(Me.Current, cParameters)
                Else
                    strJSON = JSON.Instance.ToJSON(Me.CurrentList, cParameters)
                End If

                Dim objPackage As New DataObject
                ' autoConvert is False, so the JSON is offered only under the custom format name
                ' and not as plain text.
                objPackage.SetData(Me.ClipFormatCopy, False, strJSON)

                Clipboard.SetDataObject(objPackage)

                If Me.CurrentList.Count = 1 Then
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate." & enMenuIndex.CopySelect.ToString, enGlobalLoggerSeverity.Info,
                                                                 BaseApp.GetStringFormat("1 elemento copiato negli appunti di Windows ({0})",
                                                                 Me.Current.DSComplete))

                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate." & enMenuIndex.CopySelect.ToString, enGlobalLoggerSeverity.Info,
                                                                 BaseApp.GetStringFormat("{0} elementi copiati negli appunti di Windows",
                                                                    Me.CurrentList.Count))

                End If


            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Places only the first selected entity on the clipboard, under ClipFormatCut. The log message
    ''' still distinguishes a single selection from a multiple one by the size of CurrentList.
    ''' </summary>
    Public Sub Cut() _
      Implements ISupportsEdit.Cut
        Dim cParameters As JSONParameters
        Dim strJSON As String

        If Me.CanCut Then

            Try

                cParameters = New JSONParameters
                cParameters.UseBaseType = True

                strJSON = JSON.Instance.ToJSON(Me.Current, cParameters)

                Dim objPackage As New DataObject
                objPackage.SetData(Me.ClipFormatCut, False, strJSON)

                Clipboard.SetDataObject(objPackage)

                If Me.CurrentList.Count = 1 Then
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate." & enMenuIndex.CutSelect.ToString, enGlobalLoggerSeverity.Info,
                                                            BaseApp.GetStringFormat("1 elemento tagliato negli appunti di Windows ({0})",
                                                            Me.Current.DSComplete))

                Else
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate." & enMenuIndex.CutSelect.ToString, enGlobalLoggerSeverity.Info,
                                                            BaseApp.GetStringFormat("{0} elementi tagliato negli appunti di Windows",
                                                            Me.CurrentList.Count))

                End If


            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Deletes the selection after confirmation. Each entity goes through the matching proDelete
    ''' overload, and changes are saved and the parent is reloaded only if at least one deletion
    ''' succeeded.
    ''' </summary>
    Public Sub Delete() _
      Implements ISupportsEdit.Delete
        Dim boOk As Boolean

        If Me.CanDelete Then
            'Vado a generare il messaggio sulla datarivalutazione azienda	
            boOk = True

            ' A single item gets its own message from proErrDelete. Several items get message
            ' 11932 with the count as its argument. When Generate returns False, no prompt is
            ' shown and boOk stays True, so the deletion goes ahead without confirmation.
            If Me.CurrentList.Count = 1 Then
                If Me.proErrDelete(Me.Current) Then
                    'Se torno true allora chiedo conferma
                    boOk = (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes)

                End If

            Else
                If BaseApp.Current.EventMan.Generate(11932,
                                                     CStr(Me.CurrentList.Count)) Then

                    'Se torno true allora chiedo conferma
                    boOk = (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes)

                End If

            End If

            If boOk Then
                Dim intCount As Integer

                intCount = 0

                ' Entities that carry a state go to the IStateEntity overload, which marks them
                ' "DEL" first. All others go to the EntityBase overload, which returns False
                ' unless a subclass overrides it.
                For Each cEntity As EntityBase In Me.CurrentList

                    Dim boDeleted As Boolean = False

                    If TypeOf cEntity Is IStateEntity Then
                        boDeleted = Me.proDelete(CType(cEntity, IStateEntity))

                    Else
                        boDeleted = Me.proDelete(cEntity)

                    End If

                    If boDeleted Then
                        intCount = (intCount + 1)

                    End If

                Next

                ' SaveChanges is called once for the whole batch, after the loop. Example: three
                ' selected entities with states that are not "DEL" are all marked "DEL", the count
                ' reaches 3, and one save persists them all.
                If intCount > 0 Then
                    'Vado a salvare effettivamente
                    Me.Context.SaveChanges()

                    'Devo fare il reload del parent
                    FormManager.Current.OnReload()

                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Restores entities from the clipboard. The copy format takes priority over the cut format
    ''' when both are present. Copied JSON is handed to WinManager's Copy, and cut JSON to its Cut.
    ''' On success the parent form reloads under a wait cursor, and on failure the queued error is
    ''' shown.
    ''' </summary>
    Public Sub Paste() _
      Implements ISupportsEdit.Paste

        Dim objModels As Object
        Dim boForCopy As Boolean
        Dim boCheck As Boolean
        Dim jsonModel As Object

        If Me.CanPaste Then
            objModels = Nothing

            boForCopy = False

            'Controllo se copiaincolla o taglia incolla
            If Clipboard.ContainsData(Me.ClipFormatCopy) Then
                ' The ClipFormatCopy getter called just above has filled sClipFormatCopy, so
                ' reading the field here yields the same format name.
                objModels = Clipboard.GetData(Me.sClipFormatCopy)
                boForCopy = True

            ElseIf Clipboard.ContainsData(Me.ClipFormatCut) Then
                objModels = Clipboard.GetData(Me.sClipFormatCut)
                boForCopy = False

            End If

            If objModels IsNot Nothing Then

                boCheck = False

                ' ToObject rebuilds the entities using the base-type information written by Copy
                ' or Cut. A single entity and a list come back as different shapes, and the
                ' branches below handle each.
                jsonModel = JSON.Instance.ToObject(CStr(objModels))

                If jsonModel IsNot Nothing Then

                    'Controllo che il json sia stato trasformato 
                    If boForCopy Then
                        Dim objPasteModels As System.Collections.IEnumerable
                        Dim arrConfigDataTables As DataTable()

                        objPasteModels = Nothing
                        arrConfigDataTables = Nothing

                        ' A pasted list is passed on as it is, and paste configuration is asked
                        ' only for a single object. So a Doc re-typing prompt from
                        ' proGetPasteConfig appears only when exactly one document was copied.
                        If TypeOf jsonModel Is System.Collections.IEnumerable Then
                            objPasteModels = CType(jsonModel, System.Collections.IEnumerable)

                        Else
                            arrConfigDataTables = Me.proGetPasteConfig(jsonModel)

                            objPasteModels = New List(Of Object) From {jsonModel}

                        End If

                        'Vado a settare il JSONPasteParameters per usare roba di ritorno
                        For Each cEntity As Object In objPasteModels
                            ' Each pasteable entity is switched to its default delegate before it
                            ' is handed to WinManager.Copy. Objects that do not implement
                            ' ISupportEditCopyEntity are passed on unchanged.
                            If TypeOf cEntity Is ISupportEditCopyEntity Then
                                CType(cEntity,
                                      ISupportEditCopyEntity).UseDefaultDelegate = True

                            End If

                        Next

                        ' Four Copy overloads cover the combinations of "has paste configuration"
                        ' and "has a parent". A configuration is present only when the user
                        ' accepted the type conversion.
                        If arrConfigDataTables IsNot Nothing Then
                            If Me.CurrentParent Is Nothing Then
                                boCheck = Framework.UI.FormManager.FormManager(Of WinManager).Current.Copy(Me, objPasteModels, arrConfigDataTables)

                            Else
                                boCheck = Framework.UI.FormManager.FormManager(Of WinManager).Current.Copy(Me, objPasteModels, arrConfigDataTables, Me.CurrentParent)

                            End If

                        Else
                            If Me.CurrentParent Is Nothing Then
                                boCheck = Framework.UI.FormManager.FormManager(Of WinManager).Current.Copy(Me, objPasteModels)

                            Else
                                boCheck = Framework.UI.FormManager.FormManager(Of WinManager).Current.Copy(Me, objPasteModels, Me.CurrentParent)

                            End If
                        End If

                    Else
                        Dim arrConfigDataTables As DataTable()

                        ' A cut paste also asks for configuration. Cut is always given
                        ' CurrentParent, even when it is Nothing.
                        arrConfigDataTables = Me.proGetPasteConfig(jsonModel)

                        If arrConfigDataTables IsNot Nothing Then
                            boCheck = Framework.UI.FormManager.FormManager(Of WinManager).Current.Cut(jsonModel, arrConfigDataTables, Me.CurrentParent)

                        Else
                            boCheck = Framework.UI.FormManager.FormManager(Of WinManager).Current.Cut(jsonModel, Me.CurrentParent)

                        End If

                    End If

                    ' Both Copy and Cut report failure through their Boolean result, with the
                    ' message already queued in EventMan, so Display only has to show it.
                    If Not boCheck Then
                        'Visualizzo l'errore
                        BaseApp.Current.EventMan.Display()

                    Else
                        Using New clWaitCursor()
                            'Vado a fare il reload del parent
                            FormManager.Current.OnReload()

                        End Using

                    End If

                End If

            End If

        End If

    End Sub

    Public Sub Redo() _
      Implements ISupportsEdit.Redo
        If Me.CanRedo Then
        End If

    End Sub

    Public Sub SelectAll() _
      Implements ISupportsEdit.SelectAll
        If Me.CanSelectAll Then


        End If

    End Sub

    ''' <summary>
    ''' Opens the property form for the first selected entity by entity name and GUID. When that
    ''' form reports success, a reload for that entity and GUID is broadcast, which refreshes this
    ''' grid and any other listener.
    ''' </summary>
    Public Sub ShowProperties() _
      Implements ISupportsEdit.ShowProperties
        Dim boOk As Boolean
        Dim cEvent As OpenProFormEventArgs

        If Me.CanShowProperties Then
            cEvent = New OpenProFormEventArgs(Me.CurrentEntity, Me.Current.GUID)
            boOk = FormManager.Current.OpenPRO(cEvent).Item1

            If boOk Then
                'Faccio l'update del form
                FormManager.Current.OnReload(Me.CurrentEntity, Me.Current.GUID)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the first selected item as a document form and returns the first value of the tuple
    ''' FormManager.OpenDOC returns. It returns True without doing anything when the action is not
    ''' available.
    ''' </summary>
    Public Overridable Function ActionItem() As Boolean
        Dim cEvent As OpenDocFormEventArgs
        Dim boOk As Boolean

        boOk = True

        If Me.CanShowAction Then

            'Particolare attenzione ho i RISOURCES che non essendo DOC li tratto diversamente
            If TypeOf Me.Current Is Doc Then
                ' Items that are Doc instances are opened with the extra "Doc" argument. All other
                ' items, which are not Doc instances, use the two-argument form.
                cEvent = New OpenDocFormEventArgs(Me.CurrentEntity, "Doc", Me.Current.GUID)

            Else
                cEvent = New OpenDocFormEventArgs(Me.CurrentEntity, Me.Current.GUID)

            End If


            boOk = FormManager.Current.OpenDOC(cEvent).Item1

        End If

        Return boOk

    End Function

    Public Sub Undo() _
      Implements ISupportsEdit.Undo
        If Me.CanUndo Then
        End If

    End Sub

    ''' <summary>
    ''' Queues a delete confirmation message for one entity and returns EventMan.Generate's result.
    ''' Message 203 is the default, and a state-carrying entity supplies its own DeleteErrorCode.
    ''' When the code is 0, message 204 is used instead. The entity's DSComplete text is the message
    ''' argument.
    ''' </summary>
    Protected Overridable Function proErrDelete(ByVal cEntity As EntityBase) As Boolean
        Dim intCode As Integer
        Dim strName As String

        intCode = 203 'Stai per eliminare PERMANLEMTNE l'elemento Current!
        strName = cEntity.DSComplete

        If TypeOf cEntity Is IStateEntity Then
            intCode = CType(cEntity, IStateEntity).DeleteErrorCode

        End If

        If intCode = 0 Then
            intCode = 204 'Stai per eliminare PERMANLEMTNE l'elemento Current!

        End If

        Return BaseApp.Current.EventMan.Generate(intCode,
                                                 strName)

    End Function

    ''' <summary>
    ''' Decides whether a pasted document needs a type change. This happens only when this manager's
    ''' ObjectParent is "DocRelazione", the pasted object is a Doc, a non-null "Tag" parameter holds
    ''' the context type, the Doc's Tipo differs from it, and the context type exists in the locale
    ''' "TipoDoc" table. If the user then answers Yes to message 11952, the result is a one-table
    ''' array of Name/Value overrides. In every other case the result is Nothing.
    ''' </summary>
    Protected Overridable Function proGetPasteConfig(ByVal objToPaste As Object) As DataTable()
        Dim arrResult As DataTable()

        arrResult = Nothing

        'Controllo se sono in Relazione che sono una generalizzazione utile per impostare un tipo di Doc.Relazione
        'laddove stia incollando un documento. O converto il tipo DOC nella relazione corrente, o chiedo conferma all'utente
        If Me.Parameters.ObjectParent = "DocRelazione" AndAlso
           TypeOf objToPaste Is Doc Then
            Dim objContext As Object

            objContext = Nothing

            If Me.Parameters.Parameters.TryGetValue("Tag", objContext) AndAlso objContext IsNot Nothing Then
                Dim cDoc As Doc
                Dim cTableTipoDoc As DataTable
                Dim cRowContext As DataRow
                Dim cRowToPaste As DataRow
                Dim strCodeContextShow As String
                Dim strCodeToPasteShow As String

                cDoc = CType(objToPaste, Doc)

                ' Rows.Find looks up by primary key, so the "TipoDoc" table must have its type
                ' code as primary key. An unknown pasted type is shown as "<sconosciuto>" instead
                ' of aborting.
                If cDoc.Tipo <> objContext.ToString Then
                    cTableTipoDoc = BaseApp.Current.LocaleDataSet.Tables("TipoDoc")

                    'Dobbiamo controllare il suo tipo
                    cRowContext = cTableTipoDoc.Rows.Find(objContext)

                    If cRowContext IsNot Nothing Then
                        cRowToPaste = cTableTipoDoc.Rows.Find(cDoc.Tipo)

                        If cRowToPaste Is Nothing Then
                            strCodeToPasteShow = BaseApp.GetString("<sconosciuto>")

                        Else
                            strCodeToPasteShow = cRowToPaste("DS").ToString

                        End If

                        strCodeContextShow = cRowContext("DS").ToString

                        ' The message arguments are the document's CI, the description of the
                        ' pasted type and the description of the context type, in that order.
                        If BaseApp.Current.EventMan.Generate(11952,
                                                                New String() {cDoc.CI,
                                                                strCodeToPasteShow,
                                                                strCodeContextShow}) Then
                            If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                                Dim cDataTable As DataTable

                                ' The override table holds a single row ("Tipo", <context type>).
                                ' Example: a Doc with Tipo A pasted where Tag is B gives one row
                                ' Name = "Tipo", Value = B, which the copy applies to the new
                                ' document.
                                cDataTable = New DataTable("Doc")
                                cDataTable.Columns.Add("Name", GetType(String))
                                cDataTable.Columns.Add("Value", GetType(Object))

                                cDataTable.Rows.Add("Tipo", objContext)

                                arrResult = New DataTable() {cDataTable}

                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return arrResult


    End Function

    ''' <summary>
    ''' Hook for permanent deletion of one entity. It returns False here, so entities are counted as
    ''' deleted only when a subclass overrides it.
    ''' </summary>
    Protected Overridable Function proDelete(ByVal cEntity As EntityBase) As Boolean
        'Questo metodo viene ampiamente overridato lato concrete form per gestire specifiche cancellazioni
        'per il Manager di ADR.

        Return False

    End Function

    ''' <summary>
    ''' Two-step deletion for entities with a state. The first call sets Stato to "DEL" and returns
    ''' True, so the soft delete is saved. A call on an entity that is already "DEL" is passed to
    ''' the EntityBase overload for permanent removal.
    ''' </summary>
    Protected Overridable Function proDelete(cEntityWithState As IStateEntity) As Boolean
        Dim boOk As Boolean

        boOk = True

        If cEntityWithState.Stato = "DEL" Then
            boOk = Me.proDelete(CType(cEntityWithState, EntityBase))
        Else
            cEntityWithState.Stato = "DEL"

        End If

        Return boOk

    End Function

    ''' <summary>
    ''' Keeps the action toolbar button and menu item in step with the selection whenever the edit
    ''' state is queried. Both are shown only when ActionVisible is true and enabled only when
    ''' CanShowAction is true. Their image is the selected entity's own icon, or the generic
    ''' "tbrOpenFs" icon when the entity has no icon index.
    ''' </summary>
    Private Sub frmDocManager_GettingISupportsEditState(
      ByVal sender As Object,
      ByVal e As EventArgs(Of enEditMenuState)) _
      Handles Me.GettingISupportsEditState
        Dim imgAction As Image

        If Me.tbrAction IsNot Nothing Then
            'Visibilità ACTION


            If Me.ActionVisible Then
                Dim intIndex As Integer

                ' Starts from the generic icon, which stays in place when nothing is selected or
                ' GetIconIndex returns a negative value.
                imgAction =
                    absIconManager.Current.GetSingleResourceImage("tbrOpenFs",
                                                              enIconSize.Size32x32, False)

                Me.tbrAction.Enabled = Me.CanShowAction

                If Me.Current IsNot Nothing Then
                    intIndex = Me.Current.GetIconIndex

                    If intIndex >= 0 Then
                        imgAction = absIconManager.Current.Library(enIconSize.Size32x32).Images(intIndex)
                    End If

                End If

                Me.tbrAction.Image = imgAction

            End If
            ' Visibility is set even when ActionVisible is False, which hides a button left
            ' visible by an earlier selection. The image and enabled state are then left as they
            ' were.
            Me.tbrAction.Visible = Me.ActionVisible

        End If

        If Me.mnuAction IsNot Nothing Then
            'Visibilità ACTION


            If Me.ActionVisible Then
                Dim intIndex As Integer

                ' The menu item repeats the toolbar logic with 16x16 images, the size used for
                ' menu entries.
                imgAction =
                    absIconManager.Current.GetSingleResourceImage("tbrOpenFs",
                                                              enIconSize.Size16x16, False)

                Me.mnuAction.Enabled = Me.CanShowAction

                If Me.Current IsNot Nothing Then
                    intIndex = Me.Current.GetIconIndex

                    If intIndex >= 0 Then
                        imgAction = absIconManager.Current.Library(enIconSize.Size16x16).Images(intIndex)
                    End If

                End If

                Me.mnuAction.Image = imgAction

            End If
            Me.mnuAction.Visible = Me.ActionVisible

        End If

    End Sub

#End Region

#End Region

#End Region

#Region " PROPERTIES - ENUMERATIONS "

#Region " CURRENT PRO RO "

    ''' <summary>
    ''' Selection and data state of the form. CurrentTable is the bound grid data, CurrentParent is
    ''' the optional parent entity from the activation parameters, and CurrentList and
    ''' CurrentEntityList hold the selected entities and their entity names in matching order.
    ''' </summary>
    Private tableCurrentTable As DataTable
    Private cCurrentParent As EntityBase
    Private lisCurrentList As List(Of EntityBase)
    Private lisCurrentEntityList As List(Of String)

    <Browsable(False),
    EditorBrowsable(EditorBrowsableState.Never),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentTable As DataTable
        Get
            Return Me.tableCurrentTable
        End Get
        Protected Set(value As DataTable)
            Me.tableCurrentTable = value
        End Set
    End Property

    ''' <summary>
    ''' Current is a view of CurrentList. Reading it returns the first selected entity or Nothing,
    ''' and writing it replaces the whole selection with a single item, or clears it when given
    ''' Nothing.
    ''' </summary>
    <Browsable(False),
    EditorBrowsable(EditorBrowsableState.Never),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Current As EntityBase
        Get
            If Me.CurrentList IsNot Nothing AndAlso Me.CurrentList.Count > 0 Then
                Return Me.CurrentList(0)

            Else
                Return Nothing

            End If
        End Get
        Protected Set(value As EntityBase)
            If value IsNot Nothing Then
                Me.CurrentList = New List(Of EntityBase) From {value}

            Else
                Me.CurrentList = Nothing

            End If

        End Set
    End Property

    ''' <summary>
    ''' The manager never reports unsaved modifications, whatever value was stored through the
    ''' setter.
    ''' </summary>
    <Browsable(False),
    EditorBrowsable(EditorBrowsableState.Never),
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property isModi As Boolean
        Get
            Return False
        End Get
        Protected Set(value As Boolean)
            MyBase.isModi = value
        End Set
    End Property


#End Region

#Region " CURRENT SPECIALIZZATE "

    ''' <summary>
    ''' Set by OnSync from the "Parent" activation parameter, and Nothing when that parameter is
    ''' absent or is not an EntityBase. Paste uses it to choose the parent-aware Copy and Cut
    ''' overloads.
    ''' </summary>
    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentParent As EntityBase
        Get
            Return Me.cCurrentParent
        End Get
        Protected Set(value As EntityBase)
            Me.cCurrentParent = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by priSelectModel in selection order, and reset to Nothing before each new selection
    ''' is built. Nothing and an empty list both mean "no selection" to the Can* properties.
    ''' </summary>
    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentList As List(Of EntityBase)
        Get
            Return Me.lisCurrentList
        End Get
        Protected Set(value As List(Of EntityBase))
            Me.lisCurrentList = value
        End Set
    End Property

    ''' <summary>
    ''' The entity name of the first selected row, used to select the action and to open forms.
    ''' Setting it works like Current and replaces the list with a single name.
    ''' </summary>
    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentEntity As String
        Get
            If Me.CurrentEntityList IsNot Nothing AndAlso Me.CurrentEntityList.Count > 0 Then
                Return Me.CurrentEntityList(0)

            Else
                Return Nothing

            End If
        End Get
        Protected Set(value As String)
            If value IsNot Nothing Then
                Me.CurrentEntityList = New List(Of String) From {value}

            Else
                Me.CurrentEntityList = Nothing

            End If

        End Set
    End Property

    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property CurrentEntityList As List(Of String)
        Get
            Return Me.lisCurrentEntityList
        End Get
        Protected Set(value As List(Of String))
            Me.lisCurrentEntityList = value
        End Set
    End Property

#End Region


#End Region

#Region " PROPERTIES - OVERRIDES "

#Region " RO "

#Region " COMMANDS "

    ''' <summary>
    ''' Fixed read-only layouts for the menu and bar. Because both are non-empty, InitializeCommands
    ''' wires command handling for this form unless a subclass returns empty layouts.
    ''' </summary>
    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property MenuLayout As String
        Get
            Return "MAN.MENU.RO"
        End Get
    End Property

    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property BarLayout As String
        Get
            Return "MAN.BAR.RO"
        End Get
    End Property

    ''' <summary>
    ''' Overridable so that subclasses can supply a different grid context menu, or none by
    ''' returning an empty string.
    ''' </summary>
    <Browsable(False),
     EditorBrowsable(EditorBrowsableState.Never),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property GridMenuLayout As String
        Get
            Return "MAIN.EDIT"

        End Get
    End Property

#End Region

#End Region

#End Region

#Region " ACTIVATION "

    ''' <summary>
    ''' The standard activation always brings the form forward and shows sync errors. Only the
    ''' overload with True, used by reloads, suppresses that.
    ''' </summary>
    Public Overrides Function ActivateWithParameters(
      ByVal args As Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Boolean

        Return Me.ActivateWithParameters(args, False)

    End Function

    ''' <summary>
    ''' Clears the selection and the cached clipboard formats, stores the new parameters, syncs and
    ''' updates the title under a wait cursor. Exceptions go to proErrSync and count as failure.
    ''' Unless suspended, the form is then activated and focused, and any queued error is displayed.
    ''' </summary>
    Public Overloads Function ActivateWithParameters(
      ByVal args As OpenDocFormEventArgs,
      ByVal boSuspendActivation As Boolean) As Boolean

        Dim boOk As Boolean

        boOk = False

        Try

            Using New clWaitCursor
                Me.CurrentList = Nothing
                Me.CurrentEntityList = Nothing
                ' Empty values make the clipboard format getters rebuild their names from the new
                ' ObjectParent on the next read.
                Me.ClipFormatCopy = String.Empty
                Me.ClipFormatCut = String.Empty

                Me.Parameters = args

                boOk = Me.Sync
                Me.proUpdateTitle()

            End Using


        Catch ex As Exception
            boOk = False

            Me.proErrSync(ex)

        Finally
            ' This runs in Finally, so the form is activated and errors are shown even when the
            ' sync threw.
            If Not boSuspendActivation Then
                MyBase.Activate()
                MyBase.Focus()

                'Vado a visualizzare gli errori
                If Not boOk Then
                    BaseApp.Current.EventMan.Display()

                End If

            End If

        End Try

        Return boOk

    End Function

#Region " NEW ITEM "

    ''' <summary>
    ''' New items cannot be created from a manager, so the request always reports failure.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Return False

    End Function

#End Region

#End Region

#Region " SYNC "

#Region "Legacy"

    ''' <summary>
    ''' Older sync path that expected ready-made results in a "Parents" parameter instead of running
    ''' queries. OnSync does not call it.
    ''' </summary>
    <Obsolete()>
    Protected Function OnSyncLegacy() As Boolean
        Dim boDone As Boolean
        Dim objResult As IEnumerable
        Dim objParent As Object


        boDone = False

        objResult = Nothing
        objParent = Nothing

        If Me.Parameters.HasParameters Then

            ' When the "Parents" parameter is missing, objResult is reset to Nothing, so the grid
            ' is not loaded and the method returns False.
            If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.Parents.ToString, objResult) Then

            Else
                objResult = Nothing

            End If

            If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.Parent.ToString, objParent) Then
                If objParent IsNot Nothing AndAlso TypeOf objParent Is EntityBase Then
                    Me.CurrentParent = CType(objParent, EntityBase)

                Else
                    Me.CurrentParent = Nothing

                End If

            Else
                Me.CurrentParent = Nothing

            End If

        End If

        'Carico nella griglia i risultati
        If objResult IsNot Nothing Then
            Me.CurrentTable = Linq.DataSetLinqOperators.CopyToDataTable(Of Object)(objResult)

            boDone = True

        End If

        If String.IsNullOrEmpty(Me.Parameters.Description) Then
            Me.Parameters.Description = BaseApp.GetStringFormat("Gestione elementi per '{0}'",
                                                                Me.Parameters.ObjectParent)

        End If

        Return boDone

    End Function

#End Region

    ''' <summary>
    ''' Rebuilds the data context and runs the queries ManLinqQueryGenerator generates for
    ''' ObjectParent, filtered by the activation parameters when present. All results are merged
    ''' into one table for the grid. It returns True only when at least one result list came back,
    ''' and leaves CurrentTable as Nothing otherwise.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim objResultsList As List(Of IEnumerable)
        Dim objParent As Object
        Dim cGenerator As ManLinqQueryGenerator
        Dim boDone As Boolean


        boDone = False

        objParent = Nothing

        ' Each sync discards the previous context and creates a new one from the current
        ' connection's factory. Entities loaded earlier therefore belong to a disposed context and
        ' should not be reused after a reload.
        If Me.Context IsNot Nothing Then
            Me.Context.Dispose()
            Me.Context = Nothing
        End If

        If Me.Context Is Nothing Then
            ' The factory result is cast to adrman. A connection whose factory produces another
            ' context type makes this cast throw, which ActivateWithParameters turns into a failed
            ' sync.
            Me.Context = CType(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).DbContextFactory.Create, adrman)
        End If

        'Vado ad utilizzare il mio generatore
        cGenerator = New ManLinqQueryGenerator(Me.Context)

        ' With parameters, both the queries and CurrentParent come from them. Without parameters,
        ' every item under ObjectParent is queried and no parent is set.
        If Me.Parameters.HasParameters Then
            objResultsList = cGenerator.GenerateQueries(Me.Parameters.ObjectParent, Me.Parameters.Parameters)

            If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.Parent.ToString, objParent) Then
                If objParent IsNot Nothing AndAlso TypeOf objParent Is EntityBase Then
                    Me.CurrentParent = CType(objParent, EntityBase)

                Else
                    Me.CurrentParent = Nothing

                End If

            Else
                Me.CurrentParent = Nothing

            End If

        Else
            'Carico objResult con tutti in base al root
            objResultsList = cGenerator.GenerateQueries(Me.Parameters.ObjectParent)
            Me.CurrentParent = Nothing

        End If
        ' The generator's description replaces the old one on every sync. The fallback text below
        ' is used only when the generator returns an empty description.
        Me.Parameters.Description = cGenerator.Description

        'Carico nella griglia i risultati
        If objResultsList IsNot Nothing AndAlso objResultsList.Count > 0 Then
            Dim dtMerged As DataTable

            dtMerged = Nothing

            ' The first result list creates the table and each later list is merged into it.
            ' Example: lists for two entity types become one table that the single grid layout can
            ' show.
            For Each objResultList As IEnumerable In objResultsList


                If dtMerged Is Nothing Then
                    dtMerged = Linq.DataSetLinqOperators.CopyToDataTable(Of Object)(objResultList)

                Else
                    dtMerged.Merge(Linq.DataSetLinqOperators.CopyToDataTable(Of Object)(objResultList))

                End If

            Next

            Me.CurrentTable = dtMerged

            boDone = True

        Else
            Me.CurrentTable = Nothing

        End If

        If String.IsNullOrEmpty(Me.Parameters.Description) Then
            Me.Parameters.Description = BaseApp.GetStringFormat("Gestione elementi per '{0}'",
                                                                Me.Parameters.ObjectParent)

        End If

        Return boDone

    End Function

#End Region

#Region " VIEW MANAGER "

    ''' <summary>
    ''' Binds CurrentTable to the grid using the layout named "&lt;ObjectParent&gt;.MAN". The layout
    ''' is reloaded only when it differs from the one already applied. The old data source is always
    ''' detached first, so the grid never shows rows under a layout built for other columns.
    ''' Failures are logged, not raised.
    ''' </summary>
    Private Sub priViewManager()

        Try


            Dim strLayoutName As String

            strLayoutName = (Me.Parameters.ObjectParent &
                             ".MAN")

            'Per questa versione faccio un pesante controllo sul passaggio dati
            Dim boSetSuccess As Boolean

            boSetSuccess = True

            ' The grid is cleared before CleanLayout and LoadLayout so the layout change does not
            ' act on bound rows. If LoadLayout fails, the grid stays empty instead of showing data
            ' under a wrong layout.
            If Me.grdManager.TableLayout <> strLayoutName Then
                Me.grdManager.SetDataSource(Nothing)
                Me.grdManager.CleanLayout()

                boSetSuccess = Me.grdManager.LoadLayout(strLayoutName, True)

            Else
                Me.grdManager.SetDataSource(Nothing)

            End If

            If boSetSuccess Then
                Me.grdManager.SetDataSource(Me.CurrentTable)
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)


        End Try

    End Sub

    ''' <summary>
    ''' Adds the entity behind one grid row to the selection. The model must be a DataRowView whose
    ''' table has "Item" and "Entity" columns, with a non-null EntityBase in Item and a non-empty
    ''' name in Entity. Any other model leaves the selection unchanged and still returns True. The
    ''' method returns False only when an exception is caught.
    ''' </summary>
    Private Function priSelectModel(ByRef objModel As Object) As Boolean
        Dim boSuccess As Boolean

        boSuccess = True

        Try


            If objModel IsNot Nothing AndAlso
                 (TypeOf objModel Is DataRowView) Then
                Dim objItem As Object
                Dim strEntity As String
                Dim cRowView As DataRowView
                Dim cRow As DataRow

                cRowView = CType(objModel, DataRowView)
                cRow = cRowView.Row

                objItem = Nothing
                strEntity = String.Empty

                If cRow.Table.Columns.Contains("Item") AndAlso
                   cRow.Table.Columns.Contains("Entity") Then
                    If Not cRow.IsNull("Item") Then
                        objItem = cRow("Item")

                    End If

                    If Not cRow.IsNull("Entity") Then
                        strEntity = CStr(cRow("Entity"))

                    End If
                End If

                If objItem IsNot Nothing AndAlso
                    (TypeOf objItem Is EntityBase) AndAlso
                       Not String.IsNullOrEmpty(strEntity) Then

                    ' The entity is added only if it is not already in CurrentList. The entity
                    ' name, however, is appended on every successful call.
                    If Me.CurrentList Is Nothing Then
                        Me.CurrentList = New List(Of EntityBase) From {CType(objItem, EntityBase)}

                    ElseIf Not Me.CurrentList.Contains(CType(objItem, EntityBase)) Then
                        Me.CurrentList.Add(CType(objItem, EntityBase))

                    End If

                    If Me.CurrentEntityList Is Nothing Then
                        Me.CurrentEntityList = New List(Of String) From {strEntity}

                    Else
                        Me.CurrentEntityList.Add(strEntity)

                    End If

                End If
            End If


        Catch ex As Exception
            boSuccess = False

        End Try

        Return boSuccess

    End Function

#End Region

#Region " EVENTS (GRID - FORM) "

#Region " FORM EVENT HANDLERS "

    ''' <summary>
    ''' The reload subscription is made on load, and its cleanup runs on FormClosed through
    ''' InitializeReload.
    ''' </summary>
    Private Sub frmDocManager_Load(
      ByVal sender As Object,
      ByVal e As System.EventArgs) _
        Handles Me.Load

        'Vado a settare il reload alla chiusura del form
        Me.InitializeReload()

        MyBase.Focus()

    End Sub

    ''' <summary>
    ''' Grid binding happens here, after the base class has finished syncing, and not inside OnSync.
    ''' CurrentTable is therefore complete when it is bound.
    ''' </summary>
    Private Sub frmDocManager_eAfterSync(
      ByVal sender As Object,
      ByVal e As CancelEventArgs(Of EntityBase)) _
      Handles Me.eAfterSync

        'Vado a caricare la griglia manualmente
        Me.priViewManager()


    End Sub

    ''' <summary>
    ''' A double-click makes the clicked row the only selection and opens it. Alt opens it with
    ''' ActionItem when the action exists for its entity, otherwise the property form is opened. The
    ''' Alt test is an exact comparison, so Alt combined with Shift or Ctrl opens properties
    ''' instead.
    ''' </summary>
    Private Sub grdManager_CellClick(
      ByVal sender As Object,
      ByVal e As BrightIdeasSoftware.CellClickEventArgs)

        If e.ClickCount = 2 Then
            Me.CurrentList = Nothing
            Me.CurrentEntityList = Nothing

            Me.priSelectModel(e.Model)

            If Me.CanShowProperties Then

                If e.ModifierKeys = Keys.Alt Then
                    If Me.ActionVisible Then
                        Me.ActionItem()
                    Else
                        Me.ShowProperties()
                    End If

                Else
                    Me.ShowProperties()

                End If

            End If


        End If

    End Sub

    ''' <summary>
    ''' A right-click makes the clicked row the only selection before the context menu opens, so
    ''' menu commands act on that row and not on an earlier selection.
    ''' </summary>
    Private Sub grdManager_CellRightClick(
      ByVal sender As Object,
      ByVal e As BrightIdeasSoftware.CellRightClickEventArgs)

        Me.CurrentList = Nothing
        Me.CurrentEntityList = Nothing

        Me.priSelectModel(e.Model)

    End Sub

    ''' <summary>
    ''' Rebuilds the selection from scratch, in the order SelectedObjects returns the rows, so
    ''' Current and CurrentEntity come from the first of them.
    ''' </summary>
    Private Sub grdManager_SelectionChanged(
      ByVal sender As Object,
      ByVal e As System.EventArgs)

        Me.CurrentList = Nothing
        Me.CurrentEntityList = Nothing

        For Each objModel As Object In Me.grdManager.SelectedObjects

            Me.priSelectModel(objModel)

        Next


    End Sub

#End Region

#End Region

#Region " INITIALIZE CONTROLS "

    ''' <summary>
    ''' Creates the header panel and the grid, hooks the grid's click and selection events, and
    ''' attaches an entity formatter before the base class initialization runs. Exceptions are
    ''' logged, and layout is resumed in Finally either way.
    ''' </summary>
    Protected Overrides Sub proInitControls()
        Me.SuspendLayout()

        Try


            'Title
            Me.uHeaderPage = New ucHeaderPanel
            Me.uHeaderPage.Visible = True
            Me.uHeaderPage.Size = New Size(100, 48)
            Me.uHeaderPage.CaptionHeight = 46
            Me.uHeaderPage.CaptionFont =
                  New Font(Me.uHeaderPage.Font.FontFamily, 20, Me.uHeaderPage.Font.Style)
            Me.uHeaderPage.BorderStyle = BorderStyles.SingleLine
            Me.uHeaderPage.CaptionText = String.Empty
            Me.uHeaderPage.Dock = DockStyle.Top
            Me.uHeaderPage.Name = "uHeaderPage"

            Me.grdManager = New Framework.UI.List.ucDataListView

            Me.grdManager.Name = "grdManager"
            Me.grdManager.BorderStyle = BorderStyle.None
            Me.grdManager.Dock = DockStyle.Fill

            Me.grdManager.ColumnCheckVisible = False
            Me.grdManager.ColumnRadioVisible = False

            'Visible Icons
            Me.grdManager.ColumnIconVisible = True

            'This methos add a scollbar or change header height so it must execute before set Icon ImageList for Column width problem
            Me.grdManager.EmptyListMsg = BaseApp.GetString("Nessun elemento trovato")

            'Settings Icon Size
            Me.grdManager.SmallImageList =
                    absIconManager.Current.Library(enIconSize.Size24x24)

            Me.grdManager.LargeImageList =
                    absIconManager.Current.Library(enIconSize.Size48x48)

            'Gestione partenza Wizard
            AddHandler Me.grdManager.CellClick, AddressOf Me.grdManager_CellClick
            AddHandler Me.grdManager.CellRightClick, AddressOf Me.grdManager_CellRightClick
            AddHandler Me.grdManager.SelectionChanged, AddressOf Me.grdManager_SelectionChanged

            Me.cFormatter = New DataListViewEntityFormatter(Me.grdManager)

            ' The grid is added before the header. WinForms docks the control added last first, so
            ' the top-docked header takes its 48 pixels and the fill-docked grid takes the rest.
            Me.Controls.Add(Me.grdManager)
            Me.Controls.Add(Me.uHeaderPage)


            ' The base initialization runs after the grid exists, so base code that expects the
            ' grid to be present can find it.
            MyBase.proInitControls()


        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)


        Finally
            ' Layout suspended at the start is always resumed, even after an exception, so the
            ' form does not stay frozen.
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Try

    End Sub

    ''' <summary>
    ''' Controls created in proInitControls. uHeaderPage is also returned by TitleControls, and
    ''' grdManager is the list every selection and view command works on.
    ''' </summary>
    Private uHeaderPage As ucHeaderPanel
    Private grdManager As Framework.UI.List.ucDataListView
    Private cFormatter As DataListViewEntityFormatter

#End Region

#Region " CAPTION "

    ''' <summary>
    ''' Returns a new array on each call that holds only the header panel, which serves as this
    ''' window's title area.
    ''' </summary>
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.uHeaderPage}

        End Get
    End Property

#End Region

End Class
End Namespace
