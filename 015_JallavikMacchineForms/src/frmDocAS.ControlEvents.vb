' Handles the events of the safety-requirements document form and its constructor. The constructor
' sets the order of the main panel and bars, loads the small images, maps grid command names to
' handlers and reads the picture-size and editor settings. Filter buttons and the group combo
' clear the tree and rebuild it through priGetDS. Tree events keep dicCheckedNodes and
' SelectedNode current, and the previous and next buttons move through the tree from SelectedNode.
' The VR grid commands for hazards, signs and pictures edit the cemfuDataSet behind
' ConsumerDataSource and return their outcome through e.Cancel. Selecting a tab sets SelectedRow
' and then refreshes the VR details.
Imports System.IO
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Tabs

Imports Jallavik.Framework.UI.Menu
Imports Microsoft.VisualBasic.CompilerServices
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Classes
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Framework.Core.Collections
Imports Jallavik.Framework.Core.Extensions
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Narbware

Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.Files

Partial Public Class frmDocAS
    Inherits frmDoc
    Implements ISupportsEdit
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of docFTASSchedaVRRow)


    ''' <summary>
    ''' Checked nodes that are not chapters, keyed by GUID. tvStruttura_AfterCheck adds and removes
    ''' them, so each node appears at most once.
    ''' </summary>
    Private dicCheckedNodes As New Dictionary(Of Guid, clNodoNorma)

    Private cBlob As New clBLOBMan

    Private snPercentToolBar As Single = 0

