' Turns toolbar, menu and bar commands into edits on the technical file's requirement cards and
' their AR fields. Clicks on ToolStrip items become named commands through cmd_Click, and every
' command reaches frmDocVRVR1_ExecuteUICommand. That handler dispatches by name prefix to one
' handler per command group. Each group handler returns a success flag, clears e.Managed for names
' it does not know, and on an exception cancels the command and logs it. The dispatcher shows the
' pending event message when a handler fails, and reloads the structure tree after a successful
' applicability, conformity, filter or tool command. The FormClosed handler detaches the command
' handlers.
#Region " Imports "
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.IO
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.Win32
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Forms.UI.Controls
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Trees
#End Region

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<CALVIVANWindow("docFTVR.VR1.doc", False)>
Partial Public Class frmDocVRVR1
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " Controls "

#Region " ToolStrip "

#Region " MnuContextMenu "
    ''' <summary>
    ''' Optional menu item; may be Nothing, so the edit-state handler checks it before enabling it.
    ''' </summary>
    Private mnuEditPictures As ToolStripMenuItem
    ''' <summary>
    ''' Created on first read of ContextMenuTree and kept for the life of the form; Nothing until
    ''' then.
    ''' </summary>
    Private mnuContextMenuTree As ContextMenuStrip
#End Region

#End Region

#End Region

#Region " Variables "

    Private components As IContainer
    Friend WithEvents panMain As SplitContainer
    Private cAutMin As clAutorizzazioneUtente

    Private Const CLIPFORMAT As String = "CEM481.docFTVRSchedaARRows"

    Private frmToolWindowARCampo As IWinManagerToolWindow
    Private dicCommandDelegate As Dictionary(Of String, EventHandler(Of EventArgs))

    Private cDsHelper As clDataSetHelper
    Private cCount As clContatore

    Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"
    Private Const DOCFTVR_VIEW_FIELDS As String = "GUID, " & _
                                                  "FK_docFTVR_FascicoloTecnico.Titolo Titolo, " & _
                                                  "FK_docFTVR_FascicoloTecnico.Stato Stato, " & _
                                                  "FK_docFTVR_FascicoloTecnico.Tipo Tipo, " & _
                                                  "FK_docFTVR_FascicoloTecnico.Revisione Revisione, " & _
                                                  "GUID_Norma, " & _
                                                  "Firma, " & _
                                                  "Mansione, " & _
                                                  "FK_docFTVR_FascicoloTecnico.CI CI, " & _
                                                  "FK_docFTVR_FascicoloTecnico.DS DS, " & _
                                                  "FK_docFTVR_FascicoloTecnico.Localizzazione Localizzazione"

    ''' <summary>
    ''' Set of node filter values for the structure tree. Nothing means no filter, and it is never
    ''' left as an empty list; the NodesFilter handler is attached only while this list is not
    ''' Nothing.
    ''' </summary>
    Private lisNodeFilter As List(Of String)
    Private lisNodeSelection As List(Of Guid)

    Private tbrPictures As ToolStripButton
    Private cMainSplitExtender As clSplitContainerExtender
    Private cSchedaSplitExtender As clSplitContainerExtender
    Private tvStruttura As ucBaseDocFTVRTreeView
    Private mnuARAdd As ToolStripButton
    Private buAROpzioni As ToolStripDropDownButton
    Private buFiltroStruttura As ToolStripDropDownButton
    Private tabAR As TabStrip
    Private uEditorRequisitoDS As ucSchedaDescrizioneEditor
    Private panScheda As SplitContainer
    Private grdMan As grdRiepilogoVRDataListView
    Private tipAR As HtmlRenderer.WinForms.HtmlToolTip
    Private grdAR As grdCampiRtfDataGridView
    Private panSchede As ToolStripStatusLabel
    Private panSchedeNonEsaminate As ToolStripStatusLabel
    Private panSchedeApplicabili As ToolStripStatusLabel
    Private panSchedeConformi As ToolStripStatusLabel
    Private panSchedeNonConformi As ToolStripStatusLabel
    Private panSchedeNonApplicabili As ToolStripStatusLabel
    Private panSchedeSelezionate As ToolStripStatusLabel
    Private panFSInfo As ToolStripStatusLabel

    Private rowSelectedDocument As FascicoloTecnicoRow
    Private rowSelectedRequisito As RequisitoRow
    Private rowSelectedCard As docFTVRSchedaRow
    Private rowSelectedAR As docFTVRSchedaARRow
    Private cFSProfile As clFileSharingProfile

    Private cRTFGenerator As clVRSchedaARPreviewRTF(Of cemfuDataSet.docFTVRSchedaARRow)
    Private cBlob As clBLOBMan

    Private doBackGroundARDataObject As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet)
    Private cmdBackGroundARFillCommand As Jallavik.DataObjects.Library.DataObjectCommand

    Private frmToolWindowDocumentDebugger As IWinManagerToolWindow

