Namespace Log
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalLoggerSettings
    Inherits System.Windows.Forms.Form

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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalLoggerSettings))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.labSaveModeHint = New System.Windows.Forms.Label()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labMinimalSeverity = New System.Windows.Forms.Label()
        Me.comMinimalSeverity = New System.Windows.Forms.ComboBox()
        Me.opiSaveNo = New System.Windows.Forms.RadioButton()
        Me.opiSaveFile = New System.Windows.Forms.RadioButton()
        Me.fraSaveFile = New System.Windows.Forms.GroupBox()
        Me.panSaveFile = New System.Windows.Forms.TableLayoutPanel()
        Me.opiSaveFileDefaultPath = New System.Windows.Forms.RadioButton()
        Me.opiSaveFileCustomPath = New System.Windows.Forms.RadioButton()
        Me.txtSaveFileCustomPath = New System.Windows.Forms.TextBox()
        Me.buSaveFileBrowsePath = New System.Windows.Forms.Button()
        Me.opiSaveDB = New System.Windows.Forms.RadioButton()
        Me.fraSaveMode = New System.Windows.Forms.GroupBox()
        Me.panSaveMode = New System.Windows.Forms.TableLayoutPanel()
        Me.opiSaveModeOnBufferFull = New System.Windows.Forms.RadioButton()
        Me.opiSaveModeOnNewEntries = New System.Windows.Forms.RadioButton()
        Me.cheSaveModeIdle = New System.Windows.Forms.CheckBox()
        Me.labSaveMode = New System.Windows.Forms.Label()
        Me.diaFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.fraSaveFile.SuspendLayout()
        Me.panSaveFile.SuspendLayout()
        Me.fraSaveMode.SuspendLayout()
        Me.panSaveMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        Me.hlpProv.SetShowHelp(Me.panTitolo, CType(resources.GetObject("panTitolo.ShowHelp"), Boolean))
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.frmGlobalLoggers32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.labSaveModeHint, 0, 2)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'labSaveModeHint
        '
        resources.ApplyResources(Me.labSaveModeHint, "labSaveModeHint")
        Me.labSaveModeHint.Name = "labSaveModeHint"
        Me.hlpProv.SetShowHelp(Me.labSaveModeHint, CType(resources.GetObject("labSaveModeHint.ShowHelp"), Boolean))
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.labMinimalSeverity, 0, 0)
        Me.panMain.Controls.Add(Me.comMinimalSeverity, 0, 1)
        Me.panMain.Controls.Add(Me.opiSaveNo, 0, 2)
        Me.panMain.Controls.Add(Me.opiSaveFile, 0, 3)
        Me.panMain.Controls.Add(Me.fraSaveFile, 0, 4)
        Me.panMain.Controls.Add(Me.opiSaveDB, 0, 5)
        Me.panMain.Controls.Add(Me.fraSaveMode, 0, 6)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'labMinimalSeverity
        '
        resources.ApplyResources(Me.labMinimalSeverity, "labMinimalSeverity")
        Me.labMinimalSeverity.Name = "labMinimalSeverity"
        Me.hlpProv.SetShowHelp(Me.labMinimalSeverity, CType(resources.GetObject("labMinimalSeverity.ShowHelp"), Boolean))
        '
        'comMinimalSeverity
        '
        resources.ApplyResources(Me.comMinimalSeverity, "comMinimalSeverity")
        Me.comMinimalSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comMinimalSeverity.FormattingEnabled = True
        Me.comMinimalSeverity.Name = "comMinimalSeverity"
        Me.hlpProv.SetShowHelp(Me.comMinimalSeverity, CType(resources.GetObject("comMinimalSeverity.ShowHelp"), Boolean))
        '
        'opiSaveNo
        '
        resources.ApplyResources(Me.opiSaveNo, "opiSaveNo")
        Me.opiSaveNo.Checked = True
        Me.opiSaveNo.Name = "opiSaveNo"
        Me.hlpProv.SetShowHelp(Me.opiSaveNo, CType(resources.GetObject("opiSaveNo.ShowHelp"), Boolean))
        Me.opiSaveNo.TabStop = True
        Me.opiSaveNo.UseVisualStyleBackColor = True
        '
        'opiSaveFile
        '
        resources.ApplyResources(Me.opiSaveFile, "opiSaveFile")
        Me.opiSaveFile.Name = "opiSaveFile"
        Me.hlpProv.SetShowHelp(Me.opiSaveFile, CType(resources.GetObject("opiSaveFile.ShowHelp"), Boolean))
        Me.opiSaveFile.UseVisualStyleBackColor = True
        '
        'fraSaveFile
        '
        resources.ApplyResources(Me.fraSaveFile, "fraSaveFile")
        Me.fraSaveFile.Controls.Add(Me.panSaveFile)
        Me.fraSaveFile.Name = "fraSaveFile"
        Me.hlpProv.SetShowHelp(Me.fraSaveFile, CType(resources.GetObject("fraSaveFile.ShowHelp"), Boolean))
        Me.fraSaveFile.TabStop = False
        '
        'panSaveFile
        '
        resources.ApplyResources(Me.panSaveFile, "panSaveFile")
        Me.panSaveFile.Controls.Add(Me.opiSaveFileDefaultPath, 0, 0)
        Me.panSaveFile.Controls.Add(Me.opiSaveFileCustomPath, 0, 1)
        Me.panSaveFile.Controls.Add(Me.txtSaveFileCustomPath, 0, 2)
        Me.panSaveFile.Controls.Add(Me.buSaveFileBrowsePath, 1, 2)
        Me.panSaveFile.Name = "panSaveFile"
        Me.hlpProv.SetShowHelp(Me.panSaveFile, CType(resources.GetObject("panSaveFile.ShowHelp"), Boolean))
        '
        'opiSaveFileDefaultPath
        '
        resources.ApplyResources(Me.opiSaveFileDefaultPath, "opiSaveFileDefaultPath")
        Me.opiSaveFileDefaultPath.Checked = True
        Me.panSaveFile.SetColumnSpan(Me.opiSaveFileDefaultPath, 2)
        Me.opiSaveFileDefaultPath.Name = "opiSaveFileDefaultPath"
        Me.hlpProv.SetShowHelp(Me.opiSaveFileDefaultPath, CType(resources.GetObject("opiSaveFileDefaultPath.ShowHelp"), Boolean))
        Me.opiSaveFileDefaultPath.TabStop = True
        Me.opiSaveFileDefaultPath.UseVisualStyleBackColor = True
        '
        'opiSaveFileCustomPath
        '
        resources.ApplyResources(Me.opiSaveFileCustomPath, "opiSaveFileCustomPath")
        Me.panSaveFile.SetColumnSpan(Me.opiSaveFileCustomPath, 2)
        Me.opiSaveFileCustomPath.Name = "opiSaveFileCustomPath"
        Me.hlpProv.SetShowHelp(Me.opiSaveFileCustomPath, CType(resources.GetObject("opiSaveFileCustomPath.ShowHelp"), Boolean))
        Me.opiSaveFileCustomPath.UseVisualStyleBackColor = True
        '
        'txtSaveFileCustomPath
        '
        resources.ApplyResources(Me.txtSaveFileCustomPath, "txtSaveFileCustomPath")
        Me.txtSaveFileCustomPath.Name = "txtSaveFileCustomPath"
        Me.hlpProv.SetShowHelp(Me.txtSaveFileCustomPath, CType(resources.GetObject("txtSaveFileCustomPath.ShowHelp"), Boolean))
        '
        'buSaveFileBrowsePath
        '
        resources.ApplyResources(Me.buSaveFileBrowsePath, "buSaveFileBrowsePath")
        Me.buSaveFileBrowsePath.Name = "buSaveFileBrowsePath"
        Me.hlpProv.SetShowHelp(Me.buSaveFileBrowsePath, CType(resources.GetObject("buSaveFileBrowsePath.ShowHelp"), Boolean))
        Me.buSaveFileBrowsePath.UseVisualStyleBackColor = True
        '
        'opiSaveDB
        '
        resources.ApplyResources(Me.opiSaveDB, "opiSaveDB")
        Me.opiSaveDB.Name = "opiSaveDB"
        Me.hlpProv.SetShowHelp(Me.opiSaveDB, CType(resources.GetObject("opiSaveDB.ShowHelp"), Boolean))
        Me.opiSaveDB.UseVisualStyleBackColor = True
        '
        'fraSaveMode
        '
        Me.fraSaveMode.Controls.Add(Me.panSaveMode)
        resources.ApplyResources(Me.fraSaveMode, "fraSaveMode")
        Me.fraSaveMode.Name = "fraSaveMode"
        Me.hlpProv.SetShowHelp(Me.fraSaveMode, CType(resources.GetObject("fraSaveMode.ShowHelp"), Boolean))
        Me.fraSaveMode.TabStop = False
        '
        'panSaveMode
        '
        resources.ApplyResources(Me.panSaveMode, "panSaveMode")
        Me.panSaveMode.Controls.Add(Me.opiSaveModeOnBufferFull, 0, 1)
        Me.panSaveMode.Controls.Add(Me.opiSaveModeOnNewEntries, 0, 2)
        Me.panSaveMode.Controls.Add(Me.cheSaveModeIdle, 0, 3)
        Me.panSaveMode.Controls.Add(Me.labSaveMode, 0, 0)
        Me.panSaveMode.Name = "panSaveMode"
        Me.hlpProv.SetShowHelp(Me.panSaveMode, CType(resources.GetObject("panSaveMode.ShowHelp"), Boolean))
        '
        'opiSaveModeOnBufferFull
        '
        resources.ApplyResources(Me.opiSaveModeOnBufferFull, "opiSaveModeOnBufferFull")
        Me.opiSaveModeOnBufferFull.Name = "opiSaveModeOnBufferFull"
        Me.hlpProv.SetShowHelp(Me.opiSaveModeOnBufferFull, CType(resources.GetObject("opiSaveModeOnBufferFull.ShowHelp"), Boolean))
        Me.opiSaveModeOnBufferFull.UseVisualStyleBackColor = True
        '
        'opiSaveModeOnNewEntries
        '
        resources.ApplyResources(Me.opiSaveModeOnNewEntries, "opiSaveModeOnNewEntries")
        Me.opiSaveModeOnNewEntries.Checked = True
        Me.opiSaveModeOnNewEntries.Name = "opiSaveModeOnNewEntries"
        Me.hlpProv.SetShowHelp(Me.opiSaveModeOnNewEntries, CType(resources.GetObject("opiSaveModeOnNewEntries.ShowHelp"), Boolean))
        Me.opiSaveModeOnNewEntries.TabStop = True
        Me.opiSaveModeOnNewEntries.UseVisualStyleBackColor = True
        '
        'cheSaveModeIdle
        '
        resources.ApplyResources(Me.cheSaveModeIdle, "cheSaveModeIdle")
        Me.cheSaveModeIdle.Name = "cheSaveModeIdle"
        Me.hlpProv.SetShowHelp(Me.cheSaveModeIdle, CType(resources.GetObject("cheSaveModeIdle.ShowHelp"), Boolean))
        Me.cheSaveModeIdle.UseVisualStyleBackColor = True
        '
        'labSaveMode
        '
        resources.ApplyResources(Me.labSaveMode, "labSaveMode")
        Me.labSaveMode.Name = "labSaveMode"
        Me.hlpProv.SetShowHelp(Me.labSaveMode, CType(resources.GetObject("labSaveMode.ShowHelp"), Boolean))
        '
        'hlpProv
        '
        '
        'frmGlobalLoggerSettings
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGlobalLoggerSettings"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.fraSaveFile.ResumeLayout(False)
        Me.fraSaveFile.PerformLayout()
        Me.panSaveFile.ResumeLayout(False)
        Me.panSaveFile.PerformLayout()
        Me.fraSaveMode.ResumeLayout(False)
        Me.panSaveMode.ResumeLayout(False)
        Me.panSaveMode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panTitolo As Windows.Forms.Panel
    Friend WithEvents labJunk As Windows.Forms.Label
    Friend WithEvents picIco As Windows.Forms.PictureBox
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labMinimalSeverity As System.Windows.Forms.Label
    Friend WithEvents comMinimalSeverity As System.Windows.Forms.ComboBox
    Friend WithEvents opiSaveNo As System.Windows.Forms.RadioButton
    Friend WithEvents opiSaveFile As System.Windows.Forms.RadioButton
    Friend WithEvents fraSaveFile As System.Windows.Forms.GroupBox
    Friend WithEvents opiSaveDB As System.Windows.Forms.RadioButton
    Friend WithEvents fraSaveMode As System.Windows.Forms.GroupBox
    Friend WithEvents panSaveFile As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents opiSaveFileDefaultPath As Windows.Forms.RadioButton
    Friend WithEvents opiSaveFileCustomPath As System.Windows.Forms.RadioButton
    Friend WithEvents txtSaveFileCustomPath As System.Windows.Forms.TextBox
    Friend WithEvents buSaveFileBrowsePath As System.Windows.Forms.Button
    Friend WithEvents panSaveMode As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents opiSaveModeOnBufferFull As Windows.Forms.RadioButton
    Friend WithEvents opiSaveModeOnNewEntries As System.Windows.Forms.RadioButton
    Friend WithEvents cheSaveModeIdle As System.Windows.Forms.CheckBox
    Friend WithEvents labSaveMode As System.Windows.Forms.Label
    Friend WithEvents labSaveModeHint As System.Windows.Forms.Label
    Friend WithEvents diaFolder As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
