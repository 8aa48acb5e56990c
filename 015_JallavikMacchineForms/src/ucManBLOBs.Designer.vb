<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucManBLOBs
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucManBLOBs))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.panArchivio = New System.Windows.Forms.TableLayoutPanel()
        Me.labFiltro = New System.Windows.Forms.Label()
        Me.comFiltro = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.grdPreview = New System.Windows.Forms.DataGridView()
        Me.colRadio = New Jallavik.Framework.UI.Grid.DataGridViewRadioButtonColumn()
        Me.colAnteprima = New System.Windows.Forms.DataGridViewImageColumn()
        Me.barStruttura = New System.Windows.Forms.ToolStrip()
        Me.buTreeNew = New System.Windows.Forms.ToolStripButton()
        Me.buTreeTools = New System.Windows.Forms.ToolStripButton()
        Me.panOggetto = New System.Windows.Forms.SplitContainer()
        Me.panAnteprimaNote = New System.Windows.Forms.TableLayoutPanel()
        Me.comFormato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labFormato = New System.Windows.Forms.Label()
        Me.panNote = New System.Windows.Forms.Panel()
        Me.labNote = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.panAnteprima = New System.Windows.Forms.Panel()
        Me.labAnteprimaScegli = New System.Windows.Forms.LinkLabel()
        Me.labAnteprimaDefault = New System.Windows.Forms.LinkLabel()
        Me.picAnteprima = New System.Windows.Forms.PictureBox()
        Me.panSchedaDettagli = New System.Windows.Forms.TableLayoutPanel()
        Me.labNomeTecnico = New System.Windows.Forms.Label()
        Me.labTecnico = New System.Windows.Forms.Label()
        Me.panEditor2 = New System.Windows.Forms.Panel()
        Me.barTitolo = New System.Windows.Forms.ToolStrip()
        Me.labCodice = New System.Windows.Forms.ToolStripLabel()
        Me.txtCodice = New System.Windows.Forms.ToolStripTextBox()
        Me.labTitolo = New System.Windows.Forms.ToolStripLabel()
        Me.txtTitolo = New System.Windows.Forms.ToolStripTextBox()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panArchivio.SuspendLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barStruttura.SuspendLayout()
        CType(Me.panOggetto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOggetto.Panel1.SuspendLayout()
        Me.panOggetto.Panel2.SuspendLayout()
        Me.panOggetto.SuspendLayout()
        Me.panAnteprimaNote.SuspendLayout()
        Me.panNote.SuspendLayout()
        Me.panAnteprima.SuspendLayout()
        CType(Me.picAnteprima, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSchedaDettagli.SuspendLayout()
        Me.barTitolo.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panMain.Location = New System.Drawing.Point(0, 0)
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.panArchivio)
        Me.panMain.Panel1.Controls.Add(Me.barStruttura)
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.panOggetto)
        Me.panMain.Panel2.Controls.Add(Me.barTitolo)
        Me.panMain.Size = New System.Drawing.Size(640, 480)
        Me.panMain.SplitterDistance = 213
        Me.panMain.TabIndex = 0
        '
        'panArchivio
        '
        Me.panArchivio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panArchivio.ColumnCount = 2
        Me.panArchivio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panArchivio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panArchivio.Controls.Add(Me.labFiltro, 0, 0)
        Me.panArchivio.Controls.Add(Me.comFiltro, 1, 0)
        Me.panArchivio.Controls.Add(Me.grdPreview, 0, 1)
        Me.panArchivio.Location = New System.Drawing.Point(0, 25)
        Me.panArchivio.Margin = New System.Windows.Forms.Padding(0)
        Me.panArchivio.Name = "panArchivio"
        Me.panArchivio.RowCount = 2
        Me.panArchivio.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panArchivio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panArchivio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panArchivio.Size = New System.Drawing.Size(213, 455)
        Me.panArchivio.TabIndex = 6
        '
        'labFiltro
        '
        Me.labFiltro.AutoSize = True
        Me.labFiltro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labFiltro.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labFiltro.Location = New System.Drawing.Point(0, 3)
        Me.labFiltro.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.labFiltro.Name = "labFiltro"
        Me.labFiltro.Size = New System.Drawing.Size(35, 21)
        Me.labFiltro.TabIndex = 7
        Me.labFiltro.Text = "Filtro:"
        Me.labFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comFiltro
        '
        Me.comFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comFiltro.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comFiltro.FormattingEnabled = True
        Me.comFiltro.ImageList = Nothing
        Me.comFiltro.Indent = 0
        Me.comFiltro.ItemHeight = 15
        Me.comFiltro.Location = New System.Drawing.Point(35, 3)
        Me.comFiltro.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.comFiltro.Name = "comFiltro"
        Me.comFiltro.Size = New System.Drawing.Size(178, 21)
        Me.comFiltro.TabIndex = 6
        '
        'grdPreview
        '
        Me.grdPreview.AllowUserToAddRows = False
        Me.grdPreview.AllowUserToDeleteRows = False
        Me.grdPreview.AllowUserToResizeColumns = False
        Me.grdPreview.AllowUserToResizeRows = False
        Me.grdPreview.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdPreview.ColumnHeadersVisible = False
        Me.grdPreview.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRadio, Me.colAnteprima})
        Me.panArchivio.SetColumnSpan(Me.grdPreview, 2)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(5)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdPreview.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPreview.GridColor = System.Drawing.SystemColors.Control
        Me.grdPreview.Location = New System.Drawing.Point(0, 27)
        Me.grdPreview.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.grdPreview.MultiSelect = False
        Me.grdPreview.Name = "grdPreview"
        Me.grdPreview.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdPreview.RowHeadersVisible = False
        Me.grdPreview.RowTemplate.Height = 150
        Me.grdPreview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPreview.ShowCellErrors = False
        Me.grdPreview.ShowEditingIcon = False
        Me.grdPreview.ShowRowErrors = False
        Me.grdPreview.Size = New System.Drawing.Size(213, 428)
        Me.grdPreview.TabIndex = 8
        '
        'colRadio
        '
        Me.colRadio.DataSource = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(1)
        Me.colRadio.DefaultCellStyle = DataGridViewCellStyle2
        Me.colRadio.Frozen = True
        Me.colRadio.HeaderText = "Selezione"
        Me.colRadio.Items.AddRange(New Object() {"Fai click per selezionare l'elemento"})
        Me.colRadio.Name = "colRadio"
        Me.colRadio.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRadio.Width = 24
        '
        'colAnteprima
        '
        Me.colAnteprima.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAnteprima.HeaderText = "Anteprima"
        Me.colAnteprima.MinimumWidth = 150
        Me.colAnteprima.Name = "colAnteprima"
        Me.colAnteprima.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'barStruttura
        '
        Me.barStruttura.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buTreeNew, Me.buTreeTools})
        Me.barStruttura.Location = New System.Drawing.Point(0, 0)
        Me.barStruttura.Name = "barStruttura"
        Me.barStruttura.Size = New System.Drawing.Size(213, 25)
        Me.barStruttura.TabIndex = 1
        Me.barStruttura.Text = "ToolStrip1"
        '
        'buTreeNew
        '
        Me.buTreeNew.Image = My.Resources.Resources.tbrAdd
        Me.buTreeNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buTreeNew.Name = "buTreeNew"
        Me.buTreeNew.Size = New System.Drawing.Size(58, 22)
        Me.buTreeNew.Text = "Nuovo"
        '
        'buTreeTools
        '
        Me.buTreeTools.Image = CType(resources.GetObject("buTreeTools.Image"), System.Drawing.Image)
        Me.buTreeTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buTreeTools.Name = "buTreeTools"
        Me.buTreeTools.Size = New System.Drawing.Size(59, 22)
        Me.buTreeTools.Text = "Elimina"
        '
        'panOggetto
        '
        Me.panOggetto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOggetto.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panOggetto.Location = New System.Drawing.Point(0, 25)
        Me.panOggetto.Name = "panOggetto"
        Me.panOggetto.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panOggetto.Panel1
        '
        Me.panOggetto.Panel1.Controls.Add(Me.panAnteprimaNote)
        Me.panOggetto.Panel1MinSize = 200
        '
        'panOggetto.Panel2
        '
        Me.panOggetto.Panel2.Controls.Add(Me.panSchedaDettagli)
        Me.panOggetto.Panel2MinSize = 100
        Me.panOggetto.Size = New System.Drawing.Size(423, 455)
        Me.panOggetto.SplitterDistance = 200
        Me.panOggetto.TabIndex = 2
        '
        'panAnteprimaNote
        '
        Me.panAnteprimaNote.AutoSize = True
        Me.panAnteprimaNote.ColumnCount = 3
        Me.panAnteprimaNote.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.panAnteprimaNote.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.panAnteprimaNote.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panAnteprimaNote.Controls.Add(Me.comFormato, 1, 0)
        Me.panAnteprimaNote.Controls.Add(Me.labFormato, 0, 0)
        Me.panAnteprimaNote.Controls.Add(Me.panNote, 2, 1)
        Me.panAnteprimaNote.Controls.Add(Me.panAnteprima, 0, 1)
        Me.panAnteprimaNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAnteprimaNote.Location = New System.Drawing.Point(0, 0)
        Me.panAnteprimaNote.Name = "panAnteprimaNote"
        Me.panAnteprimaNote.RowCount = 2
        Me.panAnteprimaNote.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panAnteprimaNote.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panAnteprimaNote.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panAnteprimaNote.Size = New System.Drawing.Size(423, 200)
        Me.panAnteprimaNote.TabIndex = 0
        '
        'comFormato
        '
        Me.comFormato.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panAnteprimaNote.SetColumnSpan(Me.comFormato, 2)
        Me.comFormato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFormato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFormato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comFormato.FormattingEnabled = True
        Me.comFormato.ImageList = Nothing
        Me.comFormato.Indent = 0
        Me.comFormato.ItemHeight = 15
        Me.comFormato.Location = New System.Drawing.Point(60, 3)
        Me.comFormato.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.comFormato.Name = "comFormato"
        Me.comFormato.Size = New System.Drawing.Size(363, 21)
        Me.comFormato.TabIndex = 10
        '
        'labFormato
        '
        Me.labFormato.AutoSize = True
        Me.labFormato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labFormato.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labFormato.Location = New System.Drawing.Point(0, 3)
        Me.labFormato.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.labFormato.Name = "labFormato"
        Me.labFormato.Size = New System.Drawing.Size(60, 21)
        Me.labFormato.TabIndex = 9
        Me.labFormato.Text = "Formato:"
        Me.labFormato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panNote
        '
        Me.panNote.BackColor = System.Drawing.SystemColors.Window
        Me.panNote.Controls.Add(Me.labNote)
        Me.panNote.Controls.Add(Me.txtNote)
        Me.panNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panNote.Location = New System.Drawing.Point(140, 27)
        Me.panNote.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.panNote.Name = "panNote"
        Me.panNote.Size = New System.Drawing.Size(283, 173)
        Me.panNote.TabIndex = 13
        '
        'labNote
        '
        Me.labNote.AutoSize = True
        Me.labNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labNote.Location = New System.Drawing.Point(3, 0)
        Me.labNote.Name = "labNote"
        Me.labNote.Size = New System.Drawing.Size(80, 13)
        Me.labNote.TabIndex = 1
        Me.labNote.Text = "Eventuali note:"
        '
        'txtNote
        '
        Me.txtNote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNote.Location = New System.Drawing.Point(0, 16)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(283, 157)
        Me.txtNote.TabIndex = 0
        '
        'panAnteprima
        '
        Me.panAnteprima.AutoSize = True
        Me.panAnteprima.BackColor = System.Drawing.SystemColors.Window
        Me.panAnteprimaNote.SetColumnSpan(Me.panAnteprima, 2)
        Me.panAnteprima.Controls.Add(Me.labAnteprimaScegli)
        Me.panAnteprima.Controls.Add(Me.labAnteprimaDefault)
        Me.panAnteprima.Controls.Add(Me.picAnteprima)
        Me.panAnteprima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAnteprima.Location = New System.Drawing.Point(0, 27)
        Me.panAnteprima.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.panAnteprima.MinimumSize = New System.Drawing.Size(48, 48)
        Me.panAnteprima.Name = "panAnteprima"
        Me.panAnteprima.Size = New System.Drawing.Size(140, 173)
        Me.panAnteprima.TabIndex = 14
        '
        'labAnteprimaScegli
        '
        Me.labAnteprimaScegli.AutoSize = True
        Me.labAnteprimaScegli.Location = New System.Drawing.Point(4, 147)
        Me.labAnteprimaScegli.Name = "labAnteprimaScegli"
        Me.labAnteprimaScegli.Size = New System.Drawing.Size(109, 13)
        Me.labAnteprimaScegli.TabIndex = 2
        Me.labAnteprimaScegli.TabStop = True
        Me.labAnteprimaScegli.Text = "Imposta anteprima..."
        '
        'labAnteprimaDefault
        '
        Me.labAnteprimaDefault.AutoSize = True
        Me.labAnteprimaDefault.Location = New System.Drawing.Point(4, 131)
        Me.labAnteprimaDefault.Name = "labAnteprimaDefault"
        Me.labAnteprimaDefault.Size = New System.Drawing.Size(112, 13)
        Me.labAnteprimaDefault.TabIndex = 1
        Me.labAnteprimaDefault.TabStop = True
        Me.labAnteprimaDefault.Text = "Anteprima automatica"
        '
        'picAnteprima
        '
        Me.picAnteprima.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picAnteprima.Dock = System.Windows.Forms.DockStyle.Top
        Me.picAnteprima.Image = My.Resources.Resources.ReqApp000s48
        Me.picAnteprima.Location = New System.Drawing.Point(0, 0)
        Me.picAnteprima.MaximumSize = New System.Drawing.Size(128, 128)
        Me.picAnteprima.MinimumSize = New System.Drawing.Size(128, 128)
        Me.picAnteprima.Name = "picAnteprima"
        Me.picAnteprima.Size = New System.Drawing.Size(128, 128)
        Me.picAnteprima.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAnteprima.TabIndex = 0
        Me.picAnteprima.TabStop = False
        '
        'panSchedaDettagli
        '
        Me.panSchedaDettagli.ColumnCount = 4
        Me.panSchedaDettagli.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panSchedaDettagli.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panSchedaDettagli.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panSchedaDettagli.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panSchedaDettagli.Controls.Add(Me.labNomeTecnico, 3, 1)
        Me.panSchedaDettagli.Controls.Add(Me.labTecnico, 2, 1)
        Me.panSchedaDettagli.Controls.Add(Me.panEditor2, 0, 0)
        Me.panSchedaDettagli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSchedaDettagli.Location = New System.Drawing.Point(0, 0)
        Me.panSchedaDettagli.Name = "panSchedaDettagli"
        Me.panSchedaDettagli.RowCount = 2
        Me.panSchedaDettagli.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panSchedaDettagli.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panSchedaDettagli.Size = New System.Drawing.Size(423, 251)
        Me.panSchedaDettagli.TabIndex = 0
        '
        'labNomeTecnico
        '
        Me.labNomeTecnico.AutoSize = True
        Me.labNomeTecnico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labNomeTecnico.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labNomeTecnico.Location = New System.Drawing.Point(308, 235)
        Me.labNomeTecnico.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.labNomeTecnico.Name = "labNomeTecnico"
        Me.labNomeTecnico.Size = New System.Drawing.Size(115, 13)
        Me.labNomeTecnico.TabIndex = 13
        Me.labNomeTecnico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labTecnico
        '
        Me.labTecnico.AutoSize = True
        Me.labTecnico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTecnico.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTecnico.Location = New System.Drawing.Point(228, 235)
        Me.labTecnico.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.labTecnico.Name = "labTecnico"
        Me.labTecnico.Size = New System.Drawing.Size(80, 13)
        Me.labTecnico.TabIndex = 12
        Me.labTecnico.Text = " Nessun autore"
        Me.labTecnico.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panEditor2
        '
        Me.panSchedaDettagli.SetColumnSpan(Me.panEditor2, 4)
        Me.panEditor2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panEditor2.Location = New System.Drawing.Point(0, 0)
        Me.panEditor2.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.panEditor2.Name = "panEditor2"
        Me.panEditor2.Size = New System.Drawing.Size(423, 232)
        Me.panEditor2.TabIndex = 0
        '
        'barTitolo
        '
        Me.barTitolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labCodice, Me.txtCodice, Me.labTitolo, Me.txtTitolo})
        Me.barTitolo.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barTitolo.Location = New System.Drawing.Point(0, 0)
        Me.barTitolo.Name = "barTitolo"
        Me.barTitolo.Size = New System.Drawing.Size(423, 25)
        Me.barTitolo.TabIndex = 1
        Me.barTitolo.Text = "ToolStrip1"
        '
        'labCodice
        '
        Me.labCodice.Name = "labCodice"
        Me.labCodice.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.labCodice.Size = New System.Drawing.Size(43, 22)
        Me.labCodice.Text = "Codice:"
        '
        'txtCodice
        '
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.txtCodice.ReadOnly = True
        Me.txtCodice.Size = New System.Drawing.Size(100, 25)
        '
        'labTitolo
        '
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.labTitolo.Size = New System.Drawing.Size(65, 22)
        Me.labTitolo.Text = "Descrizione:"
        '
        'txtTitolo
        '
        Me.txtTitolo.AutoSize = False
        Me.txtTitolo.Name = "txtTitolo"
        Me.txtTitolo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.txtTitolo.Size = New System.Drawing.Size(175, 25)
        '
        'ucManBLOBs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucManBLOBs"
        Me.Size = New System.Drawing.Size(640, 480)
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel1.PerformLayout()
        Me.panMain.Panel2.ResumeLayout(False)
        Me.panMain.Panel2.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panArchivio.ResumeLayout(False)
        Me.panArchivio.PerformLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barStruttura.ResumeLayout(False)
        Me.barStruttura.PerformLayout()
        Me.panOggetto.Panel1.ResumeLayout(False)
        Me.panOggetto.Panel1.PerformLayout()
        Me.panOggetto.Panel2.ResumeLayout(False)
        CType(Me.panOggetto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOggetto.ResumeLayout(False)
        Me.panAnteprimaNote.ResumeLayout(False)
        Me.panAnteprimaNote.PerformLayout()
        Me.panNote.ResumeLayout(False)
        Me.panNote.PerformLayout()
        Me.panAnteprima.ResumeLayout(False)
        Me.panAnteprima.PerformLayout()
        CType(Me.picAnteprima, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSchedaDettagli.ResumeLayout(False)
        Me.panSchedaDettagli.PerformLayout()
        Me.barTitolo.ResumeLayout(False)
        Me.barTitolo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents barStruttura As System.Windows.Forms.ToolStrip
    Friend WithEvents barTitolo As System.Windows.Forms.ToolStrip
    Friend WithEvents labCodice As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtCodice As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents labTitolo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtTitolo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents buTreeNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeTools As System.Windows.Forms.ToolStripButton
    Friend WithEvents panArchivio As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labFiltro As System.Windows.Forms.Label
    Friend WithEvents comFiltro As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents grdPreview As System.Windows.Forms.DataGridView
    Friend WithEvents colAnteprima As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents panOggetto As System.Windows.Forms.SplitContainer
    Friend WithEvents panAnteprimaNote As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comFormato As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labFormato As System.Windows.Forms.Label
    Friend WithEvents panNote As System.Windows.Forms.Panel
    Friend WithEvents panAnteprima As System.Windows.Forms.Panel
    Friend WithEvents picAnteprima As System.Windows.Forms.PictureBox
    Friend WithEvents panSchedaDettagli As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labNomeTecnico As System.Windows.Forms.Label
    Friend WithEvents labTecnico As System.Windows.Forms.Label
    Friend WithEvents panEditor2 As System.Windows.Forms.Panel
    Friend WithEvents labNote As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents labAnteprimaScegli As System.Windows.Forms.LinkLabel
    Friend WithEvents labAnteprimaDefault As System.Windows.Forms.LinkLabel
    Friend colRadio As Jallavik.Framework.UI.Grid.DataGridViewRadioButtonColumn

End Class