#End Region

#Region " ISupportEditExtended Implementation "

#Region " MenuLayout "
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property MenuLayout As String
        Get
            ' Key of the menu layout that the base form builds for this document type.
            Return "VR1.DOC.MAIN"
        End Get
    End Property
#End Region

#Region " ContextMenuTree "
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
        System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property ContextMenuTree As System.Windows.Forms.ContextMenuStrip
        Get
            ' Built lazily, so the Opening handler is attached only once, when the strip is
            ' created; FormClosed_Commands detaches it again only if the strip exists.
            If mnuContextMenuTree Is Nothing Then
                ' Every item in the strip reports its click to cmd_Click, which turns it into a
                ' named command for the dispatcher.
                mnuContextMenuTree = clContextMenuManager.CreateStrip("VR1.DOC.EDIT.CONTEXT", AddressOf cmd_Click, Me)
                AddHandler DirectCast(mnuContextMenuTree, ContextMenuStrip).Opening, AddressOf mnuContextMenuTree_Opening
            End If
            Return mnuContextMenuTree
        End Get
    End Property
#End Region

#Region " Command "

#Region " Navigation "
    ''' <summary>
    ''' The command's Value is passed straight to the tree's Navigate, and its result becomes the
    ''' command result. On an exception the command is cancelled and logged and False is returned.
    ''' </summary>
    Protected Overridable Function OnExecuteNavigationCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'Navigation commands

        Dim boResult As Boolean = False

        Try
            boResult = Me.tvStruttura.Navigate(e.Value)
        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

