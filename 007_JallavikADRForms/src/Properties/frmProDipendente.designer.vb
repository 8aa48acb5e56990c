Imports Jallavik.Framework.App

Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), CALVIVANWindow("Dipendente.pro", False), CALVIVANWindowDescription("Dipendente.pro", "  Tutti;Anagrafica", "Dipendente", 58)> _
Partial Public Class frmProDipendente
    Inherits Global.Jallavik.ADR.Forms.Properties.Helpers.frmProDipendente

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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice .
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProDipendente))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labCognome = New System.Windows.Forms.Label()
        Me.txtCognome = New System.Windows.Forms.TextBox()
        Me.labNome = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.labCF = New System.Windows.Forms.Label()
        Me.txtCF = New System.Windows.Forms.TextBox()
        Me.panIndirizzi = New System.Windows.Forms.GroupBox()
        Me.panContatti = New System.Windows.Forms.TableLayoutPanel()
        Me.labTel = New System.Windows.Forms.Label()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.labFax = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.labEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.labLocalizzazione = New System.Windows.Forms.Label()
        Me.comLocalizzazione = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDipendente()
        Me.labAziende = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.grdMansioni = New Jallavik.ADR.Forms.Helpers.ucGrdTipoMansioneDipendente()
        Me.labMansioni = New System.Windows.Forms.Label()
        Me.barStatus = New System.Windows.Forms.ToolStrip()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panContatti.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P4.SuspendLayout()
        CType(Me.grdMansioni, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.panMain.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(642, 488)
        Me.panMain.TabIndex = 7
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P4)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(6, 6)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(630, 476)
        Me.T1.TabIndex = 2
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P1.Size = New System.Drawing.Size(622, 450)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Generale"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        Me.panP1.ColumnCount = 1
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.Controls.Add(Me.panCI, 0, 0)
        Me.panP1.Controls.Add(Me.panIndirizzi, 0, 1)
        Me.panP1.Controls.Add(Me.panContatti, 0, 2)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(3, 3)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 3
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.Size = New System.Drawing.Size(616, 444)
        Me.panP1.TabIndex = 0
        '
        'panCI
        '
        Me.panCI.AutoSize = True
        Me.panCI.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panCI.ColumnCount = 2
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.panCI.Controls.Add(Me.labCognome, 0, 0)
        Me.panCI.Controls.Add(Me.txtCognome, 1, 0)
        Me.panCI.Controls.Add(Me.labNome, 0, 1)
        Me.panCI.Controls.Add(Me.txtNome, 1, 1)
        Me.panCI.Controls.Add(Me.labCF, 0, 2)
        Me.panCI.Controls.Add(Me.txtCF, 1, 2)
        Me.panCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCI.Location = New System.Drawing.Point(0, 0)
        Me.panCI.Margin = New System.Windows.Forms.Padding(0)
        Me.panCI.Name = "panCI"
        Me.panCI.RowCount = 3
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.Size = New System.Drawing.Size(616, 81)
        Me.panCI.TabIndex = 1
        '
        'labCognome
        '
        Me.labCognome.AutoSize = True
        Me.labCognome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCognome.Location = New System.Drawing.Point(3, 0)
        Me.labCognome.Name = "labCognome"
        Me.labCognome.Size = New System.Drawing.Size(76, 27)
        Me.labCognome.TabIndex = 0
        Me.labCognome.Text = "Cognome:"
        Me.labCognome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCognome
        '
        Me.txtCognome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCognome.Location = New System.Drawing.Point(85, 3)
        Me.txtCognome.MaxLength = 100
        Me.txtCognome.Name = "txtCognome"
        Me.txtCognome.Size = New System.Drawing.Size(528, 21)
        Me.txtCognome.TabIndex = 1
        Me.txtCognome.Tag = "Cognome"
        '
        'labNome
        '
        Me.labNome.AutoSize = True
        Me.labNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labNome.Location = New System.Drawing.Point(3, 27)
        Me.labNome.Name = "labNome"
        Me.labNome.Size = New System.Drawing.Size(76, 27)
        Me.labNome.TabIndex = 3
        Me.labNome.Text = "Nome:"
        Me.labNome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNome
        '
        Me.txtNome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNome.Location = New System.Drawing.Point(85, 30)
        Me.txtNome.MaxLength = 100
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(528, 21)
        Me.txtNome.TabIndex = 4
        Me.txtNome.Tag = "Nome"
        '
        'labCF
        '
        Me.labCF.AutoSize = True
        Me.labCF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCF.Location = New System.Drawing.Point(3, 54)
        Me.labCF.Name = "labCF"
        Me.labCF.Size = New System.Drawing.Size(76, 27)
        Me.labCF.TabIndex = 5
        Me.labCF.Text = "Codice fiscale:"
        Me.labCF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCF
        '
        Me.txtCF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCF.Location = New System.Drawing.Point(85, 57)
        Me.txtCF.MaxLength = 30
        Me.txtCF.Name = "txtCF"
        Me.txtCF.Size = New System.Drawing.Size(528, 21)
        Me.txtCF.TabIndex = 6
        Me.txtCF.Tag = "CF"
        '
        'panIndirizzi
        '
        Me.panIndirizzi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panIndirizzi.Location = New System.Drawing.Point(3, 84)
        Me.panIndirizzi.Name = "panIndirizzi"
        Me.panIndirizzi.Size = New System.Drawing.Size(610, 273)
        Me.panIndirizzi.TabIndex = 0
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
        Me.panContatti.Controls.Add(Me.labLocalizzazione, 0, 3)
        Me.panContatti.Controls.Add(Me.comLocalizzazione, 1, 3)
        Me.panContatti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panContatti.Location = New System.Drawing.Point(0, 360)
        Me.panContatti.Margin = New System.Windows.Forms.Padding(0)
        Me.panContatti.Name = "panContatti"
        Me.panContatti.RowCount = 4
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.Size = New System.Drawing.Size(616, 84)
        Me.panContatti.TabIndex = 2
        '
        'labTel
        '
        Me.labTel.AutoSize = True
        Me.labTel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTel.Location = New System.Drawing.Point(3, 0)
        Me.labTel.Name = "labTel"
        Me.labTel.Size = New System.Drawing.Size(42, 27)
        Me.labTel.TabIndex = 0
        Me.labTel.Text = "Tel.:"
        Me.labTel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTel
        '
        Me.txtTel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTel.Location = New System.Drawing.Point(51, 3)
        Me.txtTel.MaxLength = 50
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(259, 21)
        Me.txtTel.TabIndex = 1
        Me.txtTel.Tag = "Tel"
        '
        'labFax
        '
        Me.labFax.AutoSize = True
        Me.labFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labFax.Location = New System.Drawing.Point(316, 0)
        Me.labFax.Name = "labFax"
        Me.labFax.Size = New System.Drawing.Size(32, 27)
        Me.labFax.TabIndex = 2
        Me.labFax.Text = "Cell.:"
        Me.labFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFax.Location = New System.Drawing.Point(354, 3)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(259, 21)
        Me.txtFax.TabIndex = 3
        Me.txtFax.Tag = "Fax"
        '
        'labEmail
        '
        Me.labEmail.AutoSize = True
        Me.labEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEmail.Location = New System.Drawing.Point(3, 27)
        Me.labEmail.Name = "labEmail"
        Me.labEmail.Size = New System.Drawing.Size(42, 27)
        Me.labEmail.TabIndex = 4
        Me.labEmail.Text = "E-mail:"
        Me.labEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.panContatti.SetColumnSpan(Me.txtEmail, 3)
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmail.Location = New System.Drawing.Point(51, 30)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(562, 21)
        Me.txtEmail.TabIndex = 5
        Me.txtEmail.Tag = "Email"
        '
        'labLocalizzazione
        '
        Me.labLocalizzazione.AutoSize = True
        Me.labLocalizzazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLocalizzazione.Location = New System.Drawing.Point(3, 54)
        Me.labLocalizzazione.Name = "labLocalizzazione"
        Me.labLocalizzazione.Size = New System.Drawing.Size(42, 30)
        Me.labLocalizzazione.TabIndex = 6
        Me.labLocalizzazione.Text = "Lingua:"
        Me.labLocalizzazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comLocalizzazione
        '
        Me.panContatti.SetColumnSpan(Me.comLocalizzazione, 3)
        Me.comLocalizzazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comLocalizzazione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comLocalizzazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLocalizzazione.FormattingEnabled = True
        Me.comLocalizzazione.ImageList = Nothing
        Me.comLocalizzazione.Indent = 0
        Me.comLocalizzazione.ItemHeight = 18
        Me.comLocalizzazione.LocaleImageList = Nothing
        Me.comLocalizzazione.Location = New System.Drawing.Point(51, 57)
        Me.comLocalizzazione.Name = "comLocalizzazione"
        Me.comLocalizzazione.Size = New System.Drawing.Size(562, 24)
        Me.comLocalizzazione.TabIndex = 7
        Me.comLocalizzazione.Tag = "Localizzazione"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAziende)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P2.Size = New System.Drawing.Size(605, 451)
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
        Me.grdAziende.Size = New System.Drawing.Size(599, 432)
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
        'P4
        '
        Me.P4.Controls.Add(Me.grdMansioni)
        Me.P4.Controls.Add(Me.labMansioni)
        Me.P4.Location = New System.Drawing.Point(4, 22)
        Me.P4.Name = "P4"
        Me.P4.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P4.Size = New System.Drawing.Size(605, 451)
        Me.P4.TabIndex = 3
        Me.P4.Text = "Mansioni in azienda"
        Me.P4.UseVisualStyleBackColor = True
        '
        'grdMansioni
        '
        Me.grdMansioni.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdMansioni.DataSource = Nothing
        Me.grdMansioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMansioni.FullRowSelect = True
        Me.grdMansioni.GridLines = True
        Me.grdMansioni.HideSelection = False
        Me.grdMansioni.Location = New System.Drawing.Point(3, 16)
        Me.grdMansioni.MultiSelect = False
        Me.grdMansioni.Name = "grdMansioni"
        Me.grdMansioni.OwnerDraw = True
        Me.grdMansioni.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdMansioni.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdMansioni.ShowCommandMenuOnRightClick = True
        Me.grdMansioni.Size = New System.Drawing.Size(599, 432)
        Me.grdMansioni.TabIndex = 5
        Me.grdMansioni.TintSortColumn = True
        Me.grdMansioni.UseCompatibleStateImageBehavior = False
        Me.grdMansioni.UseCustomSelectionColors = True
        Me.grdMansioni.UseFiltering = True
        Me.grdMansioni.View = System.Windows.Forms.View.Details
        '
        'labMansioni
        '
        Me.labMansioni.AutoSize = True
        Me.labMansioni.Dock = System.Windows.Forms.DockStyle.Top
        Me.labMansioni.Location = New System.Drawing.Point(3, 3)
        Me.labMansioni.Name = "labMansioni"
        Me.labMansioni.Size = New System.Drawing.Size(283, 13)
        Me.labMansioni.TabIndex = 4
        Me.labMansioni.Text = "Seleziona le mansioni assegnate al dipendente in azienda:"
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(0, 48)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(642, 25)
        Me.barStatus.TabIndex = 9
        Me.barStatus.Text = "ToolStrip1"
        '
        'frmProDipendente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmProDipendente"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProDipendente"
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
        Me.panContatti.ResumeLayout(False)
        Me.panContatti.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P4.ResumeLayout(False)
        Me.P4.PerformLayout()
        CType(Me.grdMansioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panIndirizzi As System.Windows.Forms.GroupBox
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCognome As System.Windows.Forms.Label
    Friend WithEvents txtCognome As System.Windows.Forms.TextBox
    Friend WithEvents labNome As System.Windows.Forms.Label
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents panContatti As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labTel As System.Windows.Forms.Label
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents labFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents labEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents labCF As System.Windows.Forms.Label
    Friend WithEvents txtCF As System.Windows.Forms.TextBox
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents labLocalizzazione As System.Windows.Forms.Label
    Friend WithEvents comLocalizzazione As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDipendente
    Friend WithEvents labAziende As System.Windows.Forms.Label
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents labMansioni As System.Windows.Forms.Label
    Friend WithEvents grdMansioni As Jallavik.ADR.Forms.Helpers.ucGrdTipoMansioneDipendente
    Friend WithEvents barStatus As System.Windows.Forms.ToolStrip
End Class
End Namespace
