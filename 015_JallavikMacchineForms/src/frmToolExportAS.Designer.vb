<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolExportAS
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolExportAS))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labCampo = New System.Windows.Forms.Label()
        Me.comCampo = New System.Windows.Forms.ComboBox()
        Me.labNomeFile = New System.Windows.Forms.Label()
        Me.txtNomeFile = New System.Windows.Forms.TextBox()
        Me.cheOpen = New System.Windows.Forms.CheckBox()
        Me.buScegli = New System.Windows.Forms.Button()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.bsLocaleTipo = New System.Windows.Forms.BindingSource(Me.components)
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Location = New System.Drawing.Point(0, 0)
        Me.panTitolo.Name = "panTitolo"
        Me.panTitolo.Size = New System.Drawing.Size(444, 45)
        Me.panTitolo.TabIndex = 9
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labJunk.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.labJunk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labJunk.Location = New System.Drawing.Point(45, 0)
        Me.labJunk.Name = "labJunk"
        Me.labJunk.Size = New System.Drawing.Size(399, 45)
        Me.labJunk.TabIndex = 1
        Me.labJunk.Text = "Esportazione campo su file esterno." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Seleziona i campi" & _
    " da esportare, il file e il formato di destinazione."
        Me.labJunk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = My.Resources.Resources.tbrExports32
        Me.picIco.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picIco.Dock = System.Windows.Forms.DockStyle.Left
        Me.picIco.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picIco.Location = New System.Drawing.Point(0, 0)
        Me.picIco.Name = "picIco"
        Me.picIco.Size = New System.Drawing.Size(45, 45)
        Me.picIco.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIco.TabIndex = 0
        Me.picIco.TabStop = False
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buOk.Enabled = False
        Me.buOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buOk.Location = New System.Drawing.Point(172, 6)
        Me.buOk.Name = "buOk"
        Me.buOk.Size = New System.Drawing.Size(130, 37)
        Me.buOk.TabIndex = 11
        Me.buOk.Text = "&Esporta"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buCancel.Location = New System.Drawing.Point(308, 6)
        Me.buCancel.Name = "buCancel"
        Me.buCancel.Size = New System.Drawing.Size(130, 37)
        Me.buCancel.TabIndex = 12
        Me.buCancel.Text = "&Annulla"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panMain
        '
        Me.panMain.ColumnCount = 2
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.panMain.Controls.Add(Me.labCampo, 0, 0)
        Me.panMain.Controls.Add(Me.comCampo, 0, 1)
        Me.panMain.Controls.Add(Me.labNomeFile, 0, 2)
        Me.panMain.Controls.Add(Me.txtNomeFile, 0, 3)
        Me.panMain.Controls.Add(Me.cheOpen, 0, 4)
        Me.panMain.Controls.Add(Me.buScegli, 1, 3)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 45)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(3)
        Me.panMain.RowCount = 6
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Size = New System.Drawing.Size(444, 173)
        Me.panMain.TabIndex = 13
        '
        'labCampo
        '
        Me.labCampo.AutoSize = True
        Me.panMain.SetColumnSpan(Me.labCampo, 2)
        Me.labCampo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCampo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labCampo.Location = New System.Drawing.Point(6, 3)
        Me.labCampo.Name = "labCampo"
        Me.labCampo.Size = New System.Drawing.Size(432, 13)
        Me.labCampo.TabIndex = 0
        Me.labCampo.Text = "Seleziona il campo da esportare:"
        '
        'comCampo
        '
        Me.panMain.SetColumnSpan(Me.comCampo, 2)
        Me.comCampo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comCampo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comCampo.FormattingEnabled = True
        Me.comCampo.Location = New System.Drawing.Point(6, 19)
        Me.comCampo.Name = "comCampo"
        Me.comCampo.Size = New System.Drawing.Size(432, 21)
        Me.comCampo.TabIndex = 1
        '
        'labNomeFile
        '
        Me.labNomeFile.AutoSize = True
        Me.panMain.SetColumnSpan(Me.labNomeFile, 2)
        Me.labNomeFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labNomeFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labNomeFile.Location = New System.Drawing.Point(6, 48)
        Me.labNomeFile.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.labNomeFile.Name = "labNomeFile"
        Me.labNomeFile.Size = New System.Drawing.Size(432, 13)
        Me.labNomeFile.TabIndex = 2
        Me.labNomeFile.Text = "Scegli il percorso e il formato del file di destinazione:"
        '
        'txtNomeFile
        '
        Me.txtNomeFile.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "ASExportFileName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtNomeFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNomeFile.Location = New System.Drawing.Point(6, 64)
        Me.txtNomeFile.Name = "txtNomeFile"
        Me.txtNomeFile.ReadOnly = True
        Me.txtNomeFile.Size = New System.Drawing.Size(392, 21)
        Me.txtNomeFile.TabIndex = 3
        Me.txtNomeFile.Text = My.MySettings.Default.ASExportFileName
        '
        'cheOpen
        '
        Me.cheOpen.AutoSize = True
        Me.cheOpen.Checked = True
        Me.cheOpen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.panMain.SetColumnSpan(Me.cheOpen, 2)
        Me.cheOpen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheOpen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cheOpen.Location = New System.Drawing.Point(6, 93)
        Me.cheOpen.Name = "cheOpen"
        Me.cheOpen.Size = New System.Drawing.Size(432, 17)
        Me.cheOpen.TabIndex = 4
        Me.cheOpen.Text = "Apri il file generato dopo l'esportazione"
        Me.cheOpen.UseVisualStyleBackColor = True
        '
        'buScegli
        '
        Me.buScegli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buScegli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buScegli.Location = New System.Drawing.Point(404, 64)
        Me.buScegli.Name = "buScegli"
        Me.buScegli.Size = New System.Drawing.Size(34, 23)
        Me.buScegli.TabIndex = 5
        Me.buScegli.Text = "..."
        Me.buScegli.UseVisualStyleBackColor = True
        '
        'diaSave
        '
        Me.diaSave.Title = "Scegli il nome e il formato del file per l'esportazione dei contenuti"
        '
        'panConsole
        '
        Me.panConsole.AutoSize = True
        Me.panConsole.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConsole.ColumnCount = 3
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.Controls.Add(Me.buOk, 1, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 2, 0)
        Me.panConsole.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panConsole.Location = New System.Drawing.Point(0, 218)
        Me.panConsole.Name = "panConsole"
        Me.panConsole.Padding = New System.Windows.Forms.Padding(3)
        Me.panConsole.RowCount = 2
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.panConsole.Size = New System.Drawing.Size(444, 50)
        Me.panConsole.TabIndex = 14
        '
        'frmToolExportAS
        '
        Me.AcceptButton = Me.buOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.ClientSize = New System.Drawing.Size(444, 268)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 300)
        Me.Name = "frmToolExportAS"
        Me.Text = "Esporta campo su file esterno"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCampo As System.Windows.Forms.Label
    Friend WithEvents comCampo As System.Windows.Forms.ComboBox
    Friend WithEvents labNomeFile As System.Windows.Forms.Label
    Friend WithEvents txtNomeFile As System.Windows.Forms.TextBox
    Friend WithEvents cheOpen As System.Windows.Forms.CheckBox
    Friend WithEvents buScegli As System.Windows.Forms.Button
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents bsLocaleTipo As System.Windows.Forms.BindingSource
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
End Class
