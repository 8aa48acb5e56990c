' Routes the document window's UI commands to their handlers and applies the result.
' frmDocVRVR2_ExecuteUICommand picks a handler by the command name's prefix and calls one of the
' overridable OnExecute*Command functions. Each handler returns True on success; on an exception
' it logs it, sets e.Cancel and returns False. On False the dispatcher shows whatever message is
' pending in EventMan and cancels. On True, for add, applicability, conformity, filter and tool
' commands, it also reloads the structure tree. The filter list lisNodeFilter decides whether the
' tree's NodesFilter event is hooked, and the close handler unhooks every handler shown here.
#Region " Imports "

Imports Jallavik.Framework.Core.BinaryHelper
Imports Jallavik.Framework.Core.clBLOBMan
Imports Jallavik.Framework.Core.Collections
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu.clContextMenuManager
Imports Jallavik.Framework.UI.Win32
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.SQLServer

Imports Jallavik.Framework.Toolbox

Imports System.Data.SqlClient
Imports Jallavik.Macchine.Forms.UI.Controls
Imports Jallavik.Macchine.Forms.UI.Trees


#End Region

''' <remarks>
''' Questo documento è condiviso tra progetto e macchina.
''' Ogni macchina ha contenuti propri ed eredita dal progetto che ad esse possono aggiungerne i propri
''' Quando viene modificata una scheda è necessario:
''' 1)	determinare quali anime sono in cospetto, in modo tale da
''' 2.1)	propagarsi verso le FS in "in cospetto"
''' 2.2)	propagarsi verso le macchine in "in cospetto"
''' 3)	una volta che le VR in cospetto vengono spostate su "aggiornate", chi ne eredita delle schede valorizzate prende per buone quelle del padre
''' </remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Framework.App.CALVIVANWindow("docFTVR.VR2.doc", False)> _
Partial Public Class frmDocVRVR2

	Inherits frmDocVR
	Implements ISupportsEditExtended
	Implements IWinManagerReferenceWindow
	Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

	Private mnuEditRename As ToolStripMenuItem
	''' <summary>
	''' Can be Nothing, so the edit-state handler checks it before setting Enabled.
	''' </summary>
	Private mnuEditPictures As ToolStripMenuItem
	''' <summary>
	''' Built on first use by ContextMenuTree; stays Nothing until then, which is why the close
	''' handler checks it before unhooking Opening.
	''' </summary>
	Private mnuContextMenuTree As ContextMenuStrip

	Private components As System.ComponentModel.IContainer

	Friend WithEvents panMain As SplitContainer
