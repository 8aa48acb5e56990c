Namespace Nduja
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNdujaVersions
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panVerTop = New System.Windows.Forms.TableLayoutPanel()
        Me.buVerDemo = New System.Windows.Forms.Button()
        Me.opiVerAdd = New System.Windows.Forms.RadioButton()
        Me.opiVerEdi = New System.Windows.Forms.RadioButton()
        Me.opiVerDel = New System.Windows.Forms.RadioButton()
        Me.opiVerGET = New System.Windows.Forms.RadioButton()
        Me.cheVerProd = New System.Windows.Forms.CheckBox()
        Me.buVerOK = New System.Windows.Forms.Button()
        Me.panVer = New System.Windows.Forms.TableLayoutPanel()
        Me.labVerAuthentication = New System.Windows.Forms.Label()
        Me.txtVerAuthentication = New System.Windows.Forms.TextBox()
        Me.labVerVersion = New System.Windows.Forms.Label()
        Me.cheVerVERSIONE = New System.Windows.Forms.CheckBox()
        Me.txtVerVersion = New System.Windows.Forms.TextBox()
        Me.labVerFILENAME = New System.Windows.Forms.Label()
        Me.cheVerFILENAME = New System.Windows.Forms.CheckBox()
        Me.txtVerFILENAME = New System.Windows.Forms.TextBox()
        Me.labVerID_SOFTWARE = New System.Windows.Forms.Label()
        Me.cheVerID_SOFTWARE = New System.Windows.Forms.CheckBox()
        Me.txtVerID_SOFTWARE = New System.Windows.Forms.TextBox()
        Me.labVerVERSIONE_PUBBLICA = New System.Windows.Forms.Label()
        Me.cheVerVERSIONE_PUBBLICA = New System.Windows.Forms.CheckBox()
        Me.txtVerVERSIONE_PUBBLICA = New System.Windows.Forms.TextBox()
        Me.labVerTIPO_CONFIGURAZIONE = New System.Windows.Forms.Label()
        Me.cheVerTIPO_CONFIGURAZIONE = New System.Windows.Forms.CheckBox()
        Me.txtVerTIPO_CONFIGURAZIONE = New System.Windows.Forms.TextBox()
        Me.labVerDATA_RILASCIO = New System.Windows.Forms.Label()
        Me.cheVerDATA_RILASCIO = New System.Windows.Forms.CheckBox()
        Me.txtVerDATA_RILASCIO = New System.Windows.Forms.TextBox()
        Me.buVerDATA_RILASCIO = New System.Windows.Forms.Button()
        Me.labCHANGELOGit = New System.Windows.Forms.Label()
        Me.cheVerCHANGELOGit = New System.Windows.Forms.CheckBox()
        Me.txtVerCHANGELOGit = New System.Windows.Forms.TextBox()
        Me.labVerCHANGELOGen = New System.Windows.Forms.Label()
        Me.cheVerCHANGELOGen = New System.Windows.Forms.CheckBox()
        Me.txtVerCHANGELOGen = New System.Windows.Forms.TextBox()
        Me.labVerCRCAny = New System.Windows.Forms.Label()
        Me.cheVerCRCAny = New System.Windows.Forms.CheckBox()
        Me.buVerCRCAny = New System.Windows.Forms.Button()
        Me.labVerCRCx64 = New System.Windows.Forms.Label()
        Me.cheVerCRCx64 = New System.Windows.Forms.CheckBox()
        Me.buVerCRCx64 = New System.Windows.Forms.Button()
        Me.labVerCRCx86 = New System.Windows.Forms.Label()
        Me.cheVerCRCx86 = New System.Windows.Forms.CheckBox()
        Me.buVerCRCx86 = New System.Windows.Forms.Button()
        Me.txtVerOutput = New System.Windows.Forms.TextBox()
        Me.buVerConvertDate = New System.Windows.Forms.Button()
        Me.diaFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.panVerTop.SuspendLayout()
        Me.panVer.SuspendLayout()
        Me.SuspendLayout()
        '
        'panVerTop
        '
        Me.panVerTop.AutoSize = True
        Me.panVerTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panVerTop.ColumnCount = 8
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panVerTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVerTop.Controls.Add(Me.buVerDemo, 0, 0)
        Me.panVerTop.Controls.Add(Me.opiVerAdd, 1, 0)
        Me.panVerTop.Controls.Add(Me.opiVerEdi, 2, 0)
        Me.panVerTop.Controls.Add(Me.opiVerDel, 3, 0)
        Me.panVerTop.Controls.Add(Me.opiVerGET, 4, 0)
        Me.panVerTop.Controls.Add(Me.cheVerProd, 5, 0)
        Me.panVerTop.Controls.Add(Me.buVerOK, 7, 0)
        Me.panVerTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panVerTop.Location = New System.Drawing.Point(0, 0)
        Me.panVerTop.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panVerTop.Name = "panVerTop"
        Me.panVerTop.RowCount = 2
        Me.panVerTop.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panVerTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.panVerTop.Size = New System.Drawing.Size(936, 49)
        Me.panVerTop.TabIndex = 0
        '
        'buVerDemo
        '
        Me.buVerDemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerDemo.Location = New System.Drawing.Point(4, 5)
        Me.buVerDemo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.buVerDemo.Name = "buVerDemo"
        Me.buVerDemo.Size = New System.Drawing.Size(112, 37)
        Me.buVerDemo.TabIndex = 2
        Me.buVerDemo.Text = "Demo"
        Me.buVerDemo.UseVisualStyleBackColor = True
        '
        'opiVerAdd
        '
        Me.opiVerAdd.AutoSize = True
        Me.opiVerAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiVerAdd.Location = New System.Drawing.Point(124, 5)
        Me.opiVerAdd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.opiVerAdd.Name = "opiVerAdd"
        Me.opiVerAdd.Size = New System.Drawing.Size(69, 37)
        Me.opiVerAdd.TabIndex = 3
        Me.opiVerAdd.TabStop = True
        Me.opiVerAdd.Text = "ADD"
        Me.opiVerAdd.UseVisualStyleBackColor = True
        '
        'opiVerEdi
        '
        Me.opiVerEdi.AutoSize = True
        Me.opiVerEdi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiVerEdi.Location = New System.Drawing.Point(201, 5)
        Me.opiVerEdi.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.opiVerEdi.Name = "opiVerEdi"
        Me.opiVerEdi.Size = New System.Drawing.Size(62, 37)
        Me.opiVerEdi.TabIndex = 4
        Me.opiVerEdi.TabStop = True
        Me.opiVerEdi.Text = "EDI"
        Me.opiVerEdi.UseVisualStyleBackColor = True
        '
        'opiVerDel
        '
        Me.opiVerDel.AutoSize = True
        Me.opiVerDel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiVerDel.Location = New System.Drawing.Point(271, 5)
        Me.opiVerDel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.opiVerDel.Name = "opiVerDel"
        Me.opiVerDel.Size = New System.Drawing.Size(66, 37)
        Me.opiVerDel.TabIndex = 5
        Me.opiVerDel.TabStop = True
        Me.opiVerDel.Text = "DEL"
        Me.opiVerDel.UseVisualStyleBackColor = True
        '
        'opiVerGET
        '
        Me.opiVerGET.AutoSize = True
        Me.opiVerGET.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiVerGET.Location = New System.Drawing.Point(345, 5)
        Me.opiVerGET.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.opiVerGET.Name = "opiVerGET"
        Me.opiVerGET.Size = New System.Drawing.Size(67, 37)
        Me.opiVerGET.TabIndex = 8
        Me.opiVerGET.TabStop = True
        Me.opiVerGET.Text = "GET"
        Me.opiVerGET.UseVisualStyleBackColor = True
        '
        'cheVerProd
        '
        Me.cheVerProd.AutoSize = True
        Me.cheVerProd.Checked = True
        Me.cheVerProd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cheVerProd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerProd.Location = New System.Drawing.Point(420, 5)
        Me.cheVerProd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cheVerProd.Name = "cheVerProd"
        Me.cheVerProd.Size = New System.Drawing.Size(115, 37)
        Me.cheVerProd.TabIndex = 9
        Me.cheVerProd.Text = "Produzione"
        Me.cheVerProd.UseVisualStyleBackColor = True
        '
        'buVerOK
        '
        Me.buVerOK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerOK.Location = New System.Drawing.Point(725, 5)
        Me.buVerOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.buVerOK.Name = "buVerOK"
        Me.buVerOK.Size = New System.Drawing.Size(207, 37)
        Me.buVerOK.TabIndex = 10
        Me.buVerOK.Text = "ZZZ_NDUJA_001"
        Me.buVerOK.UseVisualStyleBackColor = True
        '
        'panVer
        '
        Me.panVer.ColumnCount = 6
        Me.panVer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.panVer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panVer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.panVer.Controls.Add(Me.labVerAuthentication, 0, 0)
        Me.panVer.Controls.Add(Me.txtVerAuthentication, 2, 0)
        Me.panVer.Controls.Add(Me.labVerVersion, 3, 0)
        Me.panVer.Controls.Add(Me.cheVerVERSIONE, 4, 0)
        Me.panVer.Controls.Add(Me.txtVerVersion, 5, 0)
        Me.panVer.Controls.Add(Me.labVerFILENAME, 0, 1)
        Me.panVer.Controls.Add(Me.cheVerFILENAME, 1, 1)
        Me.panVer.Controls.Add(Me.txtVerFILENAME, 2, 1)
        Me.panVer.Controls.Add(Me.labVerID_SOFTWARE, 3, 1)
        Me.panVer.Controls.Add(Me.cheVerID_SOFTWARE, 4, 1)
        Me.panVer.Controls.Add(Me.txtVerID_SOFTWARE, 5, 1)
        Me.panVer.Controls.Add(Me.labVerVERSIONE_PUBBLICA, 0, 2)
        Me.panVer.Controls.Add(Me.cheVerVERSIONE_PUBBLICA, 1, 2)
        Me.panVer.Controls.Add(Me.txtVerVERSIONE_PUBBLICA, 2, 2)
        Me.panVer.Controls.Add(Me.labVerTIPO_CONFIGURAZIONE, 3, 2)
        Me.panVer.Controls.Add(Me.cheVerTIPO_CONFIGURAZIONE, 4, 2)
        Me.panVer.Controls.Add(Me.txtVerTIPO_CONFIGURAZIONE, 5, 2)
        Me.panVer.Controls.Add(Me.labVerDATA_RILASCIO, 0, 3)
        Me.panVer.Controls.Add(Me.cheVerDATA_RILASCIO, 1, 3)
        Me.panVer.Controls.Add(Me.txtVerDATA_RILASCIO, 2, 3)
        Me.panVer.Controls.Add(Me.buVerDATA_RILASCIO, 5, 3)
        Me.panVer.Controls.Add(Me.labCHANGELOGit, 0, 4)
        Me.panVer.Controls.Add(Me.cheVerCHANGELOGit, 1, 4)
        Me.panVer.Controls.Add(Me.txtVerCHANGELOGit, 2, 4)
        Me.panVer.Controls.Add(Me.labVerCHANGELOGen, 0, 5)
        Me.panVer.Controls.Add(Me.cheVerCHANGELOGen, 1, 5)
        Me.panVer.Controls.Add(Me.txtVerCHANGELOGen, 2, 5)
        Me.panVer.Controls.Add(Me.labVerCRCAny, 3, 4)
        Me.panVer.Controls.Add(Me.cheVerCRCAny, 4, 4)
        Me.panVer.Controls.Add(Me.buVerCRCAny, 5, 4)
        Me.panVer.Controls.Add(Me.labVerCRCx64, 3, 5)
        Me.panVer.Controls.Add(Me.cheVerCRCx64, 4, 5)
        Me.panVer.Controls.Add(Me.buVerCRCx64, 5, 5)
        Me.panVer.Controls.Add(Me.labVerCRCx86, 3, 6)
        Me.panVer.Controls.Add(Me.cheVerCRCx86, 4, 6)
        Me.panVer.Controls.Add(Me.buVerCRCx86, 5, 6)
        Me.panVer.Controls.Add(Me.txtVerOutput, 0, 7)
        Me.panVer.Controls.Add(Me.buVerConvertDate, 3, 3)
        Me.panVer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panVer.Location = New System.Drawing.Point(0, 49)
        Me.panVer.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panVer.Name = "panVer"
        Me.panVer.RowCount = 8
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panVer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.panVer.Size = New System.Drawing.Size(936, 629)
        Me.panVer.TabIndex = 7
        '
        'labVerAuthentication
        '
        Me.labVerAuthentication.AutoSize = True
        Me.panVer.SetColumnSpan(Me.labVerAuthentication, 2)
        Me.labVerAuthentication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerAuthentication.Location = New System.Drawing.Point(2, 2)
        Me.labVerAuthentication.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerAuthentication.Name = "labVerAuthentication"
        Me.labVerAuthentication.Size = New System.Drawing.Size(142, 26)
        Me.labVerAuthentication.TabIndex = 0
        Me.labVerAuthentication.Text = "Authentication:"
        Me.labVerAuthentication.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVerAuthentication
        '
        Me.txtVerAuthentication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerAuthentication.Location = New System.Drawing.Point(148, 2)
        Me.txtVerAuthentication.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerAuthentication.Name = "txtVerAuthentication"
        Me.txtVerAuthentication.Size = New System.Drawing.Size(448, 26)
        Me.txtVerAuthentication.TabIndex = 1
        '
        'labVerVersion
        '
        Me.labVerVersion.AutoSize = True
        Me.labVerVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerVersion.Location = New System.Drawing.Point(600, 2)
        Me.labVerVersion.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerVersion.Name = "labVerVersion"
        Me.labVerVersion.Size = New System.Drawing.Size(69, 26)
        Me.labVerVersion.TabIndex = 2
        Me.labVerVersion.Text = "Version:"
        Me.labVerVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerVERSIONE
        '
        Me.cheVerVERSIONE.AutoSize = True
        Me.cheVerVERSIONE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerVERSIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerVERSIONE.Location = New System.Drawing.Point(673, 2)
        Me.cheVerVERSIONE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerVERSIONE.Name = "cheVerVERSIONE"
        Me.cheVerVERSIONE.Size = New System.Drawing.Size(67, 26)
        Me.cheVerVERSIONE.TabIndex = 2
        Me.cheVerVERSIONE.UseVisualStyleBackColor = True
        '
        'txtVerVersion
        '
        Me.txtVerVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerVersion.Location = New System.Drawing.Point(744, 2)
        Me.txtVerVersion.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerVersion.MaxLength = 15
        Me.txtVerVersion.Name = "txtVerVersion"
        Me.txtVerVersion.Size = New System.Drawing.Size(190, 26)
        Me.txtVerVersion.TabIndex = 3
        '
        'labVerFILENAME
        '
        Me.labVerFILENAME.AutoSize = True
        Me.labVerFILENAME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerFILENAME.Location = New System.Drawing.Point(2, 32)
        Me.labVerFILENAME.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerFILENAME.Name = "labVerFILENAME"
        Me.labVerFILENAME.Size = New System.Drawing.Size(116, 26)
        Me.labVerFILENAME.TabIndex = 4
        Me.labVerFILENAME.Text = "FILENAME:"
        Me.labVerFILENAME.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerFILENAME
        '
        Me.cheVerFILENAME.AutoSize = True
        Me.cheVerFILENAME.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerFILENAME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerFILENAME.Location = New System.Drawing.Point(122, 32)
        Me.cheVerFILENAME.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerFILENAME.Name = "cheVerFILENAME"
        Me.cheVerFILENAME.Size = New System.Drawing.Size(22, 26)
        Me.cheVerFILENAME.TabIndex = 4
        Me.cheVerFILENAME.UseVisualStyleBackColor = True
        '
        'txtVerFILENAME
        '
        Me.txtVerFILENAME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerFILENAME.Location = New System.Drawing.Point(148, 32)
        Me.txtVerFILENAME.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerFILENAME.MaxLength = 255
        Me.txtVerFILENAME.Name = "txtVerFILENAME"
        Me.txtVerFILENAME.Size = New System.Drawing.Size(448, 26)
        Me.txtVerFILENAME.TabIndex = 5
        '
        'labVerID_SOFTWARE
        '
        Me.labVerID_SOFTWARE.AutoSize = True
        Me.labVerID_SOFTWARE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerID_SOFTWARE.Location = New System.Drawing.Point(600, 32)
        Me.labVerID_SOFTWARE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerID_SOFTWARE.Name = "labVerID_SOFTWARE"
        Me.labVerID_SOFTWARE.Size = New System.Drawing.Size(69, 26)
        Me.labVerID_SOFTWARE.TabIndex = 7
        Me.labVerID_SOFTWARE.Text = "ID_S:"
        Me.labVerID_SOFTWARE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerID_SOFTWARE
        '
        Me.cheVerID_SOFTWARE.AutoSize = True
        Me.cheVerID_SOFTWARE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerID_SOFTWARE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerID_SOFTWARE.Location = New System.Drawing.Point(673, 32)
        Me.cheVerID_SOFTWARE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerID_SOFTWARE.Name = "cheVerID_SOFTWARE"
        Me.cheVerID_SOFTWARE.Size = New System.Drawing.Size(67, 26)
        Me.cheVerID_SOFTWARE.TabIndex = 6
        Me.cheVerID_SOFTWARE.UseVisualStyleBackColor = True
        '
        'txtVerID_SOFTWARE
        '
        Me.txtVerID_SOFTWARE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerID_SOFTWARE.Location = New System.Drawing.Point(744, 32)
        Me.txtVerID_SOFTWARE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerID_SOFTWARE.Name = "txtVerID_SOFTWARE"
        Me.txtVerID_SOFTWARE.Size = New System.Drawing.Size(190, 26)
        Me.txtVerID_SOFTWARE.TabIndex = 7
        '
        'labVerVERSIONE_PUBBLICA
        '
        Me.labVerVERSIONE_PUBBLICA.AutoSize = True
        Me.labVerVERSIONE_PUBBLICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerVERSIONE_PUBBLICA.Location = New System.Drawing.Point(2, 62)
        Me.labVerVERSIONE_PUBBLICA.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerVERSIONE_PUBBLICA.Name = "labVerVERSIONE_PUBBLICA"
        Me.labVerVERSIONE_PUBBLICA.Size = New System.Drawing.Size(116, 26)
        Me.labVerVERSIONE_PUBBLICA.TabIndex = 10
        Me.labVerVERSIONE_PUBBLICA.Text = "V_PUBBLICA:"
        Me.labVerVERSIONE_PUBBLICA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerVERSIONE_PUBBLICA
        '
        Me.cheVerVERSIONE_PUBBLICA.AutoSize = True
        Me.cheVerVERSIONE_PUBBLICA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerVERSIONE_PUBBLICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerVERSIONE_PUBBLICA.Location = New System.Drawing.Point(122, 62)
        Me.cheVerVERSIONE_PUBBLICA.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerVERSIONE_PUBBLICA.Name = "cheVerVERSIONE_PUBBLICA"
        Me.cheVerVERSIONE_PUBBLICA.Size = New System.Drawing.Size(22, 26)
        Me.cheVerVERSIONE_PUBBLICA.TabIndex = 8
        Me.cheVerVERSIONE_PUBBLICA.UseVisualStyleBackColor = True
        '
        'txtVerVERSIONE_PUBBLICA
        '
        Me.txtVerVERSIONE_PUBBLICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerVERSIONE_PUBBLICA.Location = New System.Drawing.Point(148, 62)
        Me.txtVerVERSIONE_PUBBLICA.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerVERSIONE_PUBBLICA.MaxLength = 50
        Me.txtVerVERSIONE_PUBBLICA.Name = "txtVerVERSIONE_PUBBLICA"
        Me.txtVerVERSIONE_PUBBLICA.Size = New System.Drawing.Size(448, 26)
        Me.txtVerVERSIONE_PUBBLICA.TabIndex = 9
        '
        'labVerTIPO_CONFIGURAZIONE
        '
        Me.labVerTIPO_CONFIGURAZIONE.AutoSize = True
        Me.labVerTIPO_CONFIGURAZIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerTIPO_CONFIGURAZIONE.Location = New System.Drawing.Point(600, 62)
        Me.labVerTIPO_CONFIGURAZIONE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerTIPO_CONFIGURAZIONE.Name = "labVerTIPO_CONFIGURAZIONE"
        Me.labVerTIPO_CONFIGURAZIONE.Size = New System.Drawing.Size(69, 26)
        Me.labVerTIPO_CONFIGURAZIONE.TabIndex = 13
        Me.labVerTIPO_CONFIGURAZIONE.Text = "TIPO_C:"
        Me.labVerTIPO_CONFIGURAZIONE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerTIPO_CONFIGURAZIONE
        '
        Me.cheVerTIPO_CONFIGURAZIONE.AutoSize = True
        Me.cheVerTIPO_CONFIGURAZIONE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerTIPO_CONFIGURAZIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerTIPO_CONFIGURAZIONE.Location = New System.Drawing.Point(673, 62)
        Me.cheVerTIPO_CONFIGURAZIONE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerTIPO_CONFIGURAZIONE.Name = "cheVerTIPO_CONFIGURAZIONE"
        Me.cheVerTIPO_CONFIGURAZIONE.Size = New System.Drawing.Size(67, 26)
        Me.cheVerTIPO_CONFIGURAZIONE.TabIndex = 10
        Me.cheVerTIPO_CONFIGURAZIONE.UseVisualStyleBackColor = True
        '
        'txtVerTIPO_CONFIGURAZIONE
        '
        Me.txtVerTIPO_CONFIGURAZIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerTIPO_CONFIGURAZIONE.Location = New System.Drawing.Point(744, 62)
        Me.txtVerTIPO_CONFIGURAZIONE.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerTIPO_CONFIGURAZIONE.MaxLength = 5
        Me.txtVerTIPO_CONFIGURAZIONE.Name = "txtVerTIPO_CONFIGURAZIONE"
        Me.txtVerTIPO_CONFIGURAZIONE.Size = New System.Drawing.Size(190, 26)
        Me.txtVerTIPO_CONFIGURAZIONE.TabIndex = 11
        '
        'labVerDATA_RILASCIO
        '
        Me.labVerDATA_RILASCIO.AutoSize = True
        Me.labVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerDATA_RILASCIO.Location = New System.Drawing.Point(2, 92)
        Me.labVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerDATA_RILASCIO.Name = "labVerDATA_RILASCIO"
        Me.labVerDATA_RILASCIO.Size = New System.Drawing.Size(116, 40)
        Me.labVerDATA_RILASCIO.TabIndex = 19
        Me.labVerDATA_RILASCIO.Text = "D_RILASCIO:"
        Me.labVerDATA_RILASCIO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerDATA_RILASCIO
        '
        Me.cheVerDATA_RILASCIO.AutoSize = True
        Me.cheVerDATA_RILASCIO.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerDATA_RILASCIO.Location = New System.Drawing.Point(122, 92)
        Me.cheVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerDATA_RILASCIO.Name = "cheVerDATA_RILASCIO"
        Me.cheVerDATA_RILASCIO.Size = New System.Drawing.Size(22, 40)
        Me.cheVerDATA_RILASCIO.TabIndex = 12
        Me.cheVerDATA_RILASCIO.UseVisualStyleBackColor = True
        '
        'txtVerDATA_RILASCIO
        '
        Me.txtVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerDATA_RILASCIO.Location = New System.Drawing.Point(148, 92)
        Me.txtVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerDATA_RILASCIO.MaxLength = 30
        Me.txtVerDATA_RILASCIO.Name = "txtVerDATA_RILASCIO"
        Me.txtVerDATA_RILASCIO.Size = New System.Drawing.Size(448, 26)
        Me.txtVerDATA_RILASCIO.TabIndex = 13
        '
        'buVerDATA_RILASCIO
        '
        Me.buVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerDATA_RILASCIO.Location = New System.Drawing.Point(744, 92)
        Me.buVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.buVerDATA_RILASCIO.Name = "buVerDATA_RILASCIO"
        Me.buVerDATA_RILASCIO.Size = New System.Drawing.Size(190, 40)
        Me.buVerDATA_RILASCIO.TabIndex = 14
        Me.buVerDATA_RILASCIO.Text = "DATA_RILASCIO"
        Me.buVerDATA_RILASCIO.UseVisualStyleBackColor = True
        '
        'labCHANGELOGit
        '
        Me.labCHANGELOGit.AutoSize = True
        Me.labCHANGELOGit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCHANGELOGit.Location = New System.Drawing.Point(2, 136)
        Me.labCHANGELOGit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labCHANGELOGit.Name = "labCHANGELOGit"
        Me.labCHANGELOGit.Size = New System.Drawing.Size(116, 87)
        Me.labCHANGELOGit.TabIndex = 17
        Me.labCHANGELOGit.Text = "CHANGELOG:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(it)"
        Me.labCHANGELOGit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCHANGELOGit
        '
        Me.cheVerCHANGELOGit.AutoSize = True
        Me.cheVerCHANGELOGit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCHANGELOGit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCHANGELOGit.Location = New System.Drawing.Point(122, 136)
        Me.cheVerCHANGELOGit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerCHANGELOGit.Name = "cheVerCHANGELOGit"
        Me.cheVerCHANGELOGit.Size = New System.Drawing.Size(22, 87)
        Me.cheVerCHANGELOGit.TabIndex = 15
        Me.cheVerCHANGELOGit.UseVisualStyleBackColor = True
        '
        'txtVerCHANGELOGit
        '
        Me.txtVerCHANGELOGit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerCHANGELOGit.Location = New System.Drawing.Point(148, 136)
        Me.txtVerCHANGELOGit.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerCHANGELOGit.Multiline = True
        Me.txtVerCHANGELOGit.Name = "txtVerCHANGELOGit"
        Me.txtVerCHANGELOGit.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerCHANGELOGit.Size = New System.Drawing.Size(448, 87)
        Me.txtVerCHANGELOGit.TabIndex = 16
        '
        'labVerCHANGELOGen
        '
        Me.labVerCHANGELOGen.AutoSize = True
        Me.labVerCHANGELOGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCHANGELOGen.Location = New System.Drawing.Point(2, 227)
        Me.labVerCHANGELOGen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerCHANGELOGen.Name = "labVerCHANGELOGen"
        Me.labVerCHANGELOGen.Size = New System.Drawing.Size(116, 87)
        Me.labVerCHANGELOGen.TabIndex = 31
        Me.labVerCHANGELOGen.Text = "CHANGELOG:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(en)"
        Me.labVerCHANGELOGen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCHANGELOGen
        '
        Me.cheVerCHANGELOGen.AutoSize = True
        Me.cheVerCHANGELOGen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCHANGELOGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCHANGELOGen.Location = New System.Drawing.Point(122, 227)
        Me.cheVerCHANGELOGen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerCHANGELOGen.Name = "cheVerCHANGELOGen"
        Me.cheVerCHANGELOGen.Size = New System.Drawing.Size(22, 87)
        Me.cheVerCHANGELOGen.TabIndex = 17
        Me.cheVerCHANGELOGen.UseVisualStyleBackColor = True
        '
        'txtVerCHANGELOGen
        '
        Me.txtVerCHANGELOGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerCHANGELOGen.Location = New System.Drawing.Point(148, 227)
        Me.txtVerCHANGELOGen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerCHANGELOGen.Multiline = True
        Me.txtVerCHANGELOGen.Name = "txtVerCHANGELOGen"
        Me.txtVerCHANGELOGen.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerCHANGELOGen.Size = New System.Drawing.Size(448, 87)
        Me.txtVerCHANGELOGen.TabIndex = 18
        '
        'labVerCRCAny
        '
        Me.labVerCRCAny.AutoSize = True
        Me.labVerCRCAny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCRCAny.Location = New System.Drawing.Point(600, 136)
        Me.labVerCRCAny.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerCRCAny.Name = "labVerCRCAny"
        Me.labVerCRCAny.Size = New System.Drawing.Size(69, 87)
        Me.labVerCRCAny.TabIndex = 25
        Me.labVerCRCAny.Text = "CRC:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Any)"
        Me.labVerCRCAny.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCRCAny
        '
        Me.cheVerCRCAny.AutoSize = True
        Me.cheVerCRCAny.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCRCAny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCRCAny.Location = New System.Drawing.Point(673, 136)
        Me.cheVerCRCAny.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerCRCAny.Name = "cheVerCRCAny"
        Me.cheVerCRCAny.Size = New System.Drawing.Size(67, 87)
        Me.cheVerCRCAny.TabIndex = 19
        Me.cheVerCRCAny.UseVisualStyleBackColor = True
        '
        'buVerCRCAny
        '
        Me.buVerCRCAny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerCRCAny.Location = New System.Drawing.Point(744, 136)
        Me.buVerCRCAny.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.buVerCRCAny.Name = "buVerCRCAny"
        Me.buVerCRCAny.Size = New System.Drawing.Size(190, 87)
        Me.buVerCRCAny.TabIndex = 20
        Me.buVerCRCAny.Text = "Any"
        Me.buVerCRCAny.UseVisualStyleBackColor = True
        '
        'labVerCRCx64
        '
        Me.labVerCRCx64.AutoSize = True
        Me.labVerCRCx64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCRCx64.Location = New System.Drawing.Point(600, 227)
        Me.labVerCRCx64.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.labVerCRCx64.Name = "labVerCRCx64"
        Me.labVerCRCx64.Size = New System.Drawing.Size(69, 87)
        Me.labVerCRCx64.TabIndex = 28
        Me.labVerCRCx64.Text = "CRC:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(x64)"
        Me.labVerCRCx64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCRCx64
        '
        Me.cheVerCRCx64.AutoSize = True
        Me.cheVerCRCx64.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCRCx64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCRCx64.Location = New System.Drawing.Point(673, 227)
        Me.cheVerCRCx64.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerCRCx64.Name = "cheVerCRCx64"
        Me.cheVerCRCx64.Size = New System.Drawing.Size(67, 87)
        Me.cheVerCRCx64.TabIndex = 21
        Me.cheVerCRCx64.UseVisualStyleBackColor = True
        '
        'buVerCRCx64
        '
        Me.buVerCRCx64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerCRCx64.Location = New System.Drawing.Point(744, 227)
        Me.buVerCRCx64.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.buVerCRCx64.Name = "buVerCRCx64"
        Me.buVerCRCx64.Size = New System.Drawing.Size(190, 87)
        Me.buVerCRCx64.TabIndex = 22
        Me.buVerCRCx64.Text = "x64"
        Me.buVerCRCx64.UseVisualStyleBackColor = True
        '
        'labVerCRCx86
        '
        Me.labVerCRCx86.AutoSize = True
        Me.labVerCRCx86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCRCx86.Location = New System.Drawing.Point(602, 316)
        Me.labVerCRCx86.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labVerCRCx86.Name = "labVerCRCx86"
        Me.labVerCRCx86.Size = New System.Drawing.Size(65, 39)
        Me.labVerCRCx86.TabIndex = 22
        Me.labVerCRCx86.Text = "(x86):"
        Me.labVerCRCx86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCRCx86
        '
        Me.cheVerCRCx86.AutoSize = True
        Me.cheVerCRCx86.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCRCx86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCRCx86.Location = New System.Drawing.Point(673, 318)
        Me.cheVerCRCx86.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheVerCRCx86.Name = "cheVerCRCx86"
        Me.cheVerCRCx86.Size = New System.Drawing.Size(67, 35)
        Me.cheVerCRCx86.TabIndex = 23
        Me.cheVerCRCx86.UseVisualStyleBackColor = True
        '
        'buVerCRCx86
        '
        Me.buVerCRCx86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerCRCx86.Enabled = False
        Me.buVerCRCx86.Location = New System.Drawing.Point(744, 318)
        Me.buVerCRCx86.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.buVerCRCx86.Name = "buVerCRCx86"
        Me.buVerCRCx86.Size = New System.Drawing.Size(190, 35)
        Me.buVerCRCx86.TabIndex = 24
        Me.buVerCRCx86.Text = "x86"
        Me.buVerCRCx86.UseVisualStyleBackColor = True
        '
        'txtVerOutput
        '
        Me.panVer.SetColumnSpan(Me.txtVerOutput, 6)
        Me.txtVerOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerOutput.Location = New System.Drawing.Point(2, 357)
        Me.txtVerOutput.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtVerOutput.Multiline = True
        Me.txtVerOutput.Name = "txtVerOutput"
        Me.txtVerOutput.ReadOnly = True
        Me.txtVerOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerOutput.Size = New System.Drawing.Size(932, 270)
        Me.txtVerOutput.TabIndex = 25
        '
        'buVerConvertDate
        '
        Me.panVer.SetColumnSpan(Me.buVerConvertDate, 2)
        Me.buVerConvertDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerConvertDate.Location = New System.Drawing.Point(600, 92)
        Me.buVerConvertDate.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.buVerConvertDate.Name = "buVerConvertDate"
        Me.buVerConvertDate.Size = New System.Drawing.Size(140, 40)
        Me.buVerConvertDate.TabIndex = 32
        Me.buVerConvertDate.Text = "Convert"
        Me.buVerConvertDate.UseVisualStyleBackColor = True
        '
        'frmNdujaVersions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 678)
        Me.Controls.Add(Me.panVer)
        Me.Controls.Add(Me.panVerTop)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(949, 708)
        Me.Name = "frmNdujaVersions"
        Me.Text = "Gestione versioni 'Nduja"
        Me.panVerTop.ResumeLayout(False)
        Me.panVerTop.PerformLayout()
        Me.panVer.ResumeLayout(False)
        Me.panVer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panVerTop As TableLayoutPanel
    Friend WithEvents buVerDemo As Button
    Friend WithEvents opiVerAdd As RadioButton
    Friend WithEvents opiVerEdi As RadioButton
    Friend WithEvents opiVerDel As RadioButton
    Friend WithEvents opiVerGET As RadioButton
    Friend WithEvents cheVerProd As CheckBox
    Friend WithEvents buVerOK As Button
    Friend WithEvents panVer As TableLayoutPanel
    Friend WithEvents labVerAuthentication As Label
    Friend WithEvents txtVerAuthentication As TextBox
    Friend WithEvents labVerVersion As Label
    Friend WithEvents cheVerVERSIONE As CheckBox
    Friend WithEvents txtVerVersion As TextBox
    Friend WithEvents labVerFILENAME As Label
    Friend WithEvents cheVerFILENAME As CheckBox
    Friend WithEvents txtVerFILENAME As TextBox
    Friend WithEvents labVerID_SOFTWARE As Label
    Friend WithEvents cheVerID_SOFTWARE As CheckBox
    Friend WithEvents txtVerID_SOFTWARE As TextBox
    Friend WithEvents labVerVERSIONE_PUBBLICA As Label
    Friend WithEvents cheVerVERSIONE_PUBBLICA As CheckBox
    Friend WithEvents txtVerVERSIONE_PUBBLICA As TextBox
    Friend WithEvents labVerTIPO_CONFIGURAZIONE As Label
    Friend WithEvents cheVerTIPO_CONFIGURAZIONE As CheckBox
    Friend WithEvents txtVerTIPO_CONFIGURAZIONE As TextBox
    Friend WithEvents labVerDATA_RILASCIO As Label
    Friend WithEvents cheVerDATA_RILASCIO As CheckBox
    Friend WithEvents txtVerDATA_RILASCIO As TextBox
    Friend WithEvents buVerDATA_RILASCIO As Button
    Friend WithEvents labCHANGELOGit As Label
    Friend WithEvents cheVerCHANGELOGit As CheckBox
    Friend WithEvents txtVerCHANGELOGit As TextBox
    Friend WithEvents labVerCHANGELOGen As Label
    Friend WithEvents cheVerCHANGELOGen As CheckBox
    Friend WithEvents txtVerCHANGELOGen As TextBox
    Friend WithEvents labVerCRCAny As Label
    Friend WithEvents cheVerCRCAny As CheckBox
    Friend WithEvents buVerCRCAny As Button
    Friend WithEvents labVerCRCx64 As Label
    Friend WithEvents cheVerCRCx64 As CheckBox
    Friend WithEvents buVerCRCx64 As Button
    Friend WithEvents labVerCRCx86 As Label
    Friend WithEvents cheVerCRCx86 As CheckBox
    Friend WithEvents buVerCRCx86 As Button
    Friend WithEvents txtVerOutput As TextBox
    Friend WithEvents buVerConvertDate As Button
    Friend WithEvents diaFolder As FolderBrowserDialog
End Class
End Namespace
