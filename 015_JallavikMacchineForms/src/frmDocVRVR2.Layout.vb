' The controls the VR2 window adds to frmDoc, which its code calls (New runs InitializeMoreComponent before
' priInitializeCommands wires the bars, tabs and buttons made here): the three bars of the tree, the
' hazard and its card, the hazard tree, the card's description editor and AR grid with their tabs, the pictures button
' and the status counters. The handlers that the window's files write for these controls without a Handles clause are
' joined here.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Forms.UI.Controls
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Trees

Partial Public Class frmDocVRVR2

#Region " Bars "

    ' Above the hazard tree: add, tools and move commands of the structure.
    Private barStruttura As barGenericTreeStructureEditToolStrip

    ' Above the detail: code, title and applicability of the selected hazard.
    Private barTitolo As barGenericTreeNavigationToolStrip

    ' Above the card: conformity, date, signature and role of the selected card.
    Private barScheda As barGenericCardSignatureToolStrip

#End Region

    ''' <summary>
    ''' Builds the window's own controls. An exception is logged and leaves the controls made so far; layout
    ''' resumes in every case.
    ''' </summary>
    Private Sub InitializeMoreComponent()

        Me.SuspendLayout()

        Try
            ' | Pictures of the selected card field (toolbar)
            tbrPictures = New ToolStripButton()
            tbrPictures.Image = My.Resources.VRband4s24
            tbrPictures.MergeAction = MergeAction.Insert
            tbrPictures.MergeIndex = 16
            tbrPictures.TextImageRelation = TextImageRelation.ImageAboveText
            tbrPictures.Name = "tbrPictures"
            tbrPictures.Text = BaseApp.GetString("Immagini")
            barMain.Items.Insert(Math.Min(1, barMain.Items.Count), tbrPictures)

            ' | Counters of the cards (status bar), shown by the Schede... properties when not zero
            panSchede = priNewStatusLabel("panSchede", Nothing, BaseApp.GetString("Schede") & ":", 2, True)
            panSchede.BorderSides = ToolStripStatusLabelBorderSides.Left
            panSchedeNonEsaminate = priNewStatusLabel("panSchedeNonEsaminate", My.Resources.tbrReqApp000, String.Empty, 3, False)
            panSchedeApplicabili = priNewStatusLabel("panSchedeApplicabili", My.Resources.tbrReqCon000, String.Empty, 4, False)
            panSchedeConformi = priNewStatusLabel("panSchedeConformi", My.Resources.tbrReqCon001, String.Empty, 5, False)
            panSchedeNonConformi = priNewStatusLabel("panSchedeNonConformi", My.Resources.tbrReqCon255, String.Empty, 6, False)
            panSchedeNonApplicabili = priNewStatusLabel("panSchedeNonApplicabili", My.Resources.tbrReqApp255, String.Empty, 7, False)
            panSchedeSelezionate = priNewStatusLabel("panSchedeSelezionate", My.Resources.tbrPicturePreviews16, String.Empty, 8, False)
            panFSInfo = priNewStatusLabel("panFileSharing", My.Resources.FileSharings16, "File Sharing", 9, False)
            panFSInfo.BorderSides = ToolStripStatusLabelBorderSides.Left
            barStatus.SuspendLayout()
            barStatus.Items.AddRange(New ToolStripItem() {panSchede, panSchedeNonEsaminate, panSchedeApplicabili, panSchedeConformi,
                                                          panSchedeNonConformi, panSchedeNonApplicabili, panSchedeSelezionate, panFSInfo})
            barStatus.ResumeLayout()

            ' | Hazard tree and its bar
            tvStruttura = New ucBaseDocFTVRTreeView()
            tvStruttura.Name = "tvStruttura"
            tvStruttura.Dock = DockStyle.Fill
            AddHandler tvStruttura.SelectionChanged, AddressOf tvStruttura_SelectionChange
            AddHandler tvStruttura.CheckStateGetting, AddressOf tvStruttura_CheckStateGetting
            AddHandler tvStruttura.CheckStatePutting, AddressOf tvStruttura_CheckStatePutting
            AddHandler tvStruttura.NodeMouseClick, AddressOf tvStruttura_NodeMouseClick
            AddHandler tvStruttura.colText.ValueChanging, AddressOf colText_ValueChanging

            barStruttura = New barGenericTreeStructureEditToolStrip()
            barStruttura.Name = "barStruttura"
            barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Tool) = True
            barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Edit) = True
            barStruttura.AddMenuLayout = "VR2.DOC.TREE.ADD"

            ' | Hazard and card bars
            barTitolo = New barGenericTreeNavigationToolStrip()
            barTitolo.Name = "barTitolo"

            barScheda = New barGenericCardSignatureToolStrip()
            barScheda.Name = "barScheda"

            ' | Card: the hazard's description above, the risk analyses (AR) below
            uEditorPericoloDS = New ucSchedaDescrizioneEditor()
            uEditorPericoloDS.Name = "uEditorPericoloDS"
            uEditorPericoloDS.Dock = DockStyle.Fill
            AddHandler uEditorPericoloDS.UserChangedText, AddressOf uEditorPericoloDS_UserChangedText

            grdAR = New grdCampiRtfDataGridView()
            grdAR.Name = "grdAR"
            grdAR.Dock = DockStyle.Fill
            AddHandler grdAR.eSpecialEditing, AddressOf grdAR_eSpecialEditing
            AddHandler grdAR.eEditingControlShowing, AddressOf grdAR_eEditingControlShowing
            AddHandler grdAR.eCellEndEdit, AddressOf grdAR_eCellEndEdit
            AddHandler grdAR.eChangingCellStateReadWrite, AddressOf grdAR_eChangingCellStateReadWrite
            AddHandler grdAR.eChangingCellStateScope, AddressOf grdAR_eChangingCellStateScope
            ' The fields that hold links (signs, requirements, hazards, estimates, pictures) are drawn and sized by the card's field generator
            grdAR.CellPaintRenderer = AddressOf RTFGenerator.FieldGenerator.PaintRendererDelegate
            grdAR.SuggestedHeightProvider = AddressOf RTFGenerator.FieldGenerator.SuggestedHeightProviderDelegate

            ' The AR tabs are inserted before these two buttons (priViewARList)
            mnuARAdd = New ToolStripButton()
            mnuARAdd.Name = "mnuARAdd"
            mnuARAdd.Image = My.Resources.tbrAdds16
            mnuARAdd.Text = BaseApp.GetString("Aggiungi")

            buAROpzioni = New ToolStripDropDownButton()
            buAROpzioni.Name = "buAROpzioni"
            buAROpzioni.Image = My.Resources.tbrTools16
            buAROpzioni.Text = BaseApp.GetString("Opzioni")

            tabAR = New TabStrip()
            tabAR.Name = "tabAR"
            tabAR.Items.AddRange(New ToolStripItem() {mnuARAdd, buAROpzioni})

            ' | Picture chooser of the card fields (priChoosePictureFromFile)
            diaOpen = New OpenFileDialog()
            diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIC")

            ' | Panels: tree | hazard (its bar) over card (description | AR grid)
            panScheda = New SplitContainer()
            panScheda.Name = "panScheda"
            panScheda.Orientation = Orientation.Horizontal
            cSchedaSplitExtender = New clSplitContainerExtender(panScheda)
            cSchedaSplitExtender.MainPanel.Bars(DockStyle.Top).Add(barScheda)
            cSchedaSplitExtender.MainPanel.InnerControl = uEditorPericoloDS
            cSchedaSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(tabAR)
            cSchedaSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna analisi del rischio")

            cMainSplitExtender = New clSplitContainerExtender(panMain)
            cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(barStruttura)
            cMainSplitExtender.MainPanel.InnerControl = tvStruttura
            cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun pericolo selezionato")

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

    End Sub

    ''' <summary>
    ''' A status bar label as the counters of the document windows have it.
    ''' </summary>
    Private Function priNewStatusLabel(sName As String, imaIcon As Image, sText As String, iMergeIndex As Integer, boVisible As Boolean) As ToolStripStatusLabel
        Dim lab As New ToolStripStatusLabel()
        lab.Name = sName
        lab.BorderSides = ToolStripStatusLabelBorderSides.None
        lab.BorderStyle = Border3DStyle.Etched
        lab.Image = imaIcon
        lab.MergeAction = MergeAction.Insert
        lab.MergeIndex = iMergeIndex
        lab.Text = sText
        lab.Visible = boVisible
        Return lab
    End Function

End Class
