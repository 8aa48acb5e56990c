Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocProcedura
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocProcedura

#Region " Codice generato da Progettazione Windows Form "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Puď essere modificata in Progettazione Windows Form.
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panDoc = New System.Windows.Forms.TableLayoutPanel()
        Me.labDocCI = New System.Windows.Forms.Label()
        Me.txtDocCI = New System.Windows.Forms.TextBox()
        Me.labDocRevisione = New System.Windows.Forms.Label()
        Me.txtDocRevisione = New System.Windows.Forms.TextBox()
        Me.labDocDtDoc = New System.Windows.Forms.Label()
        Me.comDocDtDoc = New System.Windows.Forms.DateTimePicker()
        Me.labTitolo = New System.Windows.Forms.Label()
        Me.comTitolo = New System.Windows.Forms.ComboBox()
        Me.panRiferimentiNormativi = New System.Windows.Forms.TableLayoutPanel()
        Me.labResponsabile = New System.Windows.Forms.Label()
        Me.grdResponsabile = New Jallavik.ADR.Forms.Helpers.ucGrdTipoMansioneDocProcedura()
        Me.labRiferimentiNormativi = New System.Windows.Forms.Label()
        Me.txtRiferimentiNormativi = New System.Windows.Forms.TextBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.labDocDS = New System.Windows.Forms.Label()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.P5 = New System.Windows.Forms.TabPage()
        Me.panPictures = New System.Windows.Forms.SplitContainer()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti()
        Me.labConsulente = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.panDoc.SuspendLayout()
        Me.panRiferimentiNormativi.SuspendLayout()
        CType(Me.grdResponsabile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.P5.SuspendLayout()
        CType(Me.panPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPictures.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.ColumnCount = 2
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Controls.Add(Me.panDoc, 0, 0)
        Me.panMain.Controls.Add(Me.panRiferimentiNormativi, 1, 0)
        Me.panMain.Controls.Add(Me.labDS, 0, 1)
        Me.panMain.Controls.Add(Me.labDocDS, 0, 3)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(4, 5)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.Name = "panMain"
        Me.panMain.RowCount = 5
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.panMain.Size = New System.Drawing.Size(1178, 755)
        Me.panMain.TabIndex = 3
        '
        'panDoc
        '
        Me.panDoc.AutoSize = True
        Me.panDoc.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panDoc.ColumnCount = 3
        Me.panDoc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.panDoc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panDoc.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.panDoc.Controls.Add(Me.labDocCI, 0, 0)
        Me.panDoc.Controls.Add(Me.txtDocCI, 0, 1)
        Me.panDoc.Controls.Add(Me.labDocRevisione, 1, 0)
        Me.panDoc.Controls.Add(Me.txtDocRevisione, 1, 1)
        Me.panDoc.Controls.Add(Me.labDocDtDoc, 2, 0)
        Me.panDoc.Controls.Add(Me.comDocDtDoc, 2, 1)
        Me.panDoc.Controls.Add(Me.labTitolo, 0, 2)
        Me.panDoc.Controls.Add(Me.comTitolo, 0, 3)
        Me.panDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDoc.Location = New System.Drawing.Point(0, 0)
        Me.panDoc.Margin = New System.Windows.Forms.Padding(0)
        Me.panDoc.Name = "panDoc"
        Me.panDoc.RowCount = 4
        Me.panDoc.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panDoc.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panDoc.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panDoc.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panDoc.Size = New System.Drawing.Size(589, 116)
        Me.panDoc.TabIndex = 0
        '
        'labDocCI
        '
        Me.labDocCI.AutoSize = True
        Me.labDocCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDocCI.Location = New System.Drawing.Point(4, 0)
        Me.labDocCI.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDocCI.Name = "labDocCI"
        Me.labDocCI.Size = New System.Drawing.Size(352, 21)
        Me.labDocCI.TabIndex = 0
        Me.labDocCI.Text = "Codice:"
        Me.labDocCI.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtDocCI
        '
        Me.txtDocCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDocCI.Location = New System.Drawing.Point(4, 26)
        Me.txtDocCI.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDocCI.MaxLength = 15
        Me.txtDocCI.Name = "txtDocCI"
        Me.txtDocCI.Size = New System.Drawing.Size(352, 27)
        Me.txtDocCI.TabIndex = 1
        Me.txtDocCI.Tag = "Doc.CI"
        '
        'labDocRevisione
        '
        Me.labDocRevisione.AutoSize = True
        Me.labDocRevisione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDocRevisione.Location = New System.Drawing.Point(364, 0)
        Me.labDocRevisione.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDocRevisione.Name = "labDocRevisione"
        Me.labDocRevisione.Size = New System.Drawing.Size(100, 21)
        Me.labDocRevisione.TabIndex = 2
        Me.labDocRevisione.Text = "Rev.:"
        Me.labDocRevisione.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtDocRevisione
        '
        Me.txtDocRevisione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDocRevisione.Location = New System.Drawing.Point(364, 26)
        Me.txtDocRevisione.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDocRevisione.MaxLength = 2
        Me.txtDocRevisione.Name = "txtDocRevisione"
        Me.txtDocRevisione.Size = New System.Drawing.Size(100, 27)
        Me.txtDocRevisione.TabIndex = 3
        Me.txtDocRevisione.Tag = "Doc.Revisione"
        '
        'labDocDtDoc
        '
        Me.labDocDtDoc.AutoSize = True
        Me.labDocDtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDocDtDoc.Location = New System.Drawing.Point(472, 0)
        Me.labDocDtDoc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDocDtDoc.Name = "labDocDtDoc"
        Me.labDocDtDoc.Size = New System.Drawing.Size(113, 21)
        Me.labDocDtDoc.TabIndex = 4
        Me.labDocDtDoc.Text = "Data:"
        Me.labDocDtDoc.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'comDocDtDoc
        '
        Me.comDocDtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDocDtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDocDtDoc.Location = New System.Drawing.Point(472, 26)
        Me.comDocDtDoc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.comDocDtDoc.Name = "comDocDtDoc"
        Me.comDocDtDoc.Size = New System.Drawing.Size(113, 27)
        Me.comDocDtDoc.TabIndex = 5
        Me.comDocDtDoc.Tag = "Doc.dtDoc"
        '
        'labTitolo
        '
        Me.labTitolo.AutoSize = True
        Me.panDoc.SetColumnSpan(Me.labTitolo, 3)
        Me.labTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTitolo.Location = New System.Drawing.Point(4, 58)
        Me.labTitolo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Size = New System.Drawing.Size(581, 21)
        Me.labTitolo.TabIndex = 6
        Me.labTitolo.Text = "Titolo:"
        Me.labTitolo.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'comTitolo
        '
        Me.panDoc.SetColumnSpan(Me.comTitolo, 3)
        Me.comTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTitolo.FormattingEnabled = True
        Me.comTitolo.Location = New System.Drawing.Point(3, 82)
        Me.comTitolo.Name = "comTitolo"
        Me.comTitolo.Size = New System.Drawing.Size(583, 29)
        Me.comTitolo.TabIndex = 7
        Me.comTitolo.Tag = "Titolo"
        '
        'panRiferimentiNormativi
        '
        Me.panRiferimentiNormativi.AutoSize = True
        Me.panRiferimentiNormativi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panRiferimentiNormativi.ColumnCount = 2
        Me.panRiferimentiNormativi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRiferimentiNormativi.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRiferimentiNormativi.Controls.Add(Me.labResponsabile, 0, 0)
        Me.panRiferimentiNormativi.Controls.Add(Me.grdResponsabile, 0, 1)
        Me.panRiferimentiNormativi.Controls.Add(Me.labRiferimentiNormativi, 1, 0)
        Me.panRiferimentiNormativi.Controls.Add(Me.txtRiferimentiNormativi, 1, 1)
        Me.panRiferimentiNormativi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRiferimentiNormativi.Location = New System.Drawing.Point(589, 0)
        Me.panRiferimentiNormativi.Margin = New System.Windows.Forms.Padding(0)
        Me.panRiferimentiNormativi.Name = "panRiferimentiNormativi"
        Me.panRiferimentiNormativi.RowCount = 2
        Me.panRiferimentiNormativi.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiferimentiNormativi.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiferimentiNormativi.Size = New System.Drawing.Size(589, 116)
        Me.panRiferimentiNormativi.TabIndex = 1
        '
        'labResponsabile
        '
        Me.labResponsabile.AutoSize = True
        Me.labResponsabile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labResponsabile.Location = New System.Drawing.Point(4, 0)
        Me.labResponsabile.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labResponsabile.Name = "labResponsabile"
        Me.labResponsabile.Size = New System.Drawing.Size(286, 21)
        Me.labResponsabile.TabIndex = 0
        Me.labResponsabile.Text = "Responsabile:"
        Me.labResponsabile.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'grdResponsabile
        '
        Me.grdResponsabile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grdResponsabile.DataSource = Nothing
        Me.grdResponsabile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdResponsabile.FullRowSelect = True
        Me.grdResponsabile.GridLines = True
        Me.grdResponsabile.HideSelection = False
        Me.grdResponsabile.Location = New System.Drawing.Point(4, 26)
        Me.grdResponsabile.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdResponsabile.MultiSelect = False
        Me.grdResponsabile.Name = "grdResponsabile"
        Me.grdResponsabile.OwnerDraw = True
        Me.grdResponsabile.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdResponsabile.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdResponsabile.ShowCommandMenuOnRightClick = True
        Me.grdResponsabile.Size = New System.Drawing.Size(286, 85)
        Me.grdResponsabile.TabIndex = 1
        Me.grdResponsabile.TintSortColumn = True
        Me.grdResponsabile.UseCompatibleStateImageBehavior = False
        Me.grdResponsabile.UseCustomSelectionColors = True
        Me.grdResponsabile.UseFiltering = True
        Me.grdResponsabile.View = System.Windows.Forms.View.Details
        '
        'labRiferimentiNormativi
        '
        Me.labRiferimentiNormativi.AutoSize = True
        Me.labRiferimentiNormativi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labRiferimentiNormativi.Location = New System.Drawing.Point(298, 0)
        Me.labRiferimentiNormativi.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labRiferimentiNormativi.Name = "labRiferimentiNormativi"
        Me.labRiferimentiNormativi.Size = New System.Drawing.Size(287, 21)
        Me.labRiferimentiNormativi.TabIndex = 2
        Me.labRiferimentiNormativi.Text = "Riferimenti normativi:"
        Me.labRiferimentiNormativi.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtRiferimentiNormativi
        '
        Me.txtRiferimentiNormativi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRiferimentiNormativi.Location = New System.Drawing.Point(298, 26)
        Me.txtRiferimentiNormativi.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtRiferimentiNormativi.MaxLength = 255
        Me.txtRiferimentiNormativi.Multiline = True
        Me.txtRiferimentiNormativi.Name = "txtRiferimentiNormativi"
        Me.txtRiferimentiNormativi.Size = New System.Drawing.Size(287, 85)
        Me.txtRiferimentiNormativi.TabIndex = 3
        Me.txtRiferimentiNormativi.Tag = "RiferimentiNormativi"
        '
        'labDS
        '
        Me.labDS.AutoSize = True
        Me.panMain.SetColumnSpan(Me.labDS, 2)
        Me.labDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDS.Location = New System.Drawing.Point(4, 116)
        Me.labDS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDS.Name = "labDS"
        Me.labDS.Size = New System.Drawing.Size(1170, 21)
        Me.labDS.TabIndex = 2
        Me.labDS.Text = "Descrizione procedura:"
        Me.labDS.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'labDocDS
        '
        Me.labDocDS.AutoSize = True
        Me.panMain.SetColumnSpan(Me.labDocDS, 2)
        Me.labDocDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDocDS.Location = New System.Drawing.Point(4, 495)
        Me.labDocDS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDocDS.Name = "labDocDS"
        Me.labDocDS.Size = New System.Drawing.Size(1170, 21)
        Me.labDocDS.TabIndex = 4
        Me.labDocDS.Text = "Note consulente:"
        Me.labDocDS.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P5)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(0, 49)
        Me.T1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(1194, 799)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panMain)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Size = New System.Drawing.Size(1186, 765)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Generale"
        Me.P1.UseVisualStyleBackColor = True
        '
        'P5
        '
        Me.P5.Controls.Add(Me.panPictures)
        Me.P5.Location = New System.Drawing.Point(4, 30)
        Me.P5.Name = "P5"
        Me.P5.Padding = New System.Windows.Forms.Padding(3)
        Me.P5.Size = New System.Drawing.Size(1186, 765)
        Me.P5.TabIndex = 4
        Me.P5.Text = "Immagini allegate"
        Me.P5.UseVisualStyleBackColor = True
        '
        'panPictures
        '
        Me.panPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPictures.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panPictures.Location = New System.Drawing.Point(3, 3)
        Me.panPictures.Name = "panPictures"
        Me.panPictures.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.panPictures.Size = New System.Drawing.Size(1180, 759)
        Me.panPictures.SplitterDistance = 301
        Me.panPictures.TabIndex = 1
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 30)
        Me.P2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Size = New System.Drawing.Size(1186, 765)
        Me.P2.TabIndex = 1
        Me.P2.Text = "Azienda"
        Me.P2.UseVisualStyleBackColor = True
        '
        'grdAziende
        '
        Me.grdAziende.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAziende.DataSource = Nothing
        Me.grdAziende.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAziende.FullRowSelect = True
        Me.grdAziende.GridLines = True
        Me.grdAziende.HideSelection = False
        Me.grdAziende.Location = New System.Drawing.Point(4, 26)
        Me.grdAziende.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdAziende.MultiSelect = False
        Me.grdAziende.Name = "grdAziende"
        Me.grdAziende.OwnerDraw = True
        Me.grdAziende.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAziende.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdAziende.ShowCommandMenuOnRightClick = True
        Me.grdAziende.Size = New System.Drawing.Size(1178, 734)
        Me.grdAziende.TabIndex = 6
        Me.grdAziende.Tag = "Doc.GUIDP_Azienda"
        Me.grdAziende.TintSortColumn = True
        Me.grdAziende.UseCompatibleStateImageBehavior = False
        Me.grdAziende.UseCustomSelectionColors = True
        Me.grdAziende.UseFiltering = True
        Me.grdAziende.View = System.Windows.Forms.View.Details
        '
        'labAzienda
        '
        Me.labAzienda.AutoSize = True
        Me.labAzienda.Dock = System.Windows.Forms.DockStyle.Top
        Me.labAzienda.Location = New System.Drawing.Point(4, 5)
        Me.labAzienda.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labAzienda.Name = "labAzienda"
        Me.labAzienda.Size = New System.Drawing.Size(280, 21)
        Me.labAzienda.TabIndex = 7
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdConsulenti)
        Me.P3.Controls.Add(Me.labConsulente)
        Me.P3.Location = New System.Drawing.Point(4, 30)
        Me.P3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Size = New System.Drawing.Size(1186, 765)
        Me.P3.TabIndex = 2
        Me.P3.Text = "Consulente"
        Me.P3.UseVisualStyleBackColor = True
        '
        'grdConsulenti
        '
        Me.grdConsulenti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdConsulenti.DataSource = Nothing
        Me.grdConsulenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdConsulenti.FullRowSelect = True
        Me.grdConsulenti.GridLines = True
        Me.grdConsulenti.HideSelection = False
        Me.grdConsulenti.Location = New System.Drawing.Point(4, 26)
        Me.grdConsulenti.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdConsulenti.MultiSelect = False
        Me.grdConsulenti.Name = "grdConsulenti"
        Me.grdConsulenti.OwnerDraw = True
        Me.grdConsulenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdConsulenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdConsulenti.ShowCommandMenuOnRightClick = True
        Me.grdConsulenti.Size = New System.Drawing.Size(1178, 734)
        Me.grdConsulenti.TabIndex = 9
        Me.grdConsulenti.Tag = "Doc.GUIDP_Consulente"
        Me.grdConsulenti.TintSortColumn = True
        Me.grdConsulenti.UseCompatibleStateImageBehavior = False
        Me.grdConsulenti.UseCustomSelectionColors = True
        Me.grdConsulenti.UseFiltering = True
        Me.grdConsulenti.View = System.Windows.Forms.View.Details
        '
        'labConsulente
        '
        Me.labConsulente.AutoSize = True
        Me.labConsulente.Dock = System.Windows.Forms.DockStyle.Top
        Me.labConsulente.Location = New System.Drawing.Point(4, 5)
        Me.labConsulente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labConsulente.Name = "labConsulente"
        Me.labConsulente.Size = New System.Drawing.Size(308, 21)
        Me.labConsulente.TabIndex = 8
        Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
        '
        'P4
        '
        Me.P4.Location = New System.Drawing.Point(4, 30)
        Me.P4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P4.Name = "P4"
        Me.P4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P4.Size = New System.Drawing.Size(1186, 765)
        Me.P4.TabIndex = 3
        Me.P4.Text = "Anteprima rapida"
        Me.P4.UseVisualStyleBackColor = True
        '
        'frmDocProcedura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1194, 870)
        Me.Controls.Add(Me.T1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmDocProcedura"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocProcedura"
        Me.Controls.SetChildIndex(Me.T1, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panDoc.ResumeLayout(False)
        Me.panDoc.PerformLayout()
        Me.panRiferimentiNormativi.ResumeLayout(False)
        Me.panRiferimentiNormativi.PerformLayout()
        CType(Me.grdResponsabile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P5.ResumeLayout(False)
        CType(Me.panPictures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPictures.ResumeLayout(False)
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panDoc As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDocCI As System.Windows.Forms.Label
    Friend WithEvents labDocDtDoc As System.Windows.Forms.Label
    Friend WithEvents labDocRevisione As System.Windows.Forms.Label
    Friend WithEvents txtDocCI As System.Windows.Forms.TextBox
    Friend WithEvents comDocDtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDocRevisione As System.Windows.Forms.TextBox
    Friend WithEvents labTitolo As System.Windows.Forms.Label
    Friend WithEvents panRiferimentiNormativi As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labRiferimentiNormativi As System.Windows.Forms.Label
    Friend WithEvents txtRiferimentiNormativi As System.Windows.Forms.TextBox
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents labDocDS As System.Windows.Forms.Label
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage

    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Friend WithEvents labResponsabile As System.Windows.Forms.Label
    Friend WithEvents grdResponsabile As Jallavik.ADR.Forms.Helpers.ucGrdTipoMansioneDocProcedura
    Friend WithEvents comTitolo As System.Windows.Forms.ComboBox
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents P5 As System.Windows.Forms.TabPage
    Friend WithEvents panPictures As System.Windows.Forms.SplitContainer
#End Region

End Class
End Namespace
