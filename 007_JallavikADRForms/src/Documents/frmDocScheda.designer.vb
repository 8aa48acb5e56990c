Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocScheda
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocScheda

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.uDocMain = New Jallavik.ADR.Core.UI.ucDatiScheda()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti()
        Me.labConsulente = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.panEtichette = New System.Windows.Forms.TableLayoutPanel()
        Me.fraMarino = New System.Windows.Forms.GroupBox()
        Me.panMarino = New System.Windows.Forms.TableLayoutPanel()
        Me.cheMarino = New System.Windows.Forms.CheckBox()
        Me.picMarino = New System.Windows.Forms.PictureBox()
        Me.fraEtichette = New System.Windows.Forms.GroupBox()
        Me.grdEtichetta = New System.Windows.Forms.DataGridView()
        Me.colCI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colImmagine = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fraModalitaTrasporto = New System.Windows.Forms.GroupBox()
        Me.grdTrasporto = New Jallavik.Framework.UI.Grid.DataGridViewSpecial()
        Me.colRadio = New Jallavik.Framework.UI.Grid.DataGridViewSingleRadioButtonColumn()
        Me.colPannello = New Jallavik.ADR.Core.UI.DataGridViewPannelloColumn()
        Me.colPannelloDS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.P5 = New System.Windows.Forms.TabPage()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P4.SuspendLayout()
        Me.panEtichette.SuspendLayout()
        Me.fraMarino.SuspendLayout()
        Me.panMarino.SuspendLayout()
        CType(Me.picMarino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraEtichette.SuspendLayout()
        CType(Me.grdEtichetta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraModalitaTrasporto.SuspendLayout()
        CType(Me.grdTrasporto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
        Me.T1.Controls.Add(Me.P5)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(0, 49)
        Me.T1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(960, 889)
        Me.T1.TabIndex = 3
        '
        'P1
        '
        Me.P1.Controls.Add(Me.uDocMain)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Size = New System.Drawing.Size(952, 855)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Struttura scheda"
        Me.P1.UseVisualStyleBackColor = True
        '
        'uDocMain
        '
        Me.uDocMain.CurrentDocRicerca = Nothing
        Me.uDocMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocMain.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.uDocMain.Location = New System.Drawing.Point(4, 5)
        Me.uDocMain.Margin = New System.Windows.Forms.Padding(6, 8, 6, 8)
        Me.uDocMain.Name = "uDocMain"
        Me.uDocMain.Size = New System.Drawing.Size(944, 845)
        Me.uDocMain.TabIndex = 1
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 30)
        Me.P2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Size = New System.Drawing.Size(952, 855)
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
        Me.grdAziende.Size = New System.Drawing.Size(944, 824)
        Me.grdAziende.TabIndex = 4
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
        Me.labAzienda.TabIndex = 5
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
        Me.P3.Size = New System.Drawing.Size(952, 855)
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
        Me.grdConsulenti.Size = New System.Drawing.Size(944, 824)
        Me.grdConsulenti.TabIndex = 7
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
        Me.labConsulente.TabIndex = 6
        Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
        '
        'P4
        '
        Me.P4.Controls.Add(Me.panEtichette)
        Me.P4.Location = New System.Drawing.Point(4, 30)
        Me.P4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P4.Name = "P4"
        Me.P4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P4.Size = New System.Drawing.Size(952, 855)
        Me.P4.TabIndex = 3
        Me.P4.Text = "Modalità di trasporto e etichette"
        Me.P4.UseVisualStyleBackColor = True
        '
        'panEtichette
        '
        Me.panEtichette.ColumnCount = 3
        Me.panEtichette.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 255.0!))
        Me.panEtichette.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panEtichette.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panEtichette.Controls.Add(Me.fraMarino, 0, 0)
        Me.panEtichette.Controls.Add(Me.fraEtichette, 1, 0)
        Me.panEtichette.Controls.Add(Me.fraModalitaTrasporto, 2, 0)
        Me.panEtichette.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panEtichette.Location = New System.Drawing.Point(4, 5)
        Me.panEtichette.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panEtichette.Name = "panEtichette"
        Me.panEtichette.RowCount = 1
        Me.panEtichette.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panEtichette.Size = New System.Drawing.Size(944, 845)
        Me.panEtichette.TabIndex = 2
        '
        'fraMarino
        '
        Me.fraMarino.AutoSize = True
        Me.fraMarino.Controls.Add(Me.panMarino)
        Me.fraMarino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraMarino.Location = New System.Drawing.Point(4, 5)
        Me.fraMarino.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraMarino.Name = "fraMarino"
        Me.fraMarino.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraMarino.Size = New System.Drawing.Size(247, 835)
        Me.fraMarino.TabIndex = 2
        Me.fraMarino.TabStop = False
        Me.fraMarino.Text = " Pericolo ambientale "
        '
        'panMarino
        '
        Me.panMarino.AutoSize = True
        Me.panMarino.ColumnCount = 1
        Me.panMarino.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMarino.Controls.Add(Me.cheMarino, 0, 0)
        Me.panMarino.Controls.Add(Me.picMarino, 0, 1)
        Me.panMarino.Dock = System.Windows.Forms.DockStyle.Top
        Me.panMarino.Location = New System.Drawing.Point(4, 25)
        Me.panMarino.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMarino.Name = "panMarino"
        Me.panMarino.RowCount = 2
        Me.panMarino.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMarino.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMarino.Size = New System.Drawing.Size(239, 287)
        Me.panMarino.TabIndex = 2
        '
        'cheMarino
        '
        Me.cheMarino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheMarino.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cheMarino.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cheMarino.Location = New System.Drawing.Point(4, 5)
        Me.cheMarino.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cheMarino.Name = "cheMarino"
        Me.cheMarino.Size = New System.Drawing.Size(231, 52)
        Me.cheMarino.TabIndex = 0
        Me.cheMarino.Text = "Materia pericolosa per l'ambiente acquatico"
        Me.cheMarino.UseVisualStyleBackColor = True
        '
        'picMarino
        '
        Me.picMarino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMarino.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picMarino.Location = New System.Drawing.Point(4, 67)
        Me.picMarino.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.picMarino.Name = "picMarino"
        Me.picMarino.Size = New System.Drawing.Size(231, 215)
        Me.picMarino.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picMarino.TabIndex = 1
        Me.picMarino.TabStop = False
        Me.picMarino.Visible = False
        '
        'fraEtichette
        '
        Me.fraEtichette.Controls.Add(Me.grdEtichetta)
        Me.fraEtichette.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraEtichette.Location = New System.Drawing.Point(259, 5)
        Me.fraEtichette.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraEtichette.Name = "fraEtichette"
        Me.fraEtichette.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraEtichette.Size = New System.Drawing.Size(336, 835)
        Me.fraEtichette.TabIndex = 0
        Me.fraEtichette.TabStop = False
        Me.fraEtichette.Text = " Etichette "
        '
        'grdEtichetta
        '
        Me.grdEtichetta.AllowUserToAddRows = False
        Me.grdEtichetta.AllowUserToDeleteRows = False
        Me.grdEtichetta.AllowUserToResizeColumns = False
        Me.grdEtichetta.AllowUserToResizeRows = False
        Me.grdEtichetta.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdEtichetta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdEtichetta.ColumnHeadersVisible = False
        Me.grdEtichetta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCI, Me.colImmagine, Me.colDS})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(5)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdEtichetta.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdEtichetta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdEtichetta.GridColor = System.Drawing.SystemColors.Control
        Me.grdEtichetta.Location = New System.Drawing.Point(4, 25)
        Me.grdEtichetta.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdEtichetta.MultiSelect = False
        Me.grdEtichetta.Name = "grdEtichetta"
        Me.grdEtichetta.ReadOnly = True
        Me.grdEtichetta.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdEtichetta.RowHeadersVisible = False
        Me.grdEtichetta.RowTemplate.Height = 145
        Me.grdEtichetta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdEtichetta.Size = New System.Drawing.Size(328, 805)
        Me.grdEtichetta.TabIndex = 3
        '
        'colCI
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCI.DefaultCellStyle = DataGridViewCellStyle2
        Me.colCI.HeaderText = "Codice"
        Me.colCI.MinimumWidth = 70
        Me.colCI.Name = "colCI"
        Me.colCI.ReadOnly = True
        Me.colCI.Width = 70
        '
        'colImmagine
        '
        Me.colImmagine.HeaderText = "Etichetta"
        Me.colImmagine.MinimumWidth = 150
        Me.colImmagine.Name = "colImmagine"
        Me.colImmagine.ReadOnly = True
        Me.colImmagine.Width = 150
        '
        'colDS
        '
        Me.colDS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDS.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDS.HeaderText = "Descrizione"
        Me.colDS.MinimumWidth = 100
        Me.colDS.Name = "colDS"
        Me.colDS.ReadOnly = True
        '
        'fraModalitaTrasporto
        '
        Me.fraModalitaTrasporto.Controls.Add(Me.grdTrasporto)
        Me.fraModalitaTrasporto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraModalitaTrasporto.Location = New System.Drawing.Point(603, 5)
        Me.fraModalitaTrasporto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraModalitaTrasporto.Name = "fraModalitaTrasporto"
        Me.fraModalitaTrasporto.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraModalitaTrasporto.Size = New System.Drawing.Size(337, 835)
        Me.fraModalitaTrasporto.TabIndex = 1
        Me.fraModalitaTrasporto.TabStop = False
        Me.fraModalitaTrasporto.Text = " Modalità di trasporto "
        '
        'grdTrasporto
        '
        Me.grdTrasporto.AllowUserToAddRows = False
        Me.grdTrasporto.AllowUserToDeleteRows = False
        Me.grdTrasporto.AllowUserToResizeColumns = False
        Me.grdTrasporto.AllowUserToResizeRows = False
        Me.grdTrasporto.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdTrasporto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdTrasporto.ColumnHeadersVisible = False
        Me.grdTrasporto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRadio, Me.colPannello, Me.colPannelloDS})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(5)
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTrasporto.DefaultCellStyle = DataGridViewCellStyle4
        Me.grdTrasporto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTrasporto.GridColor = System.Drawing.SystemColors.Control
        Me.grdTrasporto.Location = New System.Drawing.Point(4, 25)
        Me.grdTrasporto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdTrasporto.MultiSelect = False
        Me.grdTrasporto.Name = "grdTrasporto"
        Me.grdTrasporto.ReadOnly = True
        Me.grdTrasporto.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdTrasporto.RowHeadersVisible = False
        Me.grdTrasporto.RowTemplate.Height = 145
        Me.grdTrasporto.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTrasporto.Size = New System.Drawing.Size(329, 805)
        Me.grdTrasporto.TabIndex = 4
        '
        'colRadio
        '
        Me.colRadio.CheckedRow = -1
        Me.colRadio.HeaderText = ""
        Me.colRadio.Name = "colRadio"
        Me.colRadio.ReadOnly = True
        '
        'colPannello
        '
        Me.colPannello.HeaderText = "Pannello"
        Me.colPannello.Kemler = Nothing
        Me.colPannello.MinimumWidth = 150
        Me.colPannello.Name = "colPannello"
        Me.colPannello.ONU = Nothing
        Me.colPannello.ReadOnly = True
        Me.colPannello.Width = 150
        '
        'colPannelloDS
        '
        Me.colPannelloDS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPannelloDS.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPannelloDS.HeaderText = "Descrizione"
        Me.colPannelloDS.MinimumWidth = 100
        Me.colPannelloDS.Name = "colPannelloDS"
        Me.colPannelloDS.ReadOnly = True
        '
        'P5
        '
        Me.P5.Location = New System.Drawing.Point(4, 30)
        Me.P5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P5.Name = "P5"
        Me.P5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P5.Size = New System.Drawing.Size(952, 855)
        Me.P5.TabIndex = 4
        Me.P5.Text = "Anteprima rapida"
        Me.P5.UseVisualStyleBackColor = True
        '
        'frmDocScheda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 960)
        Me.Controls.Add(Me.T1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmDocScheda"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocScheda"
        Me.Controls.SetChildIndex(Me.T1, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P4.ResumeLayout(False)
        Me.panEtichette.ResumeLayout(False)
        Me.panEtichette.PerformLayout()
        Me.fraMarino.ResumeLayout(False)
        Me.fraMarino.PerformLayout()
        Me.panMarino.ResumeLayout(False)
        CType(Me.picMarino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraEtichette.ResumeLayout(False)
        CType(Me.grdEtichetta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraModalitaTrasporto.ResumeLayout(False)
        CType(Me.grdTrasporto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents P5 As System.Windows.Forms.TabPage
    Friend WithEvents uDocMain As Jallavik.ADR.Core.UI.ucDatiScheda
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Friend WithEvents panEtichette As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fraMarino As System.Windows.Forms.GroupBox
    Friend WithEvents panMarino As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cheMarino As System.Windows.Forms.CheckBox
    Friend WithEvents picMarino As System.Windows.Forms.PictureBox
    Friend WithEvents fraEtichette As System.Windows.Forms.GroupBox
    Friend WithEvents grdEtichetta As System.Windows.Forms.DataGridView
    Friend WithEvents colCI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImmagine As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colDS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fraModalitaTrasporto As System.Windows.Forms.GroupBox
    Friend WithEvents grdTrasporto As Jallavik.Framework.UI.Grid.DataGridViewSpecial
    Friend WithEvents colRadio As Jallavik.Framework.UI.Grid.DataGridViewSingleRadioButtonColumn
    Friend WithEvents colPannello As Jallavik.ADR.Core.UI.DataGridViewPannelloColumn
    Friend WithEvents colPannelloDS As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