#Region " Privates "

	Private cAutMin As Framework.Users.clAutorizzazioneUtente

	Private Const CLIPFORMAT As String = "CEM481.docFTVRSchedaARRows"

	Private frmToolWindowARCampo As IWinManagerToolWindow

	Private dicCommandDelegate As Dictionary(Of String, EventHandler(Of EventArgs))
	Private cDsHelper As clDataSetHelper

	Private cCount As Datasets.clContatore

	''' <summary>
	''' Vista dove da cui vengono prelevate info per popolare la toolbar dello script
	''' </summary>
	''' <remarks></remarks>
	Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"
	''' <summary>
	''' Campi della vista dello script
	''' </summary>
	''' <remarks></remarks>
	Private Const DOCFTVR_VIEW_FIELDS As String = "GUID, FK_docFTVR_FascicoloTecnico.Titolo Titolo, " & _
	"FK_docFTVR_FascicoloTecnico.Stato Stato, " & _
	"FK_docFTVR_FascicoloTecnico.Tipo Tipo, " & _
	"FK_docFTVR_FascicoloTecnico.Revisione Revisione, " & _
	"GUID_Norma, Firma, Mansione, " & _
	"FK_docFTVR_FascicoloTecnico.CI CI, FK_docFTVR_FascicoloTecnico.DS DS, " & _
	"FK_docFTVR_FascicoloTecnico.Localizzazione Localizzazione"

	''' <summary>
	'''   Lista di nodi su cui filtrare l'albero dei Pericoli
	''' </summary>
	''' <remarks></remarks>
	Private lisNodeFilter As List(Of String)

	''' <summary>
	'''   Lista dei nodi selezionati dell'albero dei rischi che rappresentano;
	'''   la macchina, il fascicolo, tutti i sottosistemi oppure un sottosistema
	'''   un gruppo o una fase di lavoro
	'''   </summary>
	Private lisNodeSelection As List(Of Guid)

	''' <summary>
	''' Its Enabled state follows CanShowPictures each time the edit state is queried; its Click
	''' goes to cmd_Click and is unhooked on close.
	''' </summary>
	Private tbrPictures As ToolStripButton

#End Region

	Private cMainSplitExtender As Framework.UI.SplitContainerExtender.clSplitContainerExtender

	Private cSchedaSplitExtender As Framework.UI.SplitContainerExtender.clSplitContainerExtender

	Private tvStruttura As ucBaseDocFTVRTreeView

	Private mnuARAdd As ToolStripButton
	Private buAROpzioni As ToolStripDropDownButton
	Private buFiltroStruttura As ToolStripDropDownButton
	Private tabAR As TabStrip
	Private uEditorPericoloDS As ucSchedaDescrizioneEditor
	Private panScheda As SplitContainer
	Private grdMan As grdRiepilogoVRDataListView

	Private tipAR As Framework.UI.HtmlRenderer.WinForms.HtmlToolTip
	Private grdAR As grdCampiRtfDataGridView
	Private panSchede As ToolStripStatusLabel
	Private panSchedeNonEsaminate As ToolStripStatusLabel
	Private panSchedeApplicabili As ToolStripStatusLabel
	Private panSchedeConformi As ToolStripStatusLabel
	Private panSchedeNonConformi As ToolStripStatusLabel
	Private panSchedeNonApplicabili As ToolStripStatusLabel
	Private panSchedeSelezionate As ToolStripStatusLabel
	Private panFSInfo As ToolStripStatusLabel

	Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow
	Private rowSelectedPericolo As cemfuDataSet.norPericoloRow
	Private rowSelectedCard As cemfuDataSet.docFTVRSchedaRow
	Private rowSelectedAR As cemfuDataSet.docFTVRSchedaARRow

	Private cFSProfile As clFileSharingProfile

	Private iSchedeSelezionate As Integer

	Private cRTFGenerator As clVRSchedaARPreviewRTF(Of cemfuDataSet.docFTVRSchedaARRow)
	Private cBlob As Framework.Core.clBLOBMan

	Private doBackGroundARDataObject As IDataObject(Of DataSet)
	Private cmdBackGroundARFillCommand As DataObjectCommand
	Private frmToolWindowDocumentDebugger As IWinManagerToolWindow

	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Overrides ReadOnly Property MenuLayout As String
		Get
			' Key of the menu layout this window uses; the attributes keep the property out of the
			' designer and property grid.
			Return "VR2.DOC.MAIN"
		End Get
	End Property

	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Overridable ReadOnly Property ContextMenuTree As ContextMenuStrip
		Get
			' Lazy creation: the first access builds the strip from the "VR2.DOC.EDIT.CONTEXT"
			' layout with cmd_Click on its items and hooks Opening once; later accesses return the
			' same instance, so the handler is never attached twice.
			If mnuContextMenuTree Is Nothing Then
				mnuContextMenuTree = clContextMenuManager.CreateStrip("VR2.DOC.EDIT.CONTEXT", New EventHandler(AddressOf cmd_Click), Me)
				AddHandler mnuContextMenuTree.Opening, AddressOf mnuContextMenuTree_Opening
			End If
			Return mnuContextMenuTree
		End Get
	End Property

	''' <summary>
	''' Adds a node of kind "PER" next to the selected tree node, using e.Value cast to the tree
	''' edit-command type as the position. It succeeds only when priNewPericolo returns a row; on
	''' success the dispatcher reloads the tree.
	''' </summary>
	Protected Overridable Function OnExecuteAddPericoloCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			boResult = priNewPericolo("PER", CType(e.Value, UI.Bars.enGenericTreeStructureEditCommandTypes), tvStruttura.SelectedNode) IsNot Nothing
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' Same flow as the "PER" handler, but passes "CAP" as the node kind to priNewPericolo.
	''' </summary>
	Protected Overridable Function OnExecuteAddCapitoloCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			boResult = priNewPericolo("CAP", CType(e.Value, UI.Bars.enGenericTreeStructureEditCommandTypes), tvStruttura.SelectedNode) IsNot Nothing
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' e.Value is converted with CInt and handed to the tree's Navigate; the dispatcher does not
	''' reload the tree for navigation.
	''' </summary>
	Protected Overridable Function OnExecuteNavigationCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			boResult = tvStruttura.Navigate(CInt(e.Value))
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' The three digits after "mnuApp" select the value passed to priNewSchedaOrEdit, e.g.
	''' "mnuApp255" passes 255. Any other name clears e.Managed and leaves the result False.
	''' </summary>
	Protected Overridable Function OnExecuteAppCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			Select Case e.Name
				Case "mnuApp000"
					boResult = priNewSchedaOrEdit(0) IsNot Nothing
				Case "mnuApp001"
					boResult = priNewSchedaOrEdit(1) IsNot Nothing
				Case "mnuApp255"
					boResult = priNewSchedaOrEdit(255) IsNot Nothing
				Case Else
					e.Managed = False
			End Select
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' Sets the selected card's "Conforme" field to 0, 1 or 255 by menu name. Only a successful
	''' edit re-views the card with priViewScheda, so the card view and stored data stay in step.
	''' </summary>
	Protected Overridable Function OnExecuteConCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			Select Case e.Name
				Case "mnuCon000"
					boResult = priEditScheda(SelectedCard, "Conforme", 0)
				Case "mnuCon001"
					boResult = priEditScheda(SelectedCard, "Conforme", 1)
				Case "mnuCon255"
					boResult = priEditScheda(SelectedCard, "Conforme", 255)
				Case Else
					e.Managed = False
			End Select
			If boResult Then
				priViewScheda(SelectedCard)
			End If
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' Handles the AR rows of the selected card. Add, delete and rename refresh the hazard view
	''' through priViewPericolo after success so the grid shows the changed rows; commands that
	''' refuse to run queue an EventMan message and return False so the dispatcher displays it.
	''' </summary>
	Protected Overridable Function OnExecuteARCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			Select Case e.Name
				Case "mnuARAdd"
					' The hazard view is rebuilt before SelectedRow is set, so the new row exists
					' in the refreshed grid when it is selected.
					Dim rowAR As cemfuDataSet.docFTVRSchedaARRow = priNewSchedaAR(SelectedCard)
					If rowAR IsNot Nothing Then
						priViewPericolo(SelectedPericolo)
						Me.SelectedRow = rowAR
						boResult = True
					Else
						boResult = False
					End If
				Case "mnuARToolImage"
					ShowProperties()
					boResult = True
				Case "mnuARDelSelected"
					boResult = False
					' The confirmation text gets the row's CI, or the "<senzanome>" string when CI
					' is null, plus the tree node text and the document CI. Answering No returns
					' True, so a declined delete shows no error.
					If CanDelete AndAlso Me.SelectedRow IsNot Nothing Then
						Framework.App.BaseApp.Current.EventMan.Generate(15270, New String() {If(Me.SelectedRow.IsCINull(), Framework.App.BaseApp.GetString("<senzanome>"), Me.SelectedRow.CI), tvStruttura.SelectedNode.Text, CI})
						If Framework.App.BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
							Using New clWaitCursor()
								boResult = priDelSchedaAR(Me.SelectedRow)
							End Using
							If boResult Then
								priViewPericolo(SelectedPericolo)
							End If
						Else
							boResult = True
						End If
					Else
						' Returning False makes the dispatcher display this queued message and
						' cancel the command.
						Framework.App.BaseApp.Current.EventMan.Generate(15221, New String() {})
					End If
				Case "mnuARDelAll"
					boResult = False
					' Deletes every AR row of the selected card in one call, under a wait cursor,
					' after confirmation message 15171.
					If CanDelete AndAlso SelectedCard IsNot Nothing Then
						Framework.App.BaseApp.Current.EventMan.Generate(15171, New String() {tvStruttura.SelectedNode.Text, CI})
						If Framework.App.BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
							Using New clWaitCursor()
								boResult = priDelSchedaAR(SelectedCard.GetdocFTVRSchedaARRows())
							End Using
							If boResult Then
								priViewPericolo(SelectedPericolo)
							End If
						Else
							boResult = True
						End If
					Else
						Framework.App.BaseApp.Current.EventMan.Generate(15121, New String() {})
					End If
				Case "mnuARRenSelected"
					' Renaming needs both a selected hazard and a selected AR row; otherwise
					' message 15221 is queued, the same one used when no row is selected for
					' deletion.
					If SelectedPericolo IsNot Nothing AndAlso Me.SelectedRow IsNot Nothing Then
						boResult = priRenSchedaAR(Me.SelectedRow)
						If boResult Then
							priViewPericolo(SelectedPericolo)
						End If
					Else
						Framework.App.BaseApp.Current.EventMan.Generate(15221, New String() {})
					End If
				Case "mnuARRenAll"
					' Renames all AR rows of the selected card; it has the same hazard-and-card
					' precondition and queues message 15121 when either is missing.
					If SelectedPericolo IsNot Nothing AndAlso SelectedCard IsNot Nothing Then
						Using New clWaitCursor()
							boResult = priRenSchedaAR(SelectedCard.GetdocFTVRSchedaARRows())
						End Using
						If boResult Then
							priViewPericolo(SelectedPericolo)
						End If
					Else
						Framework.App.BaseApp.Current.EventMan.Generate(15121, New String() {})
					End If
				Case "mnuARShowToolTip"
					' The sender must be a ToolStripMenuItem; its Checked state is copied to the
					' grid's help display. Any other sender throws in DirectCast and ends in the
					' catch block.
					grdAR.ShowHelpSystem = DirectCast(sender, ToolStripMenuItem).Checked
					boResult = True
				Case Else
					e.Managed = False
			End Select
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' Toggles e.Value in the tree filter list, while "mnuFilterAll" empties it. Example: with no
	''' filter, value "A" gives {"A"}; "A" again removes it, the count becomes 0 and the list
	''' becomes Nothing. Returns True unless an exception occurs.
	''' </summary>
	Protected Overridable Function OnExecuteFilterCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = True
		Try
			' The handler is removed first and added back only while the list exists, so it is
			' attached at most once and an empty filter detaches it entirely.
			RemoveHandler tvStruttura.NodesFilter, AddressOf tvStruttura_NodesFilter
			' Compares the command value, not its name, with "mnuFilterAll".
			If e.Value = "mnuFilterAll" Then
				If lisNodeFilter IsNot Nothing Then
					lisNodeFilter.Clear()
					lisNodeFilter = Nothing
				End If
			Else
				If lisNodeFilter Is Nothing Then
					lisNodeFilter = New List(Of String) From {CStr(e.Value)}
				ElseIf lisNodeFilter.Contains(CStr(e.Value)) Then
					lisNodeFilter.Remove(CStr(e.Value))
				Else
					lisNodeFilter.Add(CStr(e.Value))
				End If
				' An empty list is turned back into Nothing, so "no filter" has a single
				' representation that the check below relies on.
				If lisNodeFilter.Count = 0 Then
					lisNodeFilter = Nothing
				End If
			End If
			If lisNodeFilter IsNot Nothing Then
				AddHandler tvStruttura.NodesFilter, AddressOf tvStruttura_NodesFilter
			End If
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' "mnuToolOrder" and "mnuToolNumber" do nothing here and return True, so the dispatcher still
	''' reloads the tree for them.
	''' </summary>
	Protected Overridable Function OnExecuteToolsCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = True
		Try
			If e.Name <> "mnuToolOrder" AndAlso e.Name <> "mnuToolNumber" Then
				If e.Name.StartsWith("mnuToolApp") Then
					' A missing value becomes 0. The multi-set helpers report failure with a
					' negative count, so 0 rows changed still counts as success.
					Dim bApp As Byte = CByte(If(e.Value IsNot Nothing, CByte(e.Value), 0))
					If priMultiSetApp(bApp) >= 0 Then
						priViewPericolo(SelectedPericolo)
					Else
						boResult = False
					End If
				ElseIf e.Name.StartsWith("mnuToolCon") Then
					Dim bCon As Byte = CByte(If(e.Value IsNot Nothing, CByte(e.Value), 0))
					If priMultiSetCon(bCon) >= 0 Then
						priViewPericolo(SelectedPericolo)
					Else
						boResult = False
					End If
				ElseIf e.Name = "mnuToolDeletePerReq" Then
					' Only a positive count counts as success; then the view is refreshed and the
					' pending EventMan message is shown here. Zero returns False, so the
					' dispatcher displays the message instead.
					If priDeleteRelARCampoRequisito() > 0 Then
						priViewPericolo(SelectedPericolo)
						Framework.App.BaseApp.Current.EventMan.Display()
					Else
						boResult = False
					End If
				Else
					e.Managed = False
				End If
			End If
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' Empty signature or role strings and Date.MinValue are stored as Nothing, which clears the
	''' field instead of saving a blank. The "Default" commands change no data; they return the
	''' default in e.Value to the caller.
	''' </summary>
	Protected Overridable Function OnExecuteSchedaCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
		Dim boResult As Boolean = False
		Try
			Select Case e.Name
				Case "FirmaScheda"
					boResult = priEditScheda(SelectedCard, "Firma", If(String.IsNullOrEmpty(barScheda.FirmaScheda), Nothing, barScheda.FirmaScheda))
				Case "MansioneScheda"
					boResult = priEditScheda(SelectedCard, "Mansione", If(String.IsNullOrEmpty(barScheda.MansioneScheda), Nothing, barScheda.MansioneScheda))
				Case "FirmaSchedaDefault"
					boResult = True
					e.Value = priGetDefaultFirma()
				Case "MansioneSchedaDefault"
					boResult = True
					e.Value = priGetDefaultMansione()
				Case "DataScheda"
					boResult = priEditScheda(SelectedCard, "dtScheda", If(barScheda.DataScheda = Date.MinValue, Nothing, CObj(barScheda.DataScheda)))
				Case Else
					e.Managed = False
			End Select
		Catch ex As Exception
			boResult = False
			e.Cancel = True
			Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		Return boResult
	End Function

	''' <summary>
	''' Runs only for commands no earlier handler marked Managed. Prefixes are tested in order, so a
	''' name starting with "mnuAR" or "mnuTool" reaches its own handler even if it also contains
	''' "Scheda".
	''' </summary>
	Private Sub frmDocVRVR2_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
		If Not e.Managed Then
			Dim boResult As Boolean = True
			Dim boReload As Boolean = False
			e.Managed = True
			If e.Name.StartsWith("mnuAddPER") Then
				boResult = OnExecuteAddPericoloCommand(sender, e)
				boReload = boResult
			ElseIf e.Name.StartsWith("mnuAddCAP") Then
				boResult = OnExecuteAddCapitoloCommand(sender, e)
				boReload = boResult
			ElseIf e.Name.StartsWith("buNav") Then
				boResult = OnExecuteNavigationCommand(sender, e)
			ElseIf e.Name.StartsWith("mnuApp") Then
				boResult = OnExecuteAppCommand(sender, e)
				boReload = boResult
			ElseIf e.Name.StartsWith("mnuCon") Then
				boResult = OnExecuteConCommand(sender, e)
				boReload = boResult
			ElseIf e.Name.StartsWith("mnuAR") Then
				boResult = OnExecuteARCommand(sender, e)
			ElseIf e.Name.StartsWith("mnuFilter") Then
				boResult = OnExecuteFilterCommand(sender, e)
				boReload = boResult
			ElseIf e.Name.StartsWith("mnuTool") Then
				boResult = OnExecuteToolsCommand(sender, e)
				boReload = boResult
			ElseIf e.Name = "tbrPictures" Or e.Name = "mnuEditPictures" Then
				' Both the toolbar button and the edit menu item open the same properties view.
				ShowProperties()
				boResult = True
			ElseIf e.Name.Contains("Scheda") Then
				boResult = OnExecuteSchedaCommand(sender, e)
			ElseIf e.Name = "mnuEditRename" Then
				' Starts in-place editing of the tree's text column only while EnableControls
				' allows edits.
				If EnableControls Then
					tvStruttura.colText.BeginEdit()
				End If
			ElseIf e.Name = Framework.UI.Win32.Enums.WindowsMessages.WM_NCLBUTTONDBLCLK.ToString() Then
				' A double-click on the window's non-client area arrives as a command with the
				' message name; it sets both tool windows to Nothing.
				ToolWindowARCampo = Nothing
				ToolWindowDocumentDebugger = Nothing
			Else
				e.Managed = False
			End If
			' A failed handler shows the queued EventMan message, cancels the command and skips
			' the reload.
			If Not boResult Then
				Framework.App.BaseApp.Current.EventMan.Display()
				e.Cancel = True
				Return
			End If
			' boReload is set only for add, applicability, conformity, filter and tool commands;
			' AR, navigation and card-field commands refresh their own views.
			If boReload Then
				tvStruttura.ReloadTree()
			End If
			e.Cancel = False
		End If
	End Sub

	''' <summary>
	''' Evaluates CanShowPictures on every edit-state query so the toolbar button and the menu item
	''' are enabled or disabled together.
	''' </summary>
	Private Sub frmDocVRVR2_GettingISupportsEditState(ByVal sender As Object, ByVal e As Framework.EventArgs(Of enEditMenuState))
		tbrPictures.Enabled = CanShowPictures
		If mnuEditPictures IsNot Nothing Then
			mnuEditPictures.Enabled = CanShowPictures
		End If
	End Sub

	''' <summary>
	''' Detaches every handler set up for commands, including itself, so the closed form holds no
	''' subscriptions to its bars, buttons or tab strip.
	''' </summary>
	Private Sub frmDocVRVR2_FormClosed_Commands(ByVal sender As Object, ByVal e As FormClosedEventArgs)
		RemoveHandler Me.ExecuteUICommand, AddressOf frmDocVRVR2_ExecuteUICommand
		RemoveHandler Me.GettingISupportsEditState, AddressOf frmDocVRVR2_GettingISupportsEditState
		RemoveHandler tbrPictures.Click, AddressOf cmd_Click
		RemoveHandler barStruttura.ExecuteUICommand, AddressOf frmDocVRVR2_ExecuteUICommand
		RemoveHandler barTitolo.ExecuteUICommand, AddressOf frmDocVRVR2_ExecuteUICommand
		RemoveHandler mnuARAdd.Click, AddressOf cmd_Click
		RemoveHandler buAROpzioni.DropDownOpening, AddressOf command_DropDownOpening
		RemoveHandler tabAR.SelectedTabChanged, AddressOf tabAR_SelectedTabChanged
		RemoveHandler barScheda.ExecuteUICommand, AddressOf frmDocVRVR2_ExecuteUICommand
		If mnuContextMenuTree IsNot Nothing Then
			RemoveHandler mnuContextMenuTree.Opening, AddressOf mnuContextMenuTree_Opening
		End If
		RemoveHandler Me.FormClosed, AddressOf frmDocVRVR2_FormClosed_Commands
	End Sub

End Class