#Region "VR"
    Private rtfRequisito As New ExtendedRichTextBox
    ''' <summary>
    ''' Stays -1 until priInitPictureMaxSizeByte has read it, and also when that read fails.
    ''' Integer.MaxValue means neither the user nor the system sets a limit.
    ''' </summary>
    Private iPictureMaxSizeByte As Integer = -1
    ''' <summary>
    ''' Copied into every rtfEditor the VR grid shows, in grdVR_eEditingControlShowing.
    ''' </summary>
    Private boRepositionEditingControlOnValueChange As Boolean = True
    Private rtfEditorNote As New rtfEditor
    Private grdVR As New rtfDataGridView
#End Region

#Region "Menu"

#End Region


#Region "Toobar: Sezione: Titolo"

#End Region
#Region "StatusBar"
#End Region

    Private boEnableControls As Boolean = True

    Private sFiltroSchede As String = String.Empty

    Private sLocalizzazioneDocumento As String = String.Empty
    Private sTipologia As String = String.Empty
    Private sVRQLocale As String = String.Empty

    Private gGUIDP_Macchina As Guid = Guid.Empty
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty
    Private gGUIDSelected As Guid = Guid.Empty

    Private iSchedeNonEsaminate As Integer = 0
    Private iSchedeNonApplicabili As Integer = 0
    Private iSchedeApplicabili As Integer = 0
    Private iSchedeConformi As Integer = 0
    Private iSchedeNonConformi As Integer = 0



    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' WinForms docks controls from the highest child index down. barMenu and barMain therefore
        ' take their edges before panMain lays out in the space that is left.
        Me.Controls.SetChildIndex(Me.panMain, 0)
        Me.Controls.SetChildIndex(barMain, 1)
        Me.Controls.SetChildIndex(barMenu, 2)


        ' Add any initialization after the InitializeComponent() call.
        If BaseApp.DesignMode Then Exit Sub


        ' Each image's index in il16 follows the order of these calls, so inserting or moving one
        ' shifts every image after it.
        Narbware.ImagelistFixed.AddFromImage(My.Resources.Folder01s16, il16)
        'normale
        Narbware.ImagelistFixed.AddFromImage(My.Resources.tbrReqApp000, il16)
        'focus
        Narbware.ImagelistFixed.AddFromImage(My.Resources.tbrReqApp255, il16)

        'normale
        Narbware.ImagelistFixed.AddFromImage(My.Resources.tbrReqCon000, il16)
        'con cartelli obbligatori che non sono presenti
        Narbware.ImagelistFixed.AddFromImage(My.Resources.tbrReqCon001, il16)
        'con pericolo selezionato
        Narbware.ImagelistFixed.AddFromImage(My.Resources.tbrReqCon255, il16)

        ' Each key names a command the VR grid can raise and points to the handler that runs it. A
        ' key must match the command name exactly, or that command finds no handler.
        dicCommandDelegate = New Dictionary(Of String, EventHandler(Of EventArgs)) From {
            {"SpecialEditing", AddressOf command_SpecialEditing},
            {"SelectMasterCartello", AddressOf command_SelectMasterCartello},
            {"UnSelectShadowCartello", AddressOf command_UnSelectShadowCartello},
            {"SelectMasterPericolo", AddressOf command_SelectMasterPericolo},
            {"UnSelectShadowPericolo", AddressOf command_UnSelectShadowPericolo},
            {"PictureAdd", AddressOf command_PictureAdd},
            {"PictureDel", AddressOf command_PictureDel},
            {"PictureSave", AddressOf command_PictureSave},
            {"PicturePro", AddressOf command_PicturePro}
        }

        ' The font fix runs last, so it reaches every control that exists once the other setup
        ' steps are done.
        InitializeMoreComponent()
        Me.priInitPictureMaxSizeByte()
        Me.priInitRepositionEditingControlOnValueChange()

        BaseApp.FixDefaultFont(Me.Controls)
    End Sub

    ''' <summary>
    ''' The largest picture, in bytes, that may be attached to a VR row: the current user's setting,
    ''' else the system's, else no limit. A failure is logged and leaves the limit unread (-1).
    ''' </summary>
    Private Sub priInitPictureMaxSizeByte()
        Try
            ' Example: the user value "abc" is not numeric, so the system value is read. A system
            ' value of "500000" gives 500000, and if both are empty the limit is Integer.MaxValue.
            ' A numeric text too large for CInt throws, and the Catch leaves -1.
            Dim sVal As String = clUtente.CurrentUser.Configurazione("CEM41C.docFTASSchedaVR.Immagini.Max.Byte")
            If String.IsNullOrEmpty(sVal) OrElse Not IsNumeric(sVal) Then
                sVal = clUtente.SystemUser.Configurazione("CEM41C.docFTASSchedaVR.Immagini.Max.Byte")
            End If
            Me.iPictureMaxSizeByte = If(Not String.IsNullOrEmpty(sVal) AndAlso IsNumeric(sVal), CInt(sVal), Integer.MaxValue)
        Catch ex As Exception
            Me.iPictureMaxSizeByte = -1
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Whether the rich text editors of the VR grid move back to their cell when a value changes: on,
    ''' unless the current user or the system sets the key that turns it off (any value does).
    ''' </summary>
    Private Sub priInitRepositionEditingControlOnValueChange()
        Try
            ' Because of AndAlso, the system key is read only when the user key is empty. A
            ' non-empty user value turns repositioning off without looking at the system value.
            Me.boRepositionEditingControlOnValueChange = _
                String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM4221100.Editor.RepositionEditingControlOnValueChange.False")) AndAlso _
                String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM4221100.Editor.RepositionEditingControlOnValueChange.False"))
        Catch ex As Exception
            Me.boRepositionEditingControlOnValueChange = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub mnuVRDelAll_Click(sender As Object, e As EventArgs) Handles mnuVRDelAll.Click
        ' Builds message 13271 from the card number and the node text. Only a Yes answer goes on
        ' to delete.
        BaseApp.Current.EventMan.Generate(13271, New String() {CStr(SelectedNode.Scheda), SelectedNode.Text})
        If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
            If Not priDeleteVR(SelectedCard) Then
                ' On failure, Display is called again to show the message that is pending after
                ' priDeleteVR.
                BaseApp.Current.EventMan.Display()
            End If
            ' The list is refreshed whether or not the delete succeeded.
            priRefreshVRList(SelectedCard)
        End If
    End Sub

    Private Sub mnuVRRen_Click(sender As Object, e As EventArgs) Handles mnuVRRen.Click
        priRenameVR()
    End Sub

    Private Sub mnuVRRenAll_Click(sender As Object, e As EventArgs) Handles mnuVRRenAll.Click
        priRenameAllVR()
    End Sub

    Private Sub barTitolo_Resize(sender As Object, e As EventArgs) Handles barTitolo.Resize
        ' uRequisito gets the bar width minus 48 and minus the width of every other item, but
        ' never less than 130. Example: a 600 bar with 300 of other items gives 252, and other
        ' items of 500 give 130. The height is always 47.
        Dim iMinWidth As Integer = 130
        Dim iHeight As Integer = 47
        Dim iWidth As Integer = barTitolo.Width - 48
        For Each itm As ToolStripItem In barTitolo.Items
            If itm IsNot uRequisito Then
                iWidth -= itm.Width
            End If
        Next
        If iWidth < iMinWidth Then
            iWidth = iMinWidth
        End If
        uRequisito.Size = New Size(iWidth, iHeight)
    End Sub

    Private Sub buFilter_Click(sender As Object, e As EventArgs) Handles buFilterA000.Click, buFilterC000.Click, buFilterC001.Click, buFilterC255.Click, buFilterA255.Click
        ' All five filter buttons share this handler. The tree is emptied before priGetDS so the
        ' rebuild starts from no nodes, and any error is only logged.
        Try
            tvStruttura.Nodes.Clear()
            priGetDS()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub comGruppo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comGruppo.SelectedIndexChanged
        ' When the form's Tag is "!", a change of selection does not reload the tree. Code can
        ' then set comGruppo without rebuilding the structure.
        If Me.Tag <> "!" Then
            Try
                tvStruttura.Nodes.Clear()
                priGetDS()
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub

    Private Sub mnuLayoutChange_Click(sender As Object, e As EventArgs)
        Dim iLayout As Integer = 0
        ' The menu item's Tag carries the layout number, and an item without a Tag means layout 0.
        ' The layout is applied and the settings saved only when the number actually changes.
        If CType(sender, ToolStripMenuItem).Tag IsNot Nothing Then
            iLayout = CInt(CType(sender, ToolStripMenuItem).Tag)
        End If
        If My.Settings.ASLayout <> iLayout Then
            My.Settings.ASLayout = iLayout
            priApplicaLayout()
            My.Settings.Save()
        End If
    End Sub

    Private Sub mnuShowToolTip_Click(sender As Object, e As EventArgs) Handles mnuShowToolTip.Click
        grdVR.ShowHelpSystem = mnuShowToolTip.Checked
    End Sub

    Private Sub buVROpzioni_Click(sender As Object, e As EventArgs) Handles buVROpzioni.Click
        ' The drop-down opens below and to the left, lined up with the button's right edge.
        buVROpzioni.DropDownDirection = ToolStripDropDownDirection.BelowLeft
        buVROpzioni.ShowDropDown()
    End Sub

    Private Sub mnuFileExportField_Click(sender As Object, e As EventArgs)
        Dim frm As New frmToolExportAS(BaseApp.Current.LocaleDataSet)
        If frm.ShowDialog() = DialogResult.OK Then
            Dim sField As String = frm.SelectedFieldText
            Dim sFileName As String = frm.FileName
            Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            ' Builds the text of the chosen field for every requirement row. When the text is
            ' empty, nothing is written and no file is opened.
            Dim sText As String = RTFGenerator.GetASFields(sField, ds.Requisito, True)
            If Not String.IsNullOrEmpty(sText) Then
                Try
                    ' Opening with append True adds the text to the end of an existing file
                    ' instead of replacing it. Errors from writing or from opening the file are
                    ' logged, not shown.
                    Using sw As New StreamWriter(sFileName, True)
                        sw.Write(sText)
                        sw.Flush()
                    End Using
                    If frm.FlagOpenFile Then
                        BaseApp.OpenURL(sFileName)
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End If
    End Sub

    Private Sub tbrPictures_Click(sender As Object, e As EventArgs)
        ShowProperties(3)
    End Sub

    Private Sub buPrevious_Click(sender As Object, e As EventArgs) Handles buPrevious.Click
        ' EndEdit commits the cell being edited before the selected node changes. When there is no
        ' previous node, the selection wraps to the last one.
        grdVR.EndEdit()
        If Not GoToPrevNode(SelectedNode) Then
            GoToLastNode()
        End If
    End Sub

    Private Sub buNext_Click(sender As Object, e As EventArgs) Handles buNext.Click
        ' When there is no next node, the selection wraps to the first one.
        grdVR.EndEdit()
        If Not GoToNextNode(SelectedNode) Then
            GoToFirstNode()
        End If
    End Sub

    Private Sub buData_DropDownOpening(sender As Object, e As EventArgs) Handles buData.DropDownOpening
        If SelectedCard IsNot Nothing Then
            calDataScheda.SelectionEnd = SelectedCard.dtScheda
        End If
    End Sub

    Private Sub buTecnico_DropDownOpening(sender As Object, e As EventArgs) Handles buTecnico.DropDownOpening
        If SelectedCard IsNot Nothing Then
            ' buTecnico.Tag is "!" only while the signature and role are loaded from the card.
            ' Null fields become empty strings.
            buTecnico.Tag = "!"
            uFirmaMansioneTool.Firma = If(SelectedCard.IsFirmaNull(), String.Empty, SelectedCard.Firma)
            uFirmaMansioneTool.Mansione = If(SelectedCard.IsMansioneNull(), String.Empty, SelectedCard.Mansione)
            buTecnico.Tag = String.Empty
        Else
            uFirmaMansioneTool.Firma = String.Empty
            uFirmaMansioneTool.Mansione = String.Empty
        End If
    End Sub

    Private Sub tvStruttura_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles tvStruttura.AfterCheck
        ' Chapter nodes never enter dicCheckedNodes. A check adds a node and an uncheck removes
        ' it, and the ContainsKey tests stop repeated events from adding twice or removing what is
        ' absent.
        If e.Node IsNot Nothing AndAlso TypeOf e.Node Is clNodoNorma Then
            Dim nNodo As clNodoNorma = CType(e.Node, clNodoNorma)
            If Not nNodo.IsCapitolo Then
                Dim gNodo As Guid = nNodo.GUID
                If nNodo.Checked Then
                    If Not dicCheckedNodes.ContainsKey(gNodo) Then
                        dicCheckedNodes.Add(gNodo, nNodo)
                    End If
                ElseIf dicCheckedNodes.ContainsKey(gNodo) Then
                    dicCheckedNodes.Remove(gNodo)
                End If
            End If
        End If
    End Sub

    Private Sub tvStruttura_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvStruttura.AfterSelect
        ' The previous and next buttons read SelectedNode as their starting point.
        SelectedNode = CType(e.Node, clNodoNorma)
    End Sub

    Private Sub tvStruttura_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles tvStruttura.BeforeCheck
        If e.Node IsNot Nothing AndAlso TypeOf e.Node Is clNodoNorma Then
            Dim nNodo As clNodoNorma = CType(e.Node, clNodoNorma)
            ' The event fires before the chapter's state flips, so each child gets the state the
            ' chapter is about to take. Example: checking an unchecked chapter checks every child.
            ' Each child change raises AfterCheck, which updates dicCheckedNodes.
            If nNodo.IsCapitolo Then
                For Each nFiglio As clNodoNorma In nNodo.Nodes
                    nFiglio.Checked = Not nNodo.Checked
                Next
            End If
        End If
    End Sub

    Private Sub command_SelectMasterPericolo(sender As Object, e As CancelEventArgs(Of norPericoloRow))
        ' The sender is the VR row. True selects the master hazard and False unselects the shadow
        ' one. A False result cancels the command, and only a success refreshes the hazards
        ' details.
        e.Cancel = Not proSelectAndUnSelectPericolo(CType(sender, docFTASSchedaVRRow), e.Value, True)
        If Not e.Cancel Then
            priRefreshVRDetails(enASFieldTypes.Pericoli)
        End If
    End Sub

    Private Sub command_UnSelectShadowPericolo(sender As Object, e As CancelEventArgs(Of norPericoloRow))
        e.Cancel = Not proSelectAndUnSelectPericolo(CType(sender, docFTASSchedaVRRow), e.Value, False)
        If Not e.Cancel Then
            priRefreshVRDetails(enASFieldTypes.Pericoli)
        End If
    End Sub

    Private Sub command_SelectMasterCartello(sender As Object, e As CancelEventArgs(Of norCartelloRow))
        ' Works the same way as the hazard commands, but for signs, and refreshes the signage
        ' details on success.
        e.Cancel = Not proSelectAndUnSelectCartello(CType(sender, docFTASSchedaVRRow), e.Value, True)
        If Not e.Cancel Then
            priRefreshVRDetails(enASFieldTypes.Segnaletica)
        End If
    End Sub

    Private Sub command_UnSelectShadowCartello(sender As Object, e As CancelEventArgs(Of norCartelloRow))
        e.Cancel = Not proSelectAndUnSelectCartello(CType(sender, docFTASSchedaVRRow), e.Value, False)
        If Not e.Cancel Then
            priRefreshVRDetails(enASFieldTypes.Segnaletica)
        End If
    End Sub

    Private Sub command_PictureAdd(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' The command is always reported as not cancelled, whatever proResizePicture does.
        proResizePicture(Nothing, String.Empty, True)
        e.Cancel = False
    End Sub

    Private Sub command_PictureDel(sender As Object, e As CancelEventArgs(Of Guid))
        ' An empty GUID cancels the command. Every attachment link to the BLOB is deleted. The
        ' BLOB row itself is deleted only when its state is Added, and a BLOB row in any other
        ' state is kept.
        If e.Value <> Guid.Empty Then
            Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            Dim rowBLOB As fraBLOBRow
            For Each rowAllegato As relRTFAllegatoRow In CType(ds.relRTFAllegato.Select(" GUID_fraBLOB = '" & e.Value.ToString() & "' "), relRTFAllegatoRow())
                If rowAllegato.GUID_fraBLOB = e.Value Then
                    rowAllegato.Delete()
                End If
            Next
            rowBLOB = ds.fraBLOB.FindByGUID(e.Value)
            If rowBLOB IsNot Nothing AndAlso rowBLOB.RowState = DataRowState.Added Then
                rowBLOB.Delete()
            End If
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub command_PicturePro(sender As Object, e As CancelEventArgs(Of Guid))
        If e.Value <> Guid.Empty Then
            ' An empty or cancelled caption cancels the command and leaves the dataset unchanged.
            Dim sDidascalia As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Didascalia immagine"), BaseApp.GetString("Inserisci la didascalia per questa immagine:"), BaseApp.GetString("Didascalia immagine"), String.Empty, 255)
            If Not String.IsNullOrEmpty(sDidascalia) Then
                Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
                ' When the sender is a DataRow, its GUID limits the filter to that RTF field's
                ' links. Example: a picture used in two fields gets the caption only in the
                ' sending field, while a non-row sender updates every link to the picture.
                Dim gField As Guid = CType(If(TypeOf sender Is DataRow, CType(sender, DataRow)("GUID"), Guid.Empty), Guid)
                Dim sFilter As String = If(gField = Guid.Empty, String.Format(" GUID_fraBLOB = '{0}' ", e.Value), String.Format(" GUID_fraBLOB = '{0}' AND GUIDP_RTFField = '{1}'", e.Value, gField))
                Dim rowsAllegato As relRTFAllegatoRow() = CType(ds.relRTFAllegato.Select(sFilter), relRTFAllegatoRow())
                If sDidascalia.Length > 255 Then
                    sDidascalia = sDidascalia.Substring(0, 254)
                End If
                ' With no matching link, the caption is written on the BLOB row instead, if that
                ' row exists.
                If rowsAllegato IsNot Nothing AndAlso rowsAllegato.Length > 0 Then
                    For Each rowAllegato As relRTFAllegatoRow In rowsAllegato
                        rowAllegato.DS = sDidascalia
                    Next
                Else
                    Dim rowBLOB As fraBLOBRow = ds.fraBLOB.FindByGUID(e.Value)
                    If rowBLOB IsNot Nothing Then
                        rowBLOB.DS = sDidascalia
                    End If
                End If
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub command_PictureSave(sender As Object, e As EventArgs(Of Guid))
        ' When the save fails, the message it left pending is shown.
        If Not ResourceSave(e.Value) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub command_SpecialEditing(sender As Object, e As EventArgs(Of enASFieldTypes))
        priRefreshVRDetails(e.Value)
    End Sub

    Private Sub FS_CredentialsRequired(sender As Object, e As CredentialsRequiredEventArgs)
        Dim frm As New frmGenericCredentials
        ' The user name is taken back from the dialog only when it may be edited. The password
        ' always starts empty. Cancel tells the caller whether credentials were supplied, and the
        ' dialog is disposed either way.
        frm.UserName = e.UserName
        frm.UserNameReadOnly = e.UserNameReadOnly
        frm.Password = String.Empty
        If frm.ShowDialog(Me) = DialogResult.OK Then
            If Not e.UserNameReadOnly Then
                e.UserName = frm.UserName
            End If
            e.Password = frm.Password
            e.Cancel = False
        Else
            e.Cancel = True
        End If
        frm.Dispose()
    End Sub

    Private Sub grdVR_eSpecialEditingVR(sender As Object, e As DataGridViewCellEventArgs)
        Dim iTab As Integer = 0
        ' Chooses the properties tab from the grid row. Example: rows 7 and 15 open tab 2 and row
        ' 21 opens tab 4. Any row not listed opens tab 0, the same tab as row 3.
        Select Case e.RowIndex
            Case 1
                iTab = 5
            Case 3
                iTab = 0
            Case 13
                iTab = 1
            Case 7, 15
                iTab = 2
            Case 21
                iTab = 4
        End Select
        ShowProperties(iTab)
    End Sub

    Private Sub grdVR_eEditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
        ' The providers and the reposition setting are set every time the editor is shown, because
        ' the grid can reuse the same editing control for different cells.
        If TypeOf e.Control Is rtfEditor Then
            Dim rtf As rtfEditor = CType(e.Control, rtfEditor)
            rtf.RepositionEditingControlOnValueChange = boRepositionEditingControlOnValueChange
            Dim dResizePicture As New rtfEditor.ResizePictureDelegate(AddressOf proResizePicture)
            rtf.InsertPictureProvider = dResizePicture
            Dim dInsertModel As New rtfEditor.InsertTextModelDelegate(AddressOf proInsertModel)
            rtf.InsertTextModelProvider = dInsertModel
        End If
    End Sub

    Private Sub rtfRequisito_TextChanged(sender As Object, e As EventArgs)
        Dim rtf As RichTextBox = CType(sender, RichTextBox)
        Dim fnt As Font = rtf.Font
        Dim iLength As Integer = rtf.Text.Length
        Dim iLines As Integer = rtf.GetLineFromCharIndex(iLength) + 1
        Dim iBorder As Integer = rtf.Bounds.Height - rtf.ClientSize.Height
    End Sub

    Private Sub tabVR_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles tabVR.SelectedTabChanged
        ' A tab whose Tag is not a VR row leaves SelectedRow unchanged. The details are refreshed
        ' in every case.
        If e.SelectedTab.Tag IsNot Nothing AndAlso TypeOf e.SelectedTab.Tag Is docFTASSchedaVRRow Then
            Me.SelectedRow = CType(e.SelectedTab.Tag, docFTASSchedaVRRow)
        End If
        priRefreshVRDetails()
    End Sub

    Private Sub panMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles panMain.SplitterMoved
        ' Repaints the group combo after the splitter moves, and only while the combo is visible.
        If comGruppo.Visible Then
            comGruppo.Invalidate()
        End If
    End Sub
End Class
