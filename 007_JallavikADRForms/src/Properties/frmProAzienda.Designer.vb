Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmProAzienda
    Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProAzienda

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
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labNomeImpresa = New System.Windows.Forms.Label()
        Me.txtNomeImpresa = New System.Windows.Forms.TextBox()
        Me.labCapoImpresa = New System.Windows.Forms.Label()
        Me.txtCapoImpresa = New System.Windows.Forms.TextBox()
        Me.labPIVA = New System.Windows.Forms.Label()
        Me.txtPIVA = New System.Windows.Forms.TextBox()
        Me.labMTCT = New System.Windows.Forms.Label()
        Me.txtMTCT = New System.Windows.Forms.TextBox()
        Me.labTel = New System.Windows.Forms.Label()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.labFax = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.labEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.labSito = New System.Windows.Forms.Label()
        Me.txtSito = New System.Windows.Forms.TextBox()
        Me.panIndirizzi = New System.Windows.Forms.GroupBox()
        Me.panContatti = New System.Windows.Forms.TableLayoutPanel()
        Me.barStatus = New System.Windows.Forms.ToolStrip()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panContatti.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.Size = New System.Drawing.Size(642, 48)
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 73)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(3)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Size = New System.Drawing.Size(642, 608)
        Me.panMain.TabIndex = 7
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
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
        Me.panP1.Controls.Add(Me.panIndirizzi, 0, 1)
        Me.panP1.Controls.Add(Me.panContatti, 0, 2)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(3, 3)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 3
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
        Me.panCI.Controls.Add(Me.labNomeImpresa, 0, 0)
        Me.panCI.Controls.Add(Me.txtNomeImpresa, 1, 0)
        Me.panCI.Controls.Add(Me.labCapoImpresa, 0, 1)
        Me.panCI.Controls.Add(Me.txtCapoImpresa, 1, 1)
        Me.panCI.Controls.Add(Me.labPIVA, 0, 2)
        Me.panCI.Controls.Add(Me.txtPIVA, 1, 2)
        Me.panCI.Controls.Add(Me.labMTCT, 2, 2)
        Me.panCI.Controls.Add(Me.txtMTCT, 3, 2)
        Me.panCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCI.Margin = New System.Windows.Forms.Padding(0)
        Me.panCI.Name = "panCI"
        Me.panCI.RowCount = 3
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.Size = New System.Drawing.Size(616, 81)
        Me.panCI.TabIndex = 0
        '
        'labNomeImpresa
        '
        Me.labNomeImpresa.AutoSize = True
        Me.labNomeImpresa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labNomeImpresa.Name = "labNomeImpresa"
        Me.labNomeImpresa.Size = New System.Drawing.Size(120, 27)
        Me.labNomeImpresa.TabIndex = 0
        Me.labNomeImpresa.Text = "Impresa:"
        Me.labNomeImpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNomeImpresa
        '
        Me.panCI.SetColumnSpan(Me.txtNomeImpresa, 3)
        Me.txtNomeImpresa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNomeImpresa.MaxLength = 100
        Me.txtNomeImpresa.Name = "txtNomeImpresa"
        Me.txtNomeImpresa.Size = New System.Drawing.Size(250, 21)
        Me.txtNomeImpresa.TabIndex = 1
        Me.txtNomeImpresa.Tag = "NomeImpresa"
        '
        'labCapoImpresa
        '
        Me.labCapoImpresa.AutoSize = True
        Me.labCapoImpresa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCapoImpresa.Name = "labCapoImpresa"
        Me.labCapoImpresa.Size = New System.Drawing.Size(120, 27)
        Me.labCapoImpresa.TabIndex = 2
        Me.labCapoImpresa.Text = "Legale rappresentante:"
        Me.labCapoImpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCapoImpresa
        '
        Me.panCI.SetColumnSpan(Me.txtCapoImpresa, 3)
        Me.txtCapoImpresa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCapoImpresa.MaxLength = 255
        Me.txtCapoImpresa.Name = "txtCapoImpresa"
        Me.txtCapoImpresa.Size = New System.Drawing.Size(250, 21)
        Me.txtCapoImpresa.TabIndex = 3
        Me.txtCapoImpresa.Tag = "CapoImpresa"
        '
        'labPIVA
        '
        Me.labPIVA.AutoSize = True
        Me.labPIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labPIVA.Name = "labPIVA"
        Me.labPIVA.Size = New System.Drawing.Size(120, 27)
        Me.labPIVA.TabIndex = 4
        Me.labPIVA.Text = "P. IVA:"
        Me.labPIVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPIVA
        '
        Me.txtPIVA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPIVA.MaxLength = 11
        Me.txtPIVA.Name = "txtPIVA"
        Me.txtPIVA.Size = New System.Drawing.Size(250, 21)
        Me.txtPIVA.TabIndex = 5
        Me.txtPIVA.Tag = "PIVA"
        '
        'labMTCT
        '
        Me.labMTCT.AutoSize = True
        Me.labMTCT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labMTCT.Name = "labMTCT"
        Me.labMTCT.Size = New System.Drawing.Size(120, 27)
        Me.labMTCT.TabIndex = 6
        Me.labMTCT.Text = "Iscrizione M.C.T.C.:"
        Me.labMTCT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMTCT
        '
        Me.txtMTCT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMTCT.MaxLength = 50
        Me.txtMTCT.Name = "txtMTCT"
        Me.txtMTCT.Size = New System.Drawing.Size(250, 21)
        Me.txtMTCT.TabIndex = 7
        Me.txtMTCT.Tag = "MTCT"
        '
        'panIndirizzi
        '
        Me.panIndirizzi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panIndirizzi.Name = "panIndirizzi"
        Me.panIndirizzi.Size = New System.Drawing.Size(610, 322)
        Me.panIndirizzi.TabIndex = 1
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
        Me.panContatti.Margin = New System.Windows.Forms.Padding(0)
        Me.panContatti.Name = "panContatti"
        Me.panContatti.RowCount = 3
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panContatti.Size = New System.Drawing.Size(616, 81)
        Me.panContatti.TabIndex = 2
        '
        'labTel
        '
        Me.labTel.AutoSize = True
        Me.labTel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTel.Name = "labTel"
        Me.labTel.Size = New System.Drawing.Size(120, 27)
        Me.labTel.TabIndex = 0
        Me.labTel.Text = "Tel.:"
        Me.labTel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTel
        '
        Me.txtTel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTel.MaxLength = 50
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(250, 21)
        Me.txtTel.TabIndex = 1
        Me.txtTel.Tag = "Tel"
        '
        'labFax
        '
        Me.labFax.AutoSize = True
        Me.labFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labFax.Name = "labFax"
        Me.labFax.Size = New System.Drawing.Size(120, 27)
        Me.labFax.TabIndex = 2
        Me.labFax.Text = "Fax:"
        Me.labFax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(250, 21)
        Me.txtFax.TabIndex = 3
        Me.txtFax.Tag = "Fax"
        '
        'labEmail
        '
        Me.labEmail.AutoSize = True
        Me.labEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEmail.Name = "labEmail"
        Me.labEmail.Size = New System.Drawing.Size(120, 27)
        Me.labEmail.TabIndex = 4
        Me.labEmail.Text = "E-mail:"
        Me.labEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.panContatti.SetColumnSpan(Me.txtEmail, 3)
        Me.txtEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(250, 21)
        Me.txtEmail.TabIndex = 5
        Me.txtEmail.Tag = "Email"
        '
        'labSito
        '
        Me.labSito.AutoSize = True
        Me.labSito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSito.Name = "labSito"
        Me.labSito.Size = New System.Drawing.Size(120, 27)
        Me.labSito.TabIndex = 6
        Me.labSito.Text = "Sito web:"
        Me.labSito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSito
        '
        Me.panContatti.SetColumnSpan(Me.txtSito, 3)
        Me.txtSito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSito.MaxLength = 255
        Me.txtSito.Name = "txtSito"
        Me.txtSito.Size = New System.Drawing.Size(250, 21)
        Me.txtSito.TabIndex = 7
        Me.txtSito.Tag = "Sito"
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
        'frmProAzienda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 681)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmProAzienda"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProAzienda"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panIndirizzi As System.Windows.Forms.GroupBox
    Friend WithEvents panContatti As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labNomeImpresa As System.Windows.Forms.Label
    Friend WithEvents txtNomeImpresa As System.Windows.Forms.TextBox
    Friend WithEvents labCapoImpresa As System.Windows.Forms.Label
    Friend WithEvents txtCapoImpresa As System.Windows.Forms.TextBox
    Friend WithEvents labPIVA As System.Windows.Forms.Label
    Friend WithEvents txtPIVA As System.Windows.Forms.TextBox
    Friend WithEvents labMTCT As System.Windows.Forms.Label
    Friend WithEvents txtMTCT As System.Windows.Forms.TextBox
    Friend WithEvents labTel As System.Windows.Forms.Label
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents labFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents labEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents labSito As System.Windows.Forms.Label
    Friend WithEvents txtSito As System.Windows.Forms.TextBox
    Friend WithEvents barStatus As System.Windows.Forms.ToolStrip
End Class
End Namespace
