Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmProConsulente
    Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProConsulente

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProConsulente))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labCognome = New System.Windows.Forms.Label()
        Me.txtCognome = New System.Windows.Forms.TextBox()
        Me.labNome = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.labPIVA = New System.Windows.Forms.Label()
        Me.txtPIVA = New System.Windows.Forms.TextBox()
        Me.labTitolo = New System.Windows.Forms.Label()
        Me.txtTitolo = New System.Windows.Forms.TextBox()
        Me.fraCFP = New System.Windows.Forms.GroupBox()
        Me.panCFP = New System.Windows.Forms.TableLayoutPanel()
        Me.labCFP = New System.Windows.Forms.Label()
        Me.txtMTCT = New System.Windows.Forms.TextBox()
        Me.labCFPRilasciato = New System.Windows.Forms.Label()
        Me.txtCFPRilasciato = New System.Windows.Forms.TextBox()
        Me.labdtInizio = New System.Windows.Forms.Label()
        Me.comdtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labdtScadenza = New System.Windows.Forms.Label()
        Me.comdtScadenza = New System.Windows.Forms.DateTimePicker()
        Me.panIndirizzi = New System.Windows.Forms.GroupBox()
        Me.panContatti = New System.Windows.Forms.TableLayoutPanel()
        Me.labTel = New System.Windows.Forms.Label()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.labFax = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.labEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.labSito = New System.Windows.Forms.Label()
        Me.txtSito = New System.Windows.Forms.TextBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeConsulente()
        Me.labAziende = New System.Windows.Forms.Label()
        Me.barStatus = New System.Windows.Forms.ToolStrip()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.fraCFP.SuspendLayout()
        Me.panCFP.SuspendLayout()
        Me.panContatti.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.Size = New System.Drawing.Size(642, 48)
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 73)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(3)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(642, 608)
        Me.panMain.TabIndex = 7
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(6, 6)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(630, 596)
        Me.T1.TabIndex = 1
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(622, 570)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Generale"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        Me.panP1.ColumnCount = 1
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.Controls.Add(Me.panCI, 0, 0)
        Me.panP1.Controls.Add(Me.fraCFP, 0, 1)
        Me.panP1.Controls.Add(Me.panIndirizzi, 0, 2)
        Me.panP1.Controls.Add(Me.panContatti, 0, 3)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(3, 3)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 4
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.Size = New System.Drawing.Size(616, 564)
        Me.panP1.TabIndex = 0
        '
        'panCI
        '
        Me.panCI.AutoSize = True
        Me.panCI.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panCI.ColumnCount = 4
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panCI.Controls.Add(Me.labCognome, 0, 0)
        Me.panCI.Controls.Add(Me.txtCognome, 1, 0)
        Me.panCI.Controls.Add(Me.labNome, 0, 1)
        Me.panCI.Controls.Add(Me.txtNome, 1, 1)
        Me.panCI.Controls.Add(Me.labPIVA, 0, 2)
        Me.panCI.Controls.Add(Me.txtPIVA, 1, 2)
        Me.panCI.Controls.Add(Me.labTitolo, 2, 2)
        Me.panCI.Controls.Add(Me.txtTitolo, 3, 2)
        Me.panCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCI.Location = New System.Drawing.Point(0, 0)
        Me.panCI.Margin = New System.Windows.Forms.Padding(0)
        Me.panCI.Name = "panCI"
        Me.panCI.RowCount = 3
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        Me.panCI.Size = New System.Drawing.Size(616, 81)
        Me.panCI.TabIndex = 0
        '
        'labCognome
        '
        Me.labCognome.AutoSize = True
        Me.labCognome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCognome.Location = New System.Drawing.Point(3, 0)
        Me.labCognome.Name = "labCognome"
        Me.labCognome.Size = New System.Drawing.Size(56, 27)
        Me.labCognome.TabIndex = 0
        Me.labCognome.Text = "Cognome:"
        Me.labCognome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCognome
        '
        Me.panCI.SetColumnSpan(Me.txtCognome, 3)
        Me.txtCognome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCognome.Location = New System.Drawing.Point(65, 3)
        Me.txtCognome.MaxLength = 100
        Me.txtCognome.Name = "txtCognome"
        Me.txtCognome.Size = New System.Drawing.Size(548, 21)
        Me.txtCognome.TabIndex = 1
        Me.txtCognome.Tag = "Cognome"
        '
        'labNome
        '
        Me.labNome.AutoSize = True
        Me.labNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labNome.Location = New System.Drawing.Point(3, 27)
        Me.labNome.Name = "labNome"
        Me.labNome.Size = New System.Drawing.Size(56, 27)
        Me.labNome.TabIndex = 2
        Me.labNome.Text = "Nome:"
        Me.labNome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNome
        '
        Me.panCI.SetColumnSpan(Me.txtNome, 3)
        Me.txtNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNome.Location = New System.Drawing.Point(65, 30)
        Me.txtNome.MaxLength = 100
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(548, 21)
        Me.txtNome.TabIndex = 3
        Me.txtNome.Tag = "Nome"
        '
        'labPIVA
        '
        Me.labPIVA.AutoSize = True
        Me.labPIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labPIVA.Location = New System.Drawing.Point(3, 54)
        Me.labPIVA.Name = "labPIVA"
        Me.labPIVA.Size = New System.Drawing.Size(56, 27)
        Me.labPIVA.TabIndex = 4
        Me.labPIVA.Text = "P. IVA:"
        Me.labPIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPIVA
        '
        Me.txtPIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPIVA.Location = New System.Drawing.Point(65, 57)
        Me.txtPIVA.MaxLength = 11
        Me.txtPIVA.Name = "txtPIVA"
        Me.txtPIVA.Size = New System.Drawing.Size(250, 21)
        Me.txtPIVA.TabIndex = 5
        Me.txtPIVA.Tag = "PIVA"
        '
        'labTitolo
        '
        Me.labTitolo.AutoSize = True
        Me.labTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTitolo.Location = New System.Drawing.Point(320, 54)
        Me.labTitolo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Size = New System.Drawing.Size(37, 27)
        Me.labTitolo.TabIndex = 6
        Me.labTitolo.Text = "Titolo:"
        Me.labTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitolo
        '
        Me.txtTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTitolo.Location = New System.Drawing.Point(361, 56)
        Me.txtTitolo.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTitolo.MaxLength = 30
        Me.txtTitolo.Name = "txtTitolo"
        Me.txtTitolo.Size = New System.Drawing.Size(253, 21)
        Me.txtTitolo.TabIndex = 7
        Me.txtTitolo.Tag = "Titolo"
        '
        'fraCFP
        '
        Me.fraCFP.AutoSize = True
        Me.fraCFP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fraCFP.Controls.Add(Me.panCFP)
        Me.fraCFP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraCFP.Location = New System.Drawing.Point(2, 83)
        Me.fraCFP.Margin = New System.Windows.Forms.Padding(2)
        Me.fraCFP.Name = "fraCFP"
        Me.fraCFP.Padding = New System.Windows.Forms.Padding(2)
        Me.fraCFP.Size = New System.Drawing.Size(612, 70)
        Me.fraCFP.TabIndex = 1
        Me.fraCFP.TabStop = False
        Me.fraCFP.Text = " CFP "
        '
        'panCFP
        '
        Me.panCFP.AutoSize = True
        Me.panCFP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panCFP.ColumnCount = 4
        Me.panCFP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCFP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panCFP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCFP.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panCFP.Controls.Add(Me.labCFP, 0, 0)
        Me.panCFP.Controls.Add(Me.txtMTCT, 1, 0)
        Me.panCFP.Controls.Add(Me.labCFPRilasciato, 2, 0)
        Me.panCFP.Controls.Add(Me.txtCFPRilasciato, 3, 0)
        Me.panCFP.Controls.Add(Me.labdtInizio, 0, 1)
        Me.panCFP.Controls.Add(Me.comdtInizio, 1, 1)
        Me.panCFP.Controls.Add(Me.labdtScadenza, 2, 1)
        Me.panCFP.Controls.Add(Me.comdtScadenza, 3, 1)
        Me.panCFP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCFP.Location = New System.Drawing.Point(2, 16)
        Me.panCFP.Margin = New System.Windows.Forms.Padding(2)
        Me.panCFP.Name = "panCFP"
        Me.panCFP.RowCount = 2
        Me.panCFP.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCFP.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCFP.Size = New System.Drawing.Size(608, 52)
        Me.panCFP.TabIndex = 0
        '
        'labCFP
        '
        Me.labCFP.AutoSize = True
        Me.labCFP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCFP.Location = New System.Drawing.Point(3, 0)
        Me.labCFP.Name = "labCFP"
        Me.labCFP.Size = New System.Drawing.Size(101, 27)
        Me.labCFP.TabIndex = 0
        Me.labCFP.Text = "Numero Certificato:"
        Me.labCFP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMTCT
        '
        Me.txtMTCT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMTCT.Location = New System.Drawing.Point(110, 3)
        Me.txtMTCT.MaxLength = 50
        Me.txtMTCT.Name = "txtMTCT"
        Me.txtMTCT.Size = New System.Drawing.Size(196, 21)
        Me.txtMTCT.TabIndex = 1
        Me.txtMTCT.Tag = "CFP"
        '
        'labCFPRilasciato
        '
        Me.labCFPRilasciato.AutoSize = True
        Me.labCFPRilasciato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCFPRilasciato.Location = New System.Drawing.Point(312, 0)
        Me.labCFPRilasciato.Name = "labCFPRilasciato"
        Me.labCFPRilasciato.Size = New System.Drawing.Size(91, 27)
        Me.labCFPRilasciato.TabIndex = 2
        Me.labCFPRilasciato.Text = "Rilasciato da:"
        Me.labCFPRilasciato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCFPRilasciato
        '
        Me.txtCFPRilasciato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCFPRilasciato.Location = New System.Drawing.Point(409, 3)
        Me.txtCFPRilasciato.MaxLength = 50
        Me.txtCFPRilasciato.Name = "txtCFPRilasciato"
        Me.txtCFPRilasciato.Size = New System.Drawing.Size(196, 21)
        Me.txtCFPRilasciato.TabIndex = 3
        Me.txtCFPRilasciato.Tag = "CFPRilasciato"
        '
        'labdtInizio
        '
        Me.labdtInizio.AutoSize = True
        Me.labdtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labdtInizio.Location = New System.Drawing.Point(2, 27)
        Me.labdtInizio.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labdtInizio.Name = "labdtInizio"
        Me.labdtInizio.Size = New System.Drawing.Size(103, 25)
        Me.labdtInizio.TabIndex = 4
        Me.labdtInizio.Text = "Data di rilascio:"
        Me.labdtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comdtInizio
        '
        Me.comdtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comdtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comdtInizio.Location = New System.Drawing.Point(109, 29)
        Me.comdtInizio.Margin = New System.Windows.Forms.Padding(2)
        Me.comdtInizio.Name = "comdtInizio"
        Me.comdtInizio.Size = New System.Drawing.Size(198, 21)
        Me.comdtInizio.TabIndex = 5
        Me.comdtInizio.Tag = "dtInizio"
        '
        'labdtScadenza
        '
        Me.labdtScadenza.AutoSize = True
        Me.labdtScadenza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labdtScadenza.Location = New System.Drawing.Point(311, 27)
        Me.labdtScadenza.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labdtScadenza.Name = "labdtScadenza"
        Me.labdtScadenza.Size = New System.Drawing.Size(93, 25)
        Me.labdtScadenza.TabIndex = 6
        Me.labdtScadenza.Text = "Data di scadenza:"
        Me.labdtScadenza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comdtScadenza
        '
        Me.comdtScadenza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comdtScadenza.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comdtScadenza.Location = New System.Drawing.Point(408, 29)
        Me.comdtScadenza.Margin = New System.Windows.Forms.Padding(2)
        Me.comdtScadenza.Name = "comdtScadenza"
        Me.comdtScadenza.Size = New System.Drawing.Size(198, 21)
        Me.comdtScadenza.TabIndex = 7
        Me.comdtScadenza.Tag = "dtScadenza"
        '
        'panIndirizzi
        '
        Me.panIndirizzi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panIndirizzi.Location = New System.Drawing.Point(3, 158)
        Me.panIndirizzi.Name = "panIndirizzi"
        Me.panIndirizzi.Size = New System.Drawing.Size(610, 322)
        Me.panIndirizzi.TabIndex = 2
        Me.panIndirizzi.TabStop = False
        Me.panIndirizzi.Text = " Indirizzi "
        '
        'panContatti
        '
        Me.panContatti.AutoSize = True
        Me.panContatti.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panContatti.ColumnCount = 4
        Me.panContatti.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panContatti.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panContatti.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panContatti.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panContatti.Controls.Add(Me.labTel, 0, 0)
        Me.panContatti.Controls.Add(Me.txtTel, 1, 0)
        Me.panContatti.Controls.Add(Me.labFax, 2, 0)
        Me.panContatti.Controls.Add(Me.txtFax, 3, 0)
        Me.panContatti.Controls.Add(Me.labEmail, 0, 1)
        Me.panContatti.Controls.Add(Me.txtEmail, 1, 1)
        Me.panContatti.Controls.Add(Me.labSito, 0, 2)
        Me.panContatti.Controls.Add(Me.txtSito, 1, 2)
        Me.panContatti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panContatti.Location = New System.Drawing.Point(0, 483)
        Me.panContatti.Margin = New System.Windows.Forms.Padding(0)
        Me.panContatti.Name = "panContatti"
        Me.panContatti.RowCount = 3
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panContatti.Size = New System.Drawing.Size(616, 81)
        Me.panContatti.TabIndex = 3
        '
        'labTel
        '
        Me.labTel.AutoSize = True
        Me.labTel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTel.Location = New System.Drawing.Point(3, 0)
        Me.labTel.Name = "labTel"
        Me.labTel.Size = New System.Drawing.Size(39, 27)
        Me.labTel.TabIndex = 0
        Me.labTel.Text = "Tel.:"
        Me.labTel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTel
        '
        Me.txtTel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTel.Location = New System.Drawing.Point(48, 3)
        Me.txtTel.MaxLength = 50
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(262, 21)
        Me.txtTel.TabIndex = 1
        Me.txtTel.Tag = "Tel"
        '
        'labFax
        '
        Me.labFax.AutoSize = True
        Me.labFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labFax.Location = New System.Drawing.Point(316, 0)
        Me.labFax.Name = "labFax"
        Me.labFax.Size = New System.Drawing.Size(29, 27)
        Me.labFax.TabIndex = 2
        Me.labFax.Text = "Fax:"
        Me.labFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFax.Location = New System.Drawing.Point(351, 3)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(262, 21)
        Me.txtFax.TabIndex = 3
        Me.txtFax.Tag = "Fax"
        '
        'labEmail
        '
        Me.labEmail.AutoSize = True
        Me.labEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEmail.Location = New System.Drawing.Point(3, 27)
        Me.labEmail.Name = "labEmail"
        Me.labEmail.Size = New System.Drawing.Size(39, 27)
        Me.labEmail.TabIndex = 4
        Me.labEmail.Text = "E-mail:"
        Me.labEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.panContatti.SetColumnSpan(Me.txtEmail, 3)
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmail.Location = New System.Drawing.Point(48, 30)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(565, 21)
        Me.txtEmail.TabIndex = 5
        Me.txtEmail.Tag = "Email"
        '
        'labSito
        '
        Me.labSito.AutoSize = True
        Me.labSito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSito.Location = New System.Drawing.Point(3, 54)
        Me.labSito.Name = "labSito"
        Me.labSito.Size = New System.Drawing.Size(39, 27)
        Me.labSito.TabIndex = 6
        Me.labSito.Text = "Sito:"
        Me.labSito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSito
        '
        Me.panContatti.SetColumnSpan(Me.txtSito, 3)
        Me.txtSito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSito.Location = New System.Drawing.Point(48, 57)
        Me.txtSito.MaxLength = 100
        Me.txtSito.Name = "txtSito"
        Me.txtSito.Size = New System.Drawing.Size(565, 21)
        Me.txtSito.TabIndex = 7
        Me.txtSito.Tag = "Sito"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAziende)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(622, 450)
        Me.P2.TabIndex = 1
        Me.P2.Text = "Aziende"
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
        Me.grdAziende.Location = New System.Drawing.Point(3, 16)
        Me.grdAziende.MultiSelect = False
        Me.grdAziende.Name = "grdAziende"
        Me.grdAziende.OwnerDraw = True
        Me.grdAziende.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAziende.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdAziende.ShowCommandMenuOnRightClick = True
        Me.grdAziende.Size = New System.Drawing.Size(616, 431)
        Me.grdAziende.TabIndex = 2
        Me.grdAziende.TintSortColumn = True
        Me.grdAziende.UseCompatibleStateImageBehavior = False
        Me.grdAziende.UseCustomSelectionColors = True
        Me.grdAziende.UseFiltering = True
        Me.grdAziende.View = System.Windows.Forms.View.Details
        '
        'labAziende
        '
        Me.labAziende.AutoSize = True
        Me.labAziende.Dock = System.Windows.Forms.DockStyle.Top
        Me.labAziende.Location = New System.Drawing.Point(3, 3)
        Me.labAziende.Name = "labAziende"
        Me.labAziende.Size = New System.Drawing.Size(160, 13)
        Me.labAziende.TabIndex = 3
        Me.labAziende.Text = "Seleziona le aziende assegnate:"
        '
        'barStatus
        '
        Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barStatus.Location = New System.Drawing.Point(0, 48)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(642, 25)
        Me.barStatus.TabIndex = 8
        Me.barStatus.Text = "ToolStrip1"
        '
        'frmProConsulente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 681)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmProConsulente"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProConsulente"
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.barStatus, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.panCI.ResumeLayout(False)
        Me.panCI.PerformLayout()
        Me.fraCFP.ResumeLayout(False)
        Me.fraCFP.PerformLayout()
        Me.panCFP.ResumeLayout(False)
        Me.panCFP.PerformLayout()
        Me.panContatti.ResumeLayout(False)
        Me.panContatti.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents T1 As TabControl
    Friend WithEvents P1 As TabPage
    Friend WithEvents panP1 As TableLayoutPanel
    Friend WithEvents panIndirizzi As GroupBox
    Friend WithEvents panCI As TableLayoutPanel
    Friend WithEvents labCognome As Label
    Friend WithEvents txtCognome As TextBox
    Friend WithEvents labNome As Label
    Friend WithEvents txtNome As TextBox
    Friend WithEvents labPIVA As Label
    Friend WithEvents txtPIVA As TextBox
    Friend WithEvents labCFP As Label
    Friend WithEvents txtMTCT As TextBox
    Friend WithEvents panContatti As TableLayoutPanel
    Friend WithEvents labTel As Label
    Friend WithEvents txtTel As TextBox
    Friend WithEvents labFax As Label
    Friend WithEvents txtFax As TextBox
    Friend WithEvents labEmail As Label
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents labSito As Label
    Friend WithEvents txtSito As TextBox
    Friend WithEvents P2 As TabPage
    Friend WithEvents labCFPRilasciato As System.Windows.Forms.Label
    Friend WithEvents txtCFPRilasciato As System.Windows.Forms.TextBox
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeConsulente
    Friend WithEvents labAziende As Label
    Friend WithEvents fraCFP As GroupBox
    Friend WithEvents panCFP As TableLayoutPanel
    Friend WithEvents labdtInizio As Label
    Friend WithEvents comdtInizio As DateTimePicker
    Friend WithEvents labdtScadenza As Label
    Friend WithEvents comdtScadenza As DateTimePicker
    Friend WithEvents barStatus As System.Windows.Forms.ToolStrip
    Friend WithEvents labTitolo As System.Windows.Forms.Label
    Friend WithEvents txtTitolo As System.Windows.Forms.TextBox
End Class
End Namespace