#Region " App "
    ''' <summary>
    ''' Each applicability command maps to a code of 0, 1 or 255 for priNewSchedaOrEdit, and
    ''' succeeds when that call returns a card rather than Nothing. A name not listed leaves the
    ''' result False and clears e.Managed.
    ''' </summary>
    Protected Overridable Function OnExecuteAppCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'Applicability commands

        Dim boResult As Boolean = False

        Try

            Select Case e.Name

                Case "mnuApp000"
                    boResult = (Me.priNewSchedaOrEdit(0) IsNot Nothing)

                Case "mnuApp001"
                    boResult = (Me.priNewSchedaOrEdit(1) IsNot Nothing)

                Case "mnuApp255"
                    boResult = (Me.priNewSchedaOrEdit(255) IsNot Nothing)

                Case Else
                    e.Managed = False

            End Select

        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

#Region " Con "
    ''' <summary>
    ''' Writes 0, 1 or 255 into the Conforme column of the selected card through priEditScheda. For
    ''' example, mnuCon001 stores 1.
    ''' </summary>
    Protected Overridable Function OnExecuteConCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'Conformity commands

        Dim boResult As Boolean = False

        Try

            Select Case e.Name

                Case "mnuCon000"
                    boResult = Me.priEditScheda(Me.SelectedCard, "Conforme", 0)
                Case "mnuCon001"
                    boResult = Me.priEditScheda(Me.SelectedCard, "Conforme", 1)
                Case "mnuCon255"
                    boResult = Me.priEditScheda(Me.SelectedCard, "Conforme", 255)

                Case Else
                    e.Managed = False

            End Select

            ' The card view is redrawn only after a successful edit, so a failed edit leaves the
            ' displayed values unchanged.
            If boResult Then
                Me.priViewScheda(Me.SelectedCard)
            End If

        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

#Region " AR "
    ''' <summary>
    ''' Handles adding, deleting and renaming AR field rows on the selected card, plus the image and
    ''' tooltip options. After any change that succeeds, the requirement view is rebuilt.
    ''' </summary>
    Protected Overridable Function OnExecuteARCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'AR commands

        Dim boResult As Boolean = False

        Try

            Select Case e.Name

                ' The requirement view is rebuilt first, and only then is the new row made the
                ' selection; the result is False when no row was created.
                Case "mnuARAdd"
                    'nuovo campo AR
                    Dim rowDest As cemfuDataSet.docFTVRSchedaARRow = Me.priNewSchedaAR(Me.SelectedCard)

                    If rowDest IsNot Nothing Then
                        Me.priViewRequisito(Me.SelectedRequisito)
                        Me.SelectedRow = rowDest
                        boResult = True
                    Else
                        boResult = False
                    End If

                Case "mnuARToolImage"

                    Me.ShowProperties()
                    boResult = True

                Case "mnuARDelSelected"

                    boResult = False

                    ' Deleting needs both delete rights and a selected AR row. Otherwise event
                    ' 14221, offset by iErrorCodeIncrement, is raised, and the False result makes
                    ' the dispatcher display it.
                    If Me.CanDelete AndAlso _
                       Me.SelectedRow IsNot Nothing Then

                        ' Confirmation arguments are the row's CI, or the localized "<senzanome>"
                        ' text when CI is null, then the selected tree node text, then the
                        ' document CI.
                        BaseApp.Current.EventMan.Generate(14270 + Me.iErrorCodeIncrement, _
                                                          New String() {If(Me.SelectedRow.IsCINull(), BaseApp.GetString("<senzanome>"), Me.SelectedRow.CI), Me.tvStruttura.SelectedNode.Text, Me.CI})
                        ' Answering No returns True, so declining the deletion is not treated as a
                        ' failure and no error message follows.
                        If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then 'show msgbox

                            Using New clWaitCursor
                                boResult = Me.priDelSchedaAR(Me.SelectedRow)
                            End Using

                            ' On failure, Exit Select skips the view rebuild, and the dispatcher
                            ' then displays whatever event the delete raised.
                            If Not boResult Then Exit Select

                            Me.priViewRequisito(Me.SelectedRequisito)

                        Else
                            boResult = True
                        End If

                    Else
                        BaseApp.Current.EventMan.Generate(14221 + Me.iErrorCodeIncrement, _
                                                          New String() {})
                    End If

                ' Same confirm, delete and rebuild sequence as the single-row delete, but applied
                ' to all AR rows of the selected card; it needs only delete rights.
                Case "mnuARDelAll"

                    boResult = False

                    If Me.CanDelete Then

                        BaseApp.Current.EventMan.Generate(14171 + Me.iErrorCodeIncrement, _
                                                          New String() {Me.tvStruttura.SelectedNode.Text, Me.CI})
                        If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then 'show msgbox

                            Using New clWaitCursor
                                boResult = Me.priDelSchedaAR(Me.SelectedCard.GetdocFTVRSchedaARRows)
                            End Using

                            If Not boResult Then Exit Select

                            Me.priViewRequisito(Me.SelectedRequisito)

                        Else
                            boResult = True
                        End If

                    Else
                        BaseApp.Current.EventMan.Generate(14121 + Me.iErrorCodeIncrement, _
                                                          New String() {})
                    End If

                ' Renaming needs a selected requirement and a selected AR row. Missing either
                ' raises the same event 14221 that the single-row delete uses.
                Case "mnuARRenSelected"

                    If Me.SelectedRequisito IsNot Nothing AndAlso Me.SelectedRow IsNot Nothing Then
                        boResult = Me.priRenSchedaAR(Me.SelectedRow)

                        If Not boResult Then Exit Select

                        Me.priViewRequisito(Me.SelectedRequisito)

                    Else
                        BaseApp.Current.EventMan.Generate(14221 + Me.iErrorCodeIncrement, _
                                                          New String() {})
                    End If

                ' Renames every AR row of the selected card under a wait cursor; it needs a
                ' selected requirement and card.
                Case "mnuARRenAll"

                    If Me.SelectedRequisito IsNot Nothing AndAlso Me.SelectedCard IsNot Nothing Then
                        Using New clWaitCursor
                            boResult = Me.priRenSchedaAR(Me.SelectedCard.GetdocFTVRSchedaARRows)
                        End Using

                        If Not boResult Then Exit Select

                        Me.priViewRequisito(Me.SelectedRequisito)

                    Else
                        BaseApp.Current.EventMan.Generate(14121 + Me.iErrorCodeIncrement, _
                                                          New String() {})
                    End If

                Case "mnuARShowToolTip"

                    ' The sender must be a ToolStripMenuItem; its Checked state switches the
                    ' grid's help display on or off.
                    Me.grdAR.ShowHelpSystem = DirectCast(sender, ToolStripMenuItem).Checked
                    boResult = True

                Case Else
                    e.Managed = False

            End Select

        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

#Region " Filter "
    ''' <summary>
    ''' Filter values toggle. mnuFilterAll clears the set, and any other command adds its value if
    ''' absent or removes it if present. Example: with the set {A}, sending A again empties it, the
    ''' set becomes Nothing, and the tree is shown unfiltered after the dispatcher reloads it.
    ''' </summary>
    Protected Overridable Function OnExecuteFilterCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'Filter commands

        Dim boResult As Boolean = True

        Try

            ' The handler is always removed first and re-added only when a filter exists, so the
            ' tree never holds two subscriptions of it.
            RemoveHandler Me.tvStruttura.NodesFilter, AddressOf tvStruttura_NodesFilter

            If e.Name = "mnuFilterAll" Then
                If Me.lisNodeFilter IsNot Nothing Then
                    Me.lisNodeFilter.Clear()
                    Me.lisNodeFilter = Nothing
                End If
            Else
                If Me.lisNodeFilter Is Nothing Then
                    Me.lisNodeFilter = New List(Of String) From {e.Value}
                Else
                    If Me.lisNodeFilter.Contains(e.Value) Then
                        Me.lisNodeFilter.Remove(e.Value)
                    Else
                        Me.lisNodeFilter.Add(e.Value)
                    End If
                End If

                ' An empty set collapses to Nothing, so "no filter" has a single representation.
                If Me.lisNodeFilter.Count = 0 Then Me.lisNodeFilter = Nothing
            End If

            If Me.lisNodeFilter IsNot Nothing Then
                AddHandler Me.tvStruttura.NodesFilter, AddressOf tvStruttura_NodesFilter
            End If

        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

