' Adds extra menu, toolbar and status-bar items to the document form and implements the edit
' commands for the rows of docFTASSchedaVR that hang under the selected card. Copy packs the
' selected row into a new cemfuDataSet together with its sign, hazard, requirement and attachment
' links and the parent rows and blobs they point to. It puts that dataset on the clipboard under
' CLIPFORMAT, with an RTF/plain-text rendering beside it. Paste reads the dataset back, gives each
' row a new GUID, re-points every link to it and imports the rows into ConsumerDataSource under
' SelectedCard. Cut runs Copy first and deletes only if the field bCopiaRiuscita says the copy
' succeeded; the Can* properties gate all of this on tree focus, SelectedNode, SelectedCard and
' EnableControls.
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.ObjectListView
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.Core.Log

Partial Public Class frmDocAS
    Inherits frmDoc
    Implements ISupportsEdit
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of Jallavik.Macchine.Datasets.cemfuDataSet.docFTASSchedaVRRow)

#Region " Inizializzazione componenti "

    ''' <summary>
    ''' Builds the extra items in code and inserts them into the designer-created barMenu, barMain
    ''' and barStatus, wiring each item to its click handler. Any exception is logged and not
    ''' rethrown, so setup stops at the failing step and the items created before it stay in place.
    ''' </summary>
    Private Sub InitializeMoreComponent()
        Me.SuspendLayout()
        Try
            Dim rm As New System.ComponentModel.ComponentResourceManager(GetType(frmDocAS))
            ' The File menu is looked up by its key; if it is missing, the later DropDown access
            ' throws and the exception is logged, skipping the rest of the setup.
            Dim vMenuFile As ToolStripMenuItem = CType(barMenu.Items("mnuFile"), ToolStripMenuItem)
            mnuFileExportField = New ToolStripMenuItem()
            mnuView = New ToolStripMenuItem()
            sepView01 = New ToolStripSeparator()
            mnuLayoutVertical = New ToolStripMenuItem()
            mnuLayoutHorizontal = New ToolStripMenuItem()
            mnuLayoutThree = New ToolStripMenuItem()
            sepView02 = New ToolStripSeparator()
            mnuViewPrevious = New ToolStripMenuItem()
            mnuViewNext = New ToolStripMenuItem()
            tbrPictures = New ToolStripButton()
            tbrLayout = New ToolStripDropDownButton
            mnuLayoutVerticalDrop = New ToolStripMenuItem()
            mnuLayoutHorizontalDrop = New ToolStripMenuItem()
            mnuLayoutThreeDrop = New ToolStripMenuItem()
            ' 
            ' [New] MENU
            ' 
            mnuFileExportField.MergeAction = System.Windows.Forms.MergeAction.Insert
            ' MergeAction and MergeIndex only matter when this strip is merged into a parent's
            ' strip. The direct Insert below sets the position on this form's own menu.
            mnuFileExportField.MergeIndex = 6
            mnuFileExportField.Name = "mnuFileExportField"
            mnuFileExportField.Size = New System.Drawing.Size(277, 22)
            mnuFileExportField.Text = BaseApp.GetString("Esporta contenuti campo...")
            AddHandler mnuFileExportField.Click, AddressOf mnuFileExportField_Click
            ' Placed at index 1, so it becomes the second entry of the File drop-down.
            vMenuFile.DropDown.Items.Insert(1, mnuFileExportField)

            ' 
            ' [VIEW] MENU
            ' 
            '
            ' [VIEW] LAYOUTS
            '
            sepView01.Name = "sepView01"
            sepView01.Size = New System.Drawing.Size(231, 6)
            mnuLayoutVertical.Image = My.Resources.mnuLayoutH
            mnuLayoutVertical.Name = "mnuLayoutVertical"
            mnuLayoutVertical.Text = BaseApp.GetString("Layout verticale (predefinito)")
            ' The three layout items share mnuLayoutChange_Click and are told apart only by this
            ' Tag ("0", "1", "2"). The toolbar drop-down copies further down reuse the same tags,
            ' so both entry points select the same layout.
            mnuLayoutVertical.Tag = "0"
            AddHandler mnuLayoutVertical.Click, AddressOf mnuLayoutChange_Click
            mnuLayoutHorizontal.Image = My.Resources.mnuLayoutV
            mnuLayoutHorizontal.Name = "mnuLayoutHorizontal"
            mnuLayoutHorizontal.Text = BaseApp.GetString("Layout orizzontale")
            mnuLayoutHorizontal.Tag = "1"
            AddHandler mnuLayoutHorizontal.Click, AddressOf mnuLayoutChange_Click
            mnuLayoutThree.Image = My.Resources.mnuLayoutT
            mnuLayoutThree.Name = "mnuLayoutThree"
            mnuLayoutThree.Text = BaseApp.GetString("Layout a tre colonne")
            mnuLayoutThree.Tag = "2"
            AddHandler mnuLayoutThree.Click, AddressOf mnuLayoutChange_Click

            sepView02.Name = "sepView02"
            sepView02.Size = New System.Drawing.Size(231, 6)
            mnuViewPrevious.Image = My.Resources.buPreviouss16
            mnuViewPrevious.Name = "mnuViewPrevious"
            ' Alt+Left and Alt+Right route to the same handlers as the previous/next buttons, so
            ' keyboard and buttons stay in step.
            mnuViewPrevious.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
            mnuViewPrevious.Size = New System.Drawing.Size(234, 22)
            mnuViewPrevious.Text = BaseApp.GetString("Requisito &precedente")
            AddHandler mnuViewPrevious.Click, AddressOf buPrevious_Click
            mnuViewNext.Image = My.Resources.buNexts16
            mnuViewNext.Name = "mnuViewNext"
            mnuViewNext.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
            mnuViewNext.Size = New System.Drawing.Size(234, 22)
            mnuViewNext.Text = BaseApp.GetString("Requisito &successivo")
            AddHandler mnuViewNext.Click, AddressOf buNext_Click

            ' Item order in the View menu: separator, the three layouts, separator, then
            ' previous/next navigation.
            mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {sepView01, mnuLayoutVertical, mnuLayoutHorizontal, mnuLayoutThree, sepView02, mnuViewPrevious, mnuViewNext})
            ' MatchOnly makes this menu act as a merge target. When merged, its items join a
            ' parent item that matches it instead of creating a new top-level menu.
            mnuView.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
            mnuView.Name = "mnuView"
            mnuView.Size = New System.Drawing.Size(64, 20)
            mnuView.Text = BaseApp.GetString("&Visualizza")

            ' Layout is suspended around the Add so the menu bar is measured once.
            barMenu.SuspendLayout()
            barMenu.Items.Add(mnuView)
            barMenu.ResumeLayout()

            ' 
            ' [New] BAR
            ' 
            tbrPictures.Image = My.Resources.VRband4s24
            tbrPictures.MergeAction = System.Windows.Forms.MergeAction.Insert
            tbrPictures.MergeIndex = 16
            tbrPictures.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            tbrPictures.Name = "tbrPictures"
            tbrPictures.Text = BaseApp.GetString("Immagini")
            AddHandler tbrPictures.Click, AddressOf tbrPictures_Click
            ' The existing mnuVRPictures menu item is hooked to the same handler as the toolbar
            ' button, so both do the same thing.
            AddHandler mnuVRPictures.Click, AddressOf tbrPictures_Click
            ' Inserted at positions 1 and 2 of barMain, so the layout drop-down sits right after
            ' the pictures button.
            barMain.Items.Insert(1, tbrPictures)

            tbrLayout.Alignment = ToolStripItemAlignment.Left
            tbrLayout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnuLayoutVerticalDrop, mnuLayoutHorizontalDrop, mnuLayoutThreeDrop})
            tbrLayout.Image = My.Resources.tbrTools16
            tbrLayout.Image = My.Resources.mnuLayoutHs24
            tbrLayout.MergeAction = System.Windows.Forms.MergeAction.Insert
            tbrLayout.MergeIndex = 17
            tbrLayout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            tbrLayout.Name = "tbrLayout"
            tbrLayout.Text = "Layout"
            barMain.Items.Insert(2, tbrLayout)

            ' 
            ' 
            ' TOOLBAR - MENU Layout << Change View >>
            ' 
            mnuLayoutVerticalDrop.Image = My.Resources.mnuLayoutH
            mnuLayoutVerticalDrop.Name = "mnuLayoutVerticalDrop"
            mnuLayoutVerticalDrop.Text = BaseApp.GetString("Layout verticale (predefinito)")
            mnuLayoutVerticalDrop.Tag = "0"
            mnuLayoutVerticalDrop.Size = New System.Drawing.Size(164, 22)
            AddHandler mnuLayoutVerticalDrop.Click, AddressOf mnuLayoutChange_Click
            mnuLayoutHorizontalDrop.Image = My.Resources.mnuLayoutV
            mnuLayoutHorizontalDrop.Name = "mnuLayoutHorizontalDrop"
            mnuLayoutHorizontalDrop.Text = BaseApp.GetString("Layout orizzontale")
            mnuLayoutHorizontalDrop.Tag = "1"
            mnuLayoutHorizontalDrop.Size = New System.Drawing.Size(164, 22)
            AddHandler mnuLayoutHorizontalDrop.Click, AddressOf mnuLayoutChange_Click
            mnuLayoutThreeDrop.Image = My.Resources.mnuLayoutT
            mnuLayoutThreeDrop.Name = "mnuLayoutThreeDrop"
            mnuLayoutThreeDrop.Text = BaseApp.GetString("Layout a tre colonne")
            mnuLayoutThreeDrop.Tag = "2"
            mnuLayoutThreeDrop.Size = New System.Drawing.Size(164, 22)
            AddHandler mnuLayoutThreeDrop.Click, AddressOf mnuLayoutChange_Click

            ' The status bar gets a caption label, five count labels and a file-sharing label, in
            ' that order. The five count labels start hidden with empty text, and their MergeIndex
            ' values 2–8 keep this same order after a merge.
            barStatus.SuspendLayout()
            panSchede = New ToolStripStatusLabel
            panSchede.BorderSides = ToolStripStatusLabelBorderSides.Left
            panSchede.BorderStyle = Border3DStyle.Etched
            panSchede.Image = Nothing
            panSchede.MergeAction = System.Windows.Forms.MergeAction.Insert
            panSchede.MergeIndex = 2
            panSchede.Text = BaseApp.GetString("Schede") & ":"
            panSchede.Name = "panSchede"
            panSchede.Visible = True

            panSchedeNonEsaminate = New ToolStripStatusLabel
            panSchedeNonEsaminate.BorderSides = ToolStripStatusLabelBorderSides.None
            panSchedeNonEsaminate.BorderStyle = Border3DStyle.Etched
            panSchedeNonEsaminate.Image = My.Resources.tbrReqApp000
            panSchedeNonEsaminate.MergeAction = System.Windows.Forms.MergeAction.Insert
            panSchedeNonEsaminate.MergeIndex = 3
            panSchedeNonEsaminate.Text = String.Empty
            panSchedeNonEsaminate.Name = "panSchedeNonEsaminate"
            panSchedeNonEsaminate.Visible = False

            panSchedeApplicabili = New ToolStripStatusLabel
            panSchedeApplicabili.BorderSides = ToolStripStatusLabelBorderSides.None
            panSchedeApplicabili.BorderStyle = Border3DStyle.Etched
            panSchedeApplicabili.Image = My.Resources.tbrReqCon000
            panSchedeApplicabili.MergeAction = System.Windows.Forms.MergeAction.Insert
            panSchedeApplicabili.MergeIndex = 4
            panSchedeApplicabili.Text = String.Empty
            panSchedeApplicabili.Name = "panSchedeApplicabili"
            panSchedeApplicabili.Visible = False

            panSchedeConformi = New ToolStripStatusLabel
            panSchedeConformi.BorderSides = ToolStripStatusLabelBorderSides.None
            panSchedeConformi.BorderStyle = Border3DStyle.Etched
            panSchedeConformi.Image = My.Resources.tbrReqCon001
            panSchedeConformi.MergeAction = System.Windows.Forms.MergeAction.Insert
            panSchedeConformi.MergeIndex = 5
            panSchedeConformi.Text = String.Empty
            panSchedeConformi.Name = "panSchedeConformi"
            panSchedeConformi.Visible = False

            panSchedeNonConformi = New ToolStripStatusLabel
            panSchedeNonConformi.BorderSides = ToolStripStatusLabelBorderSides.None
            panSchedeNonConformi.BorderStyle = Border3DStyle.Etched
            panSchedeNonConformi.Image = My.Resources.tbrReqCon255
            panSchedeNonConformi.MergeAction = System.Windows.Forms.MergeAction.Insert
            panSchedeNonConformi.MergeIndex = 6
            panSchedeNonConformi.Text = String.Empty
            panSchedeNonConformi.Name = "panSchedeNonConformi"
            panSchedeNonConformi.Visible = False

            panSchedeNonApplicabili = New ToolStripStatusLabel
            panSchedeNonApplicabili.BorderSides = ToolStripStatusLabelBorderSides.None
            panSchedeNonApplicabili.BorderStyle = Border3DStyle.Etched
            panSchedeNonApplicabili.Image = My.Resources.tbrReqApp255
            panSchedeNonApplicabili.MergeAction = System.Windows.Forms.MergeAction.Insert
            panSchedeNonApplicabili.MergeIndex = 7
            panSchedeNonApplicabili.Text = String.Empty
            panSchedeNonApplicabili.Name = "panSchedeNonApplicabili"
            panSchedeNonApplicabili.Visible = False

            panFSInfo = New ToolStripStatusLabel
            panFSInfo.BorderSides = ToolStripStatusLabelBorderSides.Left
            panFSInfo.BorderStyle = Border3DStyle.Etched
            panFSInfo.Image = My.Resources.FileSharings16
            panFSInfo.MergeAction = System.Windows.Forms.MergeAction.Insert
            panFSInfo.MergeIndex = 8
            panFSInfo.Text = "File Sharing"
            panFSInfo.Name = "panFileSharing"
            panFSInfo.Visible = True

            barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {panSchede, panSchedeNonEsaminate, panSchedeApplicabili, panSchedeConformi, panSchedeNonConformi, panSchedeNonApplicabili, panFSInfo})
            barStatus.ResumeLayout(True)
            barStatus.PerformLayout()
            ' The open dialog is set up for choosing a picture, with its filter taken from the
            ' application's "PIC" dialog filter.
            diaOpen.Title = BaseApp.GetString("Scegli immagine da inserire nel report")
            diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")
        Catch ex As Exception
            ' Failures are only logged; the form still opens with whatever items were added before
            ' the error.
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Runs in Finally so the layout suspended at the top is resumed even after an
            ' exception, followed by a single explicit layout pass.
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

#End Region

#Region " Interfaccia ISupportsEdit - Undo/Redo "

    ''' <summary>
    ''' Undo and Redo are not supported here: both are reported hidden and disabled, and the two
    ''' methods do nothing.
    ''' </summary>
    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Undo() Implements ISupportsEdit.Undo
    End Sub

    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public Sub Redo() Implements ISupportsEdit.Redo
    End Sub

#End Region

#Region " Interfaccia ISupportsEdit - Cut/Copy/Paste "

    ''' <summary>
    ''' Cut needs both delete and copy conditions, because Cut copies first and then deletes.
    ''' </summary>
    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            Return CanDelete AndAlso CanCopy
        End Get
    End Property

    ''' <summary>
    ''' Asks for confirmation, copies the row to the clipboard, and deletes it only if that copy
    ''' succeeded, then rebuilds the list for the card. Nothing happens unless CanDelete holds.
    ''' </summary>
    Public Sub Cut() Implements ISupportsEdit.Cut
        If CanDelete Then
            ' The typed CI column is tested for null before reading, because reading a null typed
            ' column throws; a localized placeholder name is used instead.
            Dim sSchedaCI As String = If( _
                SelectedRow.IsCINull, _
                BaseApp.GetString("<senzanome>"), _
                SelectedRow.CI)
            ' Event 13273 receives the row's CI, the node's Scheda and the node text as message
            ' arguments. The Yes/No answer from Display is consulted only when Generate returns
            ' True.
            If BaseApp.Current.EventMan.Generate(13273, New String() {sSchedaCI, SelectedNode.Scheda, SelectedNode.Text}) Then
                If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                    Copy()
                    ' Copy resets and then sets bCopiaRiuscita, so a failed clipboard write leaves
                    ' it False and the row is kept.
                    If Not bCopiaRiuscita Then Return
                    priDeleteVR(SelectedRow)
                    priRefreshVRList(SelectedCard)
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            ' And and AndAlso share precedence and group left to right. The first three tests are
            ' evaluated in full but only compare references, and the first AndAlso then stops
            ' SelectedCard from being dereferenced when it is Nothing. The card's Applicabile
            ' value must be non-null and exactly 1.
            Return tvStruttura.Focused _
                And Not SelectedNode Is Nothing _
                And Not SelectedCard Is Nothing _
                AndAlso Not SelectedCard.IsApplicabileNull() AndAlso SelectedCard.Applicabile = 1 _
                AndAlso Not SelectedRow Is Nothing
        End Get
    End Property

    ' Set by Copy only once the clipboard holds the data, so Cut deletes nothing otherwise.
    Private bCopiaRiuscita As Boolean = False

    ''' <summary>
    ''' Puts three formats on the clipboard: RTF text, Unicode text and, under CLIPFORMAT, a
    ''' self-contained dataset holding one row with all the rows it links to.
    ''' </summary>
    Public Sub Copy() Implements ISupportsEdit.Copy
        ' Reset first so any early exit or exception leaves the flag False for Cut.
        bCopiaRiuscita = False
        Try
            If CanCopy Then
                Dim oDTO As New DataObject
                ' The same generated string goes in as RTF (no auto-conversion) and as Unicode
                ' text (auto-convertible), so other programs can paste readable content while this
                ' form pastes the dataset.
                Dim sValue As String = RTFGenerator.GetCardVR(SelectedReq, SelectedCard)
                Dim oSourceDS As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
                oDTO.SetData(DataFormats.Rtf, False, sValue)
                oDTO.SetData(DataFormats.UnicodeText, True, sValue)
                Using oDS As New cemfuDataSet
                    Dim oRow As cemfuDataSet.docFTASSchedaVRRow = SelectedRow
                    ' A deleted row's values can no longer be read, so it is skipped. In that case
                    ' an empty dataset is still put on the clipboard and the flag is still set.
                    If Not oRow Is Nothing AndAlso oRow.RowState <> DataRowState.Deleted Then
                        ' ImportRow copies the row's values and row state into the new dataset;
                        ' the source row is not touched.
                        oDS.docFTASSchedaVR.ImportRow(oRow)

                        Dim oRelCartelli As cemfuDataSet.relVRCartelloRow() = oRow.GetrelVRCartelloRows()
                        Dim oRelCartello As cemfuDataSet.relVRCartelloRow
                        Dim oCartello As cemfuDataSet.norCartelloRow
                        Dim oBlob As cemfuDataSet.fraBLOBRow
                        ' For each sign link, the sign and its blob (when present) are imported
                        ' before the link row. Parents are therefore already in the copy when the
                        ' link that refers to them arrives.
                        For iVR As Int32 = 0 To oRelCartelli.Length - 1
                            oRelCartello = oRelCartelli(iVR)
                            oCartello = oRelCartello.norCartelloRow
                            If Not oCartello Is Nothing Then
                                oBlob = oCartello.fraBLOBRow
                                If Not oBlob Is Nothing Then
                                    oDS.fraBLOB.ImportRow(oBlob)
                                End If
                                oDS.norCartello.ImportRow(oCartello)
                            End If
                            oDS.relVRCartello.ImportRow(oRelCartello)
                        Next

                        ' Hazard links are handled like sign links, except that hazards carry no
                        ' blob.
                        Dim oRelPericoli As cemfuDataSet.relVRPericoloRow() = oRow.GetrelVRPericoloRows()
                        Dim oRelPericolo As cemfuDataSet.relVRPericoloRow
                        Dim oPericolo As cemfuDataSet.norPericoloRow
                        For iVR As Int32 = 0 To oRelPericoli.Length - 1
                            oRelPericolo = oRelPericoli(iVR)
                            oPericolo = oRelPericolo.norPericoloRow
                            If Not oPericolo Is Nothing Then
                                oDS.norPericolo.ImportRow(oPericolo)
                            End If
                            oDS.relVRPericolo.ImportRow(oRelPericolo)
                        Next

                        ' Only the requirement link rows are copied; the requirement rows they
                        ' point to are not.
                        Dim oRelReqs As cemfuDataSet.relVRRequisitoRow() = oRow.GetrelVRRequisitoRows()
                        For iReq As Int32 = 0 To oRelReqs.Length - 1
                            Dim oRelReq As cemfuDataSet.relVRRequisitoRow = oRelReqs(iReq)
                            oDS.relVRRequisito.ImportRow(oRelReq)
                        Next

                        ' Attachments are found by filtering relRTFAllegato in the form's data
                        ' source on GUIDP_RTFField equal to the row's GUID, not through a typed
                        ' relation. Each attachment's blob is imported before its link.
                        Dim oSource As cemfuDataSet.relRTFAllegatoRow() = _
                            oSourceDS.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", oRow.GUID.ToString()))
                        If Not oSource Is Nothing AndAlso oSource.Length > 0 Then
                            For Each oRelAlle As cemfuDataSet.relRTFAllegatoRow In oSource
                                Dim oAlleg As cemfuDataSet.fraBLOBRow = oRelAlle.fraBLOBRow
                                If Not oAlleg Is Nothing Then
                                    oDS.fraBLOB.ImportRow(oAlleg)
                                End If
                                oDS.relRTFAllegato.ImportRow(oRelAlle)
                            Next
                        End If

                    End If
                    ' The dataset is stored under the custom CLIPFORMAT, the format that CanPaste
                    ' looks for.
                    oDTO.SetData(CLIPFORMAT, False, oDS)
                    Clipboard.SetDataObject(oDTO)
                    ' Reached only after SetDataObject returned without throwing.
                    bCopiaRiuscita = True
                End Using
            End If
        Catch ex As Exception
            ' Errors are logged; bCopiaRiuscita stays False, which stops Cut from deleting.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' False whenever controls are disabled. Otherwise it requires tree focus, a selected node,
    ''' CLIPFORMAT data on the clipboard and an applicable card (Applicabile = 1).
    ''' </summary>
    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            Dim bReturn As Boolean = False
            If Not EnableControls Then
                bReturn = False
            Else
                Try
                    ' Clipboard access can throw if another process holds the clipboard; the
                    ' exception is logged and the property returns False.
                    bReturn = tvStruttura.Focused _
                        And Not SelectedNode Is Nothing _
                        And Clipboard.ContainsData(CLIPFORMAT) _
                        And Not SelectedCard Is Nothing _
                        AndAlso Not SelectedCard.IsApplicabileNull() AndAlso SelectedCard.Applicabile = 1
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
            Return bReturn
        End Get
    End Property

    ''' <summary>
    ''' For each row in the clipboard dataset: assign a new GUID, re-point its sign, hazard,
    ''' requirement and attachment links to that GUID, import any missing parent rows, and import
    ''' the row under SelectedCard. The list is refreshed once at the end.
    ''' </summary>
    Public Sub Paste() Implements ISupportsEdit.Paste
        Try
            If CanPaste Then
                ' If the clipboard object is not a cemfuDataSet, the cast throws and the exception
                ' is logged with nothing pasted.
                Dim oSourceDS As cemfuDataSet = _
                    DirectCast(Clipboard.GetData(CLIPFORMAT), cemfuDataSet)
                ' The counter starts from the card's current row count and grows by one per pasted
                ' row. For example, with 4 existing rows the first pasted row gets number 5.
                Dim iNewCount As Integer = SelectedCard.GetdocFTASSchedaVRRows.Length
                Dim oDestDS As cemfuDataSet = _
                    DirectCast(ConsumerDataSource, cemfuDataSet)

                ' itero gli elementi da inserire
                For Each oElem As cemfuDataSet.docFTASSchedaVRRow In oSourceDS.docFTASSchedaVR.Rows
                    iNewCount += 1 ' incremento il contatore
                    ' One new GUID per pasted row. It becomes the row's own GUID and the GUIDP_VR
                    ' (or GUIDP_RTFField) of every link copied with it.
                    Dim gNewGUID As Guid = Guid.NewGuid()

                    ' cerco i cartelli relativi e i loro blob associati 
                    ' se il cartello non è già presente nello schedario
                    ' lo aggiungo imponendone la provenienza SH#
                    ' quindi associo a questa VR e questa scheda il cartello
                    ' con la relazione la cui PK vale GUIDP_VR e GUIDP_SchedaAS

                    Dim oRelCarts As cemfuDataSet.relVRCartelloRow() = oElem.GetrelVRCartelloRows
                    For Each oRelCart As cemfuDataSet.relVRCartelloRow In oRelCarts
                        Dim oCart As cemfuDataSet.norCartelloRow = oRelCart.norCartelloRow
                        ' gFountainGUID starts as the sign GUID stored on the link. If the
                        ' destination already has that sign, the link keeps pointing to the
                        ' existing one; otherwise the sign is imported under a fresh GUID and the
                        ' link follows it.
                        Dim gFountainGUID As Guid = oRelCart.GUID_norCartello
                        If Not oCart Is Nothing Then
                            ' controllo se è già presente nel db corrente
                            Dim oCartOnDB As cemfuDataSet.norCartelloRow = oDestDS.norCartello.FindByGUID(gFountainGUID)
                            If oCartOnDB Is Nothing Then
                                ' il cartello non è presente quindi controllo se è presente il blob (solo in sicurezza)
                                Dim oBlobRow As cemfuDataSet.fraBLOBRow = oCart.fraBLOBRow
                                If Not oBlobRow Is Nothing Then
                                    If oDestDS.fraBLOB.FindByGUID(oBlobRow.GUID) Is Nothing Then
                                        ' il blob non è presente lo importo
                                        oBlobRow.AcceptChanges()
                                        oDestDS.fraBLOB.ImportRow(oBlobRow)
                                    End If
                                End If ' blob presente nella VR
                                ' rigenero il GUID del contenitore locale (per tagliare la relazione con il gFountainGUID)
                                gFountainGUID = Guid.NewGuid()
                                ' The sign gets a new GUID and Stato "SHA" before import; its own
                                ' blob reference column is left unchanged.
                                oCart.GUID = gFountainGUID
                                ' imposto la provenienza (SHA) e importo
                                oCart.Stato = "SHA"
                                ' SetAdded is only allowed on Unchanged rows, so AcceptChanges
                                ' comes first. Together they force the Added state whatever state
                                ' the clipboard copy carried, so the imported row counts as a new
                                ' insert.
                                oCart.AcceptChanges()
                                oCart.SetAdded()
                                oDestDS.norCartello.ImportRow(oCart)
                            End If ' cartello non presente nello schedario della VR fonte
                        End If ' cartello non è nullo ?
                        ' nel caso di paste nello stesso schedario, il gFountainGUID è corretto
                        ' nel caso di paste in schedario diverso lo schedario di destinazione (locale)
                        ' risolve correttamente il breaking relationship legato al gGountain
                        ' (relazioni per schedari interni/esterni tra schede diverse)
                        oRelCart.GUID_norCartello = gFountainGUID
                        ' The link is moved to the new row GUID, then forced to Added like the
                        ' parent rows.
                        oRelCart.GUIDP_VR = gNewGUID
                        oRelCart.AcceptChanges()
                        oRelCart.SetAdded()
                        oDestDS.relVRCartello.ImportRow(oRelCart)
                    Next

                    Dim oRelPericoli As cemfuDataSet.relVRPericoloRow() = oElem.GetrelVRPericoloRows
                    For Each oRelPeri As cemfuDataSet.relVRPericoloRow In oRelPericoli
                        Dim oPericolo As cemfuDataSet.norPericoloRow = oRelPeri.norPericoloRow
                        ' Same rule as for signs: an existing hazard in the destination is reused
                        ' by GUID, and a missing one is imported under a new GUID with Stato
                        ' "SHA".
                        Dim gFountainGUID As Guid = oRelPeri.GUID_norPericolo
                        If Not oPericolo Is Nothing Then
                            ' controllo se è già presente nel db corrente
                            Dim oPeriOnDB As cemfuDataSet.norPericoloRow = oDestDS.norPericolo.FindByGUID(gFountainGUID)
                            If oPeriOnDB Is Nothing Then
                                ' rigenero il GUID del contenitore locale (per tagliare la relazione con il gFountainGUID)
                                gFountainGUID = Guid.NewGuid()
                                oPericolo.GUID = gFountainGUID
                                ' imposto la provenienza (SHA) e importo
                                oPericolo.Stato = "SHA"
                                oPericolo.AcceptChanges()
                                oPericolo.SetAdded()
                                oDestDS.norPericolo.ImportRow(oPericolo)
                            End If ' pericolo non presente nello schedario della VR fonte
                        End If ' pericolo non è nullo ?
                        ' nel caso di paste nello stesso schedario, il gFountainGUID è corretto
                        ' nel caso di paste in schedario diverso lo schedario di destinazione (locale)
                        ' risolve correttamente il breaking relationship legato al gGountain
                        ' (relazioni per schedari interni/esterni tra schede diverse)
                        oRelPeri.GUID_norPericolo = gFountainGUID
                        oRelPeri.GUIDP_VR = gNewGUID
                        oRelPeri.AcceptChanges()
                        oRelPeri.SetAdded()
                        oDestDS.relVRPericolo.ImportRow(oRelPeri)
                    Next

                    ' Requirement links are only re-pointed to the new row and imported as Added;
                    ' no requirement rows are created here.
                    Dim oRelReqs As cemfuDataSet.relVRRequisitoRow() = oElem.GetrelVRRequisitoRows()
                    For Each oRelReq As cemfuDataSet.relVRRequisitoRow In oRelReqs
                        oRelReq.GUIDP_VR = gNewGUID
                        oRelReq.AcceptChanges()
                        oRelReq.SetAdded()
                        oDestDS.relVRRequisito.ImportRow(oRelReq)
                    Next
                    ' cerco se ci sono allegati da inserire (se non lìi trovo anche sul source
                    Dim oSource As cemfuDataSet.relRTFAllegatoRow() = _
                        oSourceDS.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", oElem.GUID.ToString()))
                    If Not oSource Is Nothing AndAlso oSource.Length > 0 Then
                        For Each oRelAlle As cemfuDataSet.relRTFAllegatoRow In oSource
                            Dim oAlleg As cemfuDataSet.fraBLOBRow = oRelAlle.fraBLOBRow
                            ' facendo una copia secca traslo n-n senza necessità di ricercaa
                            ' dei GUID nelòla destinazione
                            Dim gFoutainGUID As Guid = oRelAlle.GUID_fraBLOB
                            ' A blob whose GUID is absent from the destination is imported under a
                            ' new GUID. If a blob with that GUID already exists, the link keeps
                            ' the old GUID and points at it.
                            If Not oAlleg Is Nothing Then
                                ' controllo che non esista un BLOB con lo stesso gFoutainGUID
                                If oDestDS.fraBLOB.FindByGUID(gFoutainGUID) Is Nothing Then
                                    ' generate nuovo GUID e tagli relazione
                                    gFoutainGUID = Guid.NewGuid()
                                    oAlleg.GUID = gFoutainGUID
                                    oAlleg.AcceptChanges()
                                    oAlleg.SetAdded()
                                    oDestDS.fraBLOB.ImportRow(oAlleg)
                                End If
                            End If
                            oRelAlle.GUID_fraBLOB = gFoutainGUID
                            ' The attachment link is moved to the new blob GUID, or kept on the
                            ' existing one, and to the new row GUID.
                            oRelAlle.GUIDP_RTFField = gNewGUID
                            oRelAlle.AcceptChanges()
                            oRelAlle.SetAdded()
                            oDestDS.relRTFAllegato.ImportRow(oRelAlle)
                        Next
                    End If
                    ' progressivo
                    If Not oElem.IsCINull() AndAlso oElem.CI.StartsWith(sVRQLocale) Then
                        ' attribuisco nuovo UID
                        oElem.CI = String.Concat(sVRQLocale, iNewCount.ToString("000"))
                    End If
                    ' imposto il GUID
                    oElem.GUID = gNewGUID
                    ' imposto la relazione verso la scheda come parent
                    oElem.GUIDP_SchedaAS = SelectedCard.GUID
                    ' By this point the row has a new GUID and the selected card as parent. If its
                    ' CI started with sVRQLocale, the CI has also been rebuilt as that prefix plus
                    ' iNewCount in at least three digits (count 7 gives "007", count 1000 gives
                    ' "1000"). Other CIs are kept as they were.
                    oElem.AcceptChanges()
                    oElem.SetAdded()
                    oDestDS.docFTASSchedaVR.ImportRow(oElem)
                Next
                ' The list is rebuilt once, after every row is imported.
                priRefreshVRList(SelectedCard)
            End If
        Catch ex As Exception
            ' Errors are logged without undoing anything: rows imported before the failure stay in
            ' the destination dataset.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Interfaccia ISupportsEdit - SelectAll/DeleteAll "

    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            ' True as soon as the tree has any top-level node.
            Return tvStruttura.Nodes.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Checks only the top-level nodes. Each must be a clNodoNorma, or the typed For Each throws an
    ''' InvalidCastException.
    ''' </summary>
    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
        For Each oItem As clNodoNorma In tvStruttura.Nodes
            oItem.Checked = True
        Next
    End Sub

#End Region

#Region " Interfaccia ISupportsEdit - Delete/DeleteAll "

    ''' <summary>
    ''' Requires enabled controls, a selected node and a selected card. Unlike CanCopy, it does not
    ''' look at tree focus or SelectedRow.
    ''' </summary>
    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            Dim bReturn As Boolean
            If Not EnableControls Then
                bReturn = False
            Else
                bReturn = Not SelectedNode Is Nothing And Not SelectedCard Is Nothing
            End If
            Return bReturn
        End Get
    End Property

#End Region

End Class
