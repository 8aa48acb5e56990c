Namespace Localisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTranslator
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTranslator))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buProxy = New System.Windows.Forms.Button()
        Me.buOk = New System.Windows.Forms.Button()
        Me.labNota = New System.Windows.Forms.Label()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.fraLocale = New System.Windows.Forms.GroupBox()
        Me.panLocaleFromTo = New System.Windows.Forms.TableLayoutPanel()
        Me.labLocaleFROM = New System.Windows.Forms.Label()
        Me.comLocaleTO = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.labLocaleTO = New System.Windows.Forms.Label()
        Me.comLocaleFROM = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.fraDisclaimer = New System.Windows.Forms.GroupBox()
        Me.txtDisclaimer = New System.Windows.Forms.TextBox()
        Me.tabInfo = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.fraLocale.SuspendLayout()
        Me.panLocaleFromTo.SuspendLayout()
        Me.fraDisclaimer.SuspendLayout()
        Me.tabInfo.SuspendLayout()
        Me.panMain.SuspendLayout()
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
        Me.picIco.BackgroundImage = My.Resources.Resources.tbrTranslatorRunnings32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buProxy, 0, 4)
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.labNota, 0, 2)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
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
        'buProxy
        '
        resources.ApplyResources(Me.buProxy, "buProxy")
        Me.buProxy.Name = "buProxy"
        Me.hlpProv.SetShowHelp(Me.buProxy, CType(resources.GetObject("buProxy.ShowHelp"), Boolean))
        Me.buProxy.UseVisualStyleBackColor = True
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'labNota
        '
        resources.ApplyResources(Me.labNota, "labNota")
        Me.labNota.Name = "labNota"
        Me.hlpProv.SetShowHelp(Me.labNota, CType(resources.GetObject("labNota.ShowHelp"), Boolean))
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'fraLocale
        '
        resources.ApplyResources(Me.fraLocale, "fraLocale")
        Me.fraLocale.Controls.Add(Me.panLocaleFromTo)
        Me.fraLocale.Name = "fraLocale"
        Me.hlpProv.SetShowHelp(Me.fraLocale, CType(resources.GetObject("fraLocale.ShowHelp"), Boolean))
        Me.fraLocale.TabStop = False
        '
        'panLocaleFromTo
        '
        resources.ApplyResources(Me.panLocaleFromTo, "panLocaleFromTo")
        Me.panLocaleFromTo.Controls.Add(Me.labLocaleFROM, 0, 0)
        Me.panLocaleFromTo.Controls.Add(Me.comLocaleTO, 1, 1)
        Me.panLocaleFromTo.Controls.Add(Me.labLocaleTO, 0, 1)
        Me.panLocaleFromTo.Controls.Add(Me.comLocaleFROM, 1, 0)
        Me.panLocaleFromTo.Name = "panLocaleFromTo"
        Me.hlpProv.SetShowHelp(Me.panLocaleFromTo, CType(resources.GetObject("panLocaleFromTo.ShowHelp"), Boolean))
        '
        'labLocaleFROM
        '
        resources.ApplyResources(Me.labLocaleFROM, "labLocaleFROM")
        Me.labLocaleFROM.Name = "labLocaleFROM"
        Me.hlpProv.SetShowHelp(Me.labLocaleFROM, CType(resources.GetObject("labLocaleFROM.ShowHelp"), Boolean))
        '
        'comLocaleTO
        '
        resources.ApplyResources(Me.comLocaleTO, "comLocaleTO")
        Me.comLocaleTO.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comLocaleTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLocaleTO.FormattingEnabled = True
        Me.comLocaleTO.ImageList = Nothing
        Me.comLocaleTO.Indent = 0
        Me.comLocaleTO.LocaleImageList = Nothing
        Me.comLocaleTO.Name = "comLocaleTO"
        Me.hlpProv.SetShowHelp(Me.comLocaleTO, CType(resources.GetObject("comLocaleTO.ShowHelp"), Boolean))
        '
        'labLocaleTO
        '
        resources.ApplyResources(Me.labLocaleTO, "labLocaleTO")
        Me.labLocaleTO.Name = "labLocaleTO"
        Me.hlpProv.SetShowHelp(Me.labLocaleTO, CType(resources.GetObject("labLocaleTO.ShowHelp"), Boolean))
        '
        'comLocaleFROM
        '
        resources.ApplyResources(Me.comLocaleFROM, "comLocaleFROM")
        Me.comLocaleFROM.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comLocaleFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLocaleFROM.FormattingEnabled = True
        Me.comLocaleFROM.ImageList = Nothing
        Me.comLocaleFROM.Indent = 0
        Me.comLocaleFROM.LocaleImageList = Nothing
        Me.comLocaleFROM.Name = "comLocaleFROM"
        Me.hlpProv.SetShowHelp(Me.comLocaleFROM, CType(resources.GetObject("comLocaleFROM.ShowHelp"), Boolean))
        '
        'fraDisclaimer
        '
        Me.fraDisclaimer.Controls.Add(Me.txtDisclaimer)
        Me.fraDisclaimer.Controls.Add(Me.tabInfo)
        resources.ApplyResources(Me.fraDisclaimer, "fraDisclaimer")
        Me.fraDisclaimer.Name = "fraDisclaimer"
        Me.hlpProv.SetShowHelp(Me.fraDisclaimer, CType(resources.GetObject("fraDisclaimer.ShowHelp"), Boolean))
        Me.fraDisclaimer.TabStop = False
        '
        'txtDisclaimer
        '
        Me.txtDisclaimer.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtDisclaimer, "txtDisclaimer")
        Me.txtDisclaimer.Name = "txtDisclaimer"
        Me.txtDisclaimer.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtDisclaimer, CType(resources.GetObject("txtDisclaimer.ShowHelp"), Boolean))
        '
        'tabInfo
        '
        Me.tabInfo.FlipButtons = False
        Me.tabInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P1, Me.P2})
        resources.ApplyResources(Me.tabInfo, "tabInfo")
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.RenderStyle = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.tabInfo.SelectedTab = Me.P1
        Me.hlpProv.SetShowHelp(Me.tabInfo, CType(resources.GetObject("tabInfo.ShowHelp"), Boolean))
        Me.tabInfo.UseVisualStyles = True
        '
        'P1
        '
        Me.P1.Checked = True
        Me.P1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.IsSelected = True
        Me.P1.Margin = New System.Windows.Forms.Padding(0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(0)
        Me.P1.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'P2
        '
        Me.P2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P2.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.IsSelected = False
        Me.P2.Margin = New System.Windows.Forms.Padding(0)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(0)
        Me.P2.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P2.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.fraLocale, 0, 0)
        Me.panMain.Controls.Add(Me.fraDisclaimer, 0, 1)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'frmTranslator
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmTranslator"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.fraLocale.ResumeLayout(False)
        Me.fraLocale.PerformLayout()
        Me.panLocaleFromTo.ResumeLayout(False)
        Me.panLocaleFromTo.PerformLayout()
        Me.fraDisclaimer.ResumeLayout(False)
        Me.fraDisclaimer.PerformLayout()
        Me.tabInfo.ResumeLayout(False)
        Me.tabInfo.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents fraLocale As System.Windows.Forms.GroupBox
    Friend WithEvents labNota As System.Windows.Forms.Label
    Friend WithEvents labLocaleTO As System.Windows.Forms.Label
    Friend WithEvents labLocaleFROM As System.Windows.Forms.Label
    Friend WithEvents comLocaleTO As ComboBoxes.ucLocalListComboBox
    Friend WithEvents comLocaleFROM As ComboBoxes.ucLocalListComboBox
    Friend WithEvents fraDisclaimer As System.Windows.Forms.GroupBox
    Friend WithEvents txtDisclaimer As System.Windows.Forms.TextBox
    Friend WithEvents buProxy As System.Windows.Forms.Button
    Friend WithEvents tabInfo As Tabs.TabStrip
    Friend WithEvents P1 As Tabs.TabStripButton
    Friend WithEvents P2 As Tabs.TabStripButton
    Friend WithEvents panLocaleFromTo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