#Region " Tools "
    ''' <summary>
    ''' Commands named mnuToolApp* or mnuToolCon* apply one value to many cards at once. A negative
    ''' count from the helper means failure. A null e.Value becomes 0, and a value that does not fit
    ''' a Byte throws in CByte, which the Catch turns into a failed command.
    ''' </summary>
    Protected Overridable Function OnExecuteToolsCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'ToolGroup commands

        Dim boResult As Boolean
        Dim iSetApp As Integer

        boResult = True

        Try

            If e.Name.StartsWith("mnuToolApp") Then
                iSetApp = priMultiSetApp(If(e.Value IsNot Nothing, CByte(e.Value), 0))

                If iSetApp >= 0 Then
                    Me.priViewRequisito(Me.SelectedRequisito)
                Else
                    boResult = False
                End If

            ElseIf e.Name.StartsWith("mnuToolCon") Then
                Dim iSetCon As Integer = Me.priMultiSetCon(If(e.Value IsNot Nothing, CByte(e.Value), 0))

                If iSetCon >= 0 Then
                    Me.priViewRequisito(Me.SelectedRequisito)
                Else
                    boResult = False
                End If

            Else
                e.Managed = False

            End If

        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

#Region " Scheda "
    ''' <summary>
    ''' Edits the card header fields from barScheda. An empty signature or role, or a date equal to
    ''' Date.MinValue, is written as Nothing so the column is cleared rather than set to an empty
    ''' value.
    ''' </summary>
    Protected Overridable Function OnExecuteSchedaCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

        'Scheda commands

        Dim boResult As Boolean = False

        Try

            Select Case e.Name

                Case "FirmaScheda"
                    boResult = Me.priEditScheda( _
                                    Me.SelectedCard, _
                                    "Firma", _
                                     If(String.IsNullOrEmpty(Me.barScheda.FirmaScheda), Nothing, Me.barScheda.FirmaScheda))

                Case "MansioneScheda"
                    boResult = Me.priEditScheda( _
                                    Me.SelectedCard, _
                                    "Mansione", _
                                     If(String.IsNullOrEmpty(Me.barScheda.MansioneScheda), Nothing, Me.barScheda.MansioneScheda))

                ' The default commands edit nothing. They hand a suggested value back to the
                ' caller through e.Value.
                Case "FirmaSchedaDefault"
                    boResult = True
                    e.Value = Me.priGetDefaultFirma()

                Case "MansioneSchedaDefault"
                    boResult = True
                    e.Value = Me.priGetDefaultMansione()

                Case "DataScheda"
                    ' CObj makes the If expression Object-typed. Without it the expression would
                    ' be typed Date, and Nothing would become Date.MinValue instead of a null.
                    boResult = Me.priEditScheda( _
                                    Me.SelectedCard, _
                                    "dtScheda", _
                                    If(Me.barScheda.DataScheda = Date.MinValue, Nothing, CObj(Me.barScheda.DataScheda)))

                Case Else
                    e.Managed = False

            End Select

        Catch ex As Exception
            boResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult

    End Function
#End Region

    ''' <summary>
    ''' Central dispatcher for all command sources. A command already marked Managed is ignored, so
    ''' only one handler acts on it. Managed is set up front, and a group handler that does not
    ''' recognise the name resets it.
    ''' </summary>
    Private Sub frmDocVRVR1_ExecuteUICommand( _
                    sender As Object, _
                    e As ExecuteUICommandCancelEventArgs)

        If e.Managed Then Return

        Dim boOK As Boolean = True
        Dim boReload As Boolean = False

        e.Managed = True

        ' The order of the tests matters. The prefix checks run before the Contains("Scheda")
        ' test, so a name such as mnuConScheda would go to the conformity handler rather than the
        ' card handler.
        If e.Name.StartsWith("buNav") Then
            boOK = Me.OnExecuteNavigationCommand(sender, e)

        ElseIf e.Name.StartsWith("mnuApp") Then
            boOK = Me.OnExecuteAppCommand(sender, e)
            boReload = boOK

        ElseIf e.Name.StartsWith("mnuCon") Then
            boOK = Me.OnExecuteConCommand(sender, e)
            boReload = boOK

        ElseIf e.Name.StartsWith("mnuAR") Then
            boOK = Me.OnExecuteARCommand(sender, e)

        ElseIf e.Name.StartsWith("mnuFilter") Then
            boOK = Me.OnExecuteFilterCommand(sender, e)
            boReload = boOK

        ElseIf e.Name.StartsWith("mnuTool") Then
            boOK = Me.OnExecuteToolsCommand(sender, e)
            boReload = boOK

        ElseIf e.Name = "tbrPictures" Or e.Name = "mnuEditPictures" Then
            Me.ShowProperties()
            boOK = True

        ElseIf e.Name.Contains("Scheda") Then
            boOK = Me.OnExecuteSchedaCommand(sender, e)

        ElseIf e.Name = Enums.WindowsMessages.WM_FORMCLOSED.ToString Then
            Me.ToolWindowARCampo = Nothing
            Me.ToolWindowDocumentDebugger = Nothing

        Else
            ' An unknown command stays unmanaged, with boOK still True, so it ends with Cancel
            ' cleared.
            e.Managed = False

        End If

        ' Failure shows the message the handler queued through EventMan.Generate, then cancels; no
        ' reload happens in that case.
        If Not boOK Then
            BaseApp.Current.EventMan.Display()
            e.Cancel = True
            Return

        ElseIf boReload Then
            Me.tvStruttura.ReloadTree()

        End If

        ' Success is reported by clearing Cancel, which a group handler may have set.
        e.Cancel = False

    End Sub
#End Region

#End Region

#Region " Main Form Event Handling (Commands) "

    ''' <summary>
    ''' Keeps the pictures button, and the menu item when it exists, enabled only while
    ''' CanShowPictures allows it.
    ''' </summary>
    Private Sub frmDocVRVR1_GettingISupportsEditState( _
                    sender As Object, _
                    e As EventArgs(Of enEditMenuState))

        Me.tbrPictures.Enabled = Me.CanShowPictures

        If Me.mnuEditPictures IsNot Nothing Then
            Me.mnuEditPictures.Enabled = Me.CanShowPictures
        End If

    End Sub

    ''' <summary>
    ''' Detaches the command wiring, removing this handler itself last so it runs once. The context
    ''' menu is detached only if it was ever created.
    ''' </summary>
    Private Sub frmDocVRVR1_FormClosed_Commands( _
                    sender As Object, _
                    e As System.Windows.Forms.FormClosedEventArgs)

        RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmDocVRVR1_ExecuteUICommand
        RemoveHandler Me.GettingISupportsEditState, AddressOf Me.frmDocVRVR1_GettingISupportsEditState
        RemoveHandler Me.tbrPictures.Click, AddressOf Me.cmd_Click

        RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocVRVR1_ExecuteUICommand
        RemoveHandler Me.barStruttura.RefreshingCommand, AddressOf Me.cmd_Refreshing

        RemoveHandler Me.barTitolo.ExecuteUICommand, AddressOf Me.frmDocVRVR1_ExecuteUICommand

        RemoveHandler Me.mnuARAdd.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.buAROpzioni.DropDownOpening, AddressOf Me.command_DropDownOpening

        RemoveHandler Me.tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged
        RemoveHandler Me.barScheda.ExecuteUICommand, AddressOf Me.frmDocVRVR1_ExecuteUICommand

        If Me.mnuContextMenuTree IsNot Nothing Then
            RemoveHandler DirectCast(Me.mnuContextMenuTree, ContextMenuStrip).Opening, AddressOf mnuContextMenuTree_Opening
        End If

        RemoveHandler Me.FormClosed, AddressOf Me.frmDocVRVR1_FormClosed_Commands

    End Sub

    ''' <summary>
    ''' Senders that are not ToolStrip items are ignored. Otherwise the item's Name becomes the
    ''' command name and its Tag the command value.
    ''' </summary>
    Private Sub cmd_Click(sender As Object, e As EventArgs)
        If TypeOf sender Is ToolStripItem Then
            Dim objSource As ToolStripItem = DirectCast(sender, ToolStripItem)
            Me.OnExecuteUICommand(sender, objSource.Name, objSource.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Fills a drop-down only on its first opening, while it has no items. The sender's Tag is the
    ''' menu key passed to CreateItems; if CreateItems returns nothing, the drop-down stays empty
    ''' and is retried on the next opening.
    ''' </summary>
    Private Sub command_DropDownOpening(sender As Object, args As EventArgs)
        If sender Is Nothing Then Exit Sub
        If TypeOf sender Is ToolStripDropDownItem Then
            Dim objSource As ToolStripDropDownItem = DirectCast(sender, ToolStripDropDownItem)
            If objSource.DropDownItems.Count = 0 Then
                Dim items As ToolStripItem() = clContextMenuManager.CreateItems(objSource.Tag.ToString, AddressOf cmd_Click)
                If items IsNot Nothing AndAlso items.Length > 0 _
                    Then objSource.DropDownItems.AddRange(items)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a menu item whose Tag starts with RESS only when RequisitoGruppoView has rows whose
    ''' GruppoTematico equals that Tag. For example, Tag "RESS01" selects rows matching "
    ''' GruppoTematico = 'RESS01' ", and no match hides the item. Items of other kinds are left
    ''' untouched.
    ''' </summary>
    Private Sub cmd_Refreshing( _
                ByVal sender As Object, _
                ByVal args As EventArgs(Of System.Windows.Forms.ToolStripItem))

        If args.Value Is Nothing Then Exit Sub

        If TypeOf args.Value Is ToolStripMenuItem AndAlso _
           args.Value.Tag.ToString.StartsWith("RESS") Then
            Dim Rows As cemfuDataSet.RequisitoGruppoViewRow() = _
                DirectCast(DirectCast(Me.ConsumerDataSource, cemfuDataSet).RequisitoGruppoView.Select(String.Format(" GruppoTematico = '{0}' ", args.Value.Tag.ToString)), cemfuDataSet.RequisitoGruppoViewRow())
            If Rows IsNot Nothing AndAlso Rows.Length > 0 Then
                args.Value.Visible = True
            Else
                args.Value.Visible = False
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub tabAR_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs)
        ' Only tabs tagged with an AR row change the selection; any other tab, or no selected tab,
        ' is ignored.
        If e.SelectedTab Is Nothing OrElse Not TypeOf e.SelectedTab.Tag Is cemfuDataSet.docFTVRSchedaARRow Then Exit Sub
        Me.SelectedRow = DirectCast(e.SelectedTab.Tag, cemfuDataSet.docFTVRSchedaARRow)
    End Sub

    Private Sub mnuContextMenuTree_Opening(sender As Object, e As CancelEventArgs)
        If Me.mnuContextMenuTree Is Nothing OrElse Me.mnuContextMenuTree.Items.Count = 0 Then Exit Sub
    End Sub

#End Region

End Class
