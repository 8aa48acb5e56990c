<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProNorma
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmPro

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProNorma))
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.comTipo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.comTipoCheckList = New System.Windows.Forms.ComboBox()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panArea = New System.Windows.Forms.TableLayoutPanel()
        Me.labArea = New System.Windows.Forms.Label()
        Me.txtArea = New System.Windows.Forms.TextBox()
        Me.comIcona = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labLocale = New System.Windows.Forms.Label()
        Me.comLocale = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.cheflObsoleto = New System.Windows.Forms.CheckBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.bsLocaleTipo = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleIcona = New System.Windows.Forms.BindingSource(Me.components)
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panArea.SuspendLayout()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleIcona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'picIco
        '
        resources.ApplyResources(Me.picIco, "picIco")
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        '
        'grdStats
        '
        resources.ApplyResources(Me.grdStats, "grdStats")
        Me.hlpProv.SetShowHelp(Me.grdStats, CType(resources.GetObject("grdStats.ShowHelp"), Boolean))
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panCI)
        Me.hlpProv.SetHelpKeyword(Me.P1, resources.GetString("P1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P1, CType(resources.GetObject("P1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panCI
        '
        resources.ApplyResources(Me.panCI, "panCI")
        Me.panCI.Controls.Add(Me.labCI, 0, 0)
        Me.panCI.Controls.Add(Me.txtCI, 1, 0)
        Me.panCI.Controls.Add(Me.labTipo, 0, 1)
        Me.panCI.Controls.Add(Me.comTipo, 1, 1)
        Me.panCI.Controls.Add(Me.comTipoCheckList, 2, 1)
        Me.panCI.Controls.Add(Me.panDS, 0, 2)
        Me.panCI.Controls.Add(Me.cheflObsoleto, 0, 3)
        Me.panCI.Name = "panCI"
        Me.hlpProv.SetShowHelp(Me.panCI, CType(resources.GetObject("panCI.ShowHelp"), Boolean))
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        Me.hlpProv.SetShowHelp(Me.labCI, CType(resources.GetObject("labCI.ShowHelp"), Boolean))
        '
        'txtCI
        '
        Me.panCI.SetColumnSpan(Me.txtCI, 2)
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.hlpProv.SetShowHelp(Me.txtCI, CType(resources.GetObject("txtCI.ShowHelp"), Boolean))
        Me.txtCI.Tag = "CI"
        '
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, CType(resources.GetObject("labTipo.ShowHelp"), Boolean))
        '
        'comTipo
        '
        resources.ApplyResources(Me.comTipo, "comTipo")
        Me.comTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipo.DropDownWidth = 250
        Me.comTipo.FormattingEnabled = True
        Me.comTipo.ImageList = Nothing
        Me.comTipo.Indent = 0
        Me.comTipo.LocaleImageList = Nothing
        Me.comTipo.Name = "comTipo"
        Me.hlpProv.SetShowHelp(Me.comTipo, CType(resources.GetObject("comTipo.ShowHelp"), Boolean))
        Me.comTipo.Tag = "Tipo"
        '
        'comTipoCheckList
        '
        resources.ApplyResources(Me.comTipoCheckList, "comTipoCheckList")
        Me.comTipoCheckList.DropDownWidth = 250
        Me.comTipoCheckList.FormattingEnabled = True
        Me.comTipoCheckList.Name = "comTipoCheckList"
        Me.hlpProv.SetShowHelp(Me.comTipoCheckList, CType(resources.GetObject("comTipoCheckList.ShowHelp"), Boolean))
        Me.comTipoCheckList.Tag = "TipoCheckList"
        '
        'panDS
        '
        Me.panCI.SetColumnSpan(Me.panDS, 3)
        Me.panDS.Controls.Add(Me.panArea)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panArea
        '
        resources.ApplyResources(Me.panArea, "panArea")
        Me.panArea.Controls.Add(Me.labArea, 0, 0)
        Me.panArea.Controls.Add(Me.txtArea, 1, 0)
        Me.panArea.Controls.Add(Me.comIcona, 2, 0)
        Me.panArea.Controls.Add(Me.labLocale, 0, 1)
        Me.panArea.Controls.Add(Me.comLocale, 1, 1)
        Me.panArea.Controls.Add(Me.labDS, 0, 2)
        Me.panArea.Controls.Add(Me.txtDS, 0, 3)
        Me.panArea.Name = "panArea"
        Me.hlpProv.SetShowHelp(Me.panArea, CType(resources.GetObject("panArea.ShowHelp"), Boolean))
        '
        'labArea
        '
        resources.ApplyResources(Me.labArea, "labArea")
        Me.labArea.Name = "labArea"
        Me.hlpProv.SetShowHelp(Me.labArea, CType(resources.GetObject("labArea.ShowHelp"), Boolean))
        '
        'txtArea
        '
        resources.ApplyResources(Me.txtArea, "txtArea")
        Me.txtArea.Name = "txtArea"
        Me.hlpProv.SetShowHelp(Me.txtArea, CType(resources.GetObject("txtArea.ShowHelp"), Boolean))
        Me.txtArea.Tag = "Area"
        '
        'comIcona
        '
        resources.ApplyResources(Me.comIcona, "comIcona")
        Me.comIcona.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comIcona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comIcona.DropDownWidth = 200
        Me.comIcona.FormattingEnabled = True
        Me.comIcona.ImageList = Nothing
        Me.comIcona.Indent = 0
        Me.comIcona.LocaleImageList = Nothing
        Me.comIcona.Name = "comIcona"
        Me.hlpProv.SetShowHelp(Me.comIcona, CType(resources.GetObject("comIcona.ShowHelp"), Boolean))
        Me.comIcona.Tag = "Icona"
        '
        'labLocale
        '
        resources.ApplyResources(Me.labLocale, "labLocale")
        Me.labLocale.Name = "labLocale"
        Me.hlpProv.SetShowHelp(Me.labLocale, CType(resources.GetObject("labLocale.ShowHelp"), Boolean))
        '
        'comLocale
        '
        Me.panArea.SetColumnSpan(Me.comLocale, 2)
        resources.ApplyResources(Me.comLocale, "comLocale")
        Me.comLocale.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comLocale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLocale.FormattingEnabled = True
        Me.comLocale.ImageList = Nothing
        Me.comLocale.Indent = 0
        Me.comLocale.LocaleImageList = Nothing
        Me.comLocale.Name = "comLocale"
        Me.hlpProv.SetShowHelp(Me.comLocale, CType(resources.GetObject("comLocale.ShowHelp"), Boolean))
        Me.comLocale.Tag = "Localizzazione"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.panArea.SetColumnSpan(Me.labDS, 3)
        Me.labDS.Name = "labDS"
        Me.hlpProv.SetShowHelp(Me.labDS, CType(resources.GetObject("labDS.ShowHelp"), Boolean))
        '
        'txtDS
        '
        Me.panArea.SetColumnSpan(Me.txtDS, 3)
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        Me.hlpProv.SetShowHelp(Me.txtDS, CType(resources.GetObject("txtDS.ShowHelp"), Boolean))
        Me.txtDS.Tag = "DS"
        '
        'cheflObsoleto
        '
        resources.ApplyResources(Me.cheflObsoleto, "cheflObsoleto")
        Me.panCI.SetColumnSpan(Me.cheflObsoleto, 3)
        Me.cheflObsoleto.Name = "cheflObsoleto"
        Me.hlpProv.SetShowHelp(Me.cheflObsoleto, CType(resources.GetObject("cheflObsoleto.ShowHelp"), Boolean))
        Me.cheflObsoleto.Tag = "flObsoleto"
        Me.cheflObsoleto.UseVisualStyleBackColor = True
        '
        'P2
        '
        resources.ApplyResources(Me.P2, "P2")
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'bsLocaleTipo
        '
        Me.bsLocaleTipo.AllowNew = False
        '
        'bsLocaleIcona
        '
        Me.bsLocaleIcona.AllowNew = False
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        '
        'frmProNorma
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.panMain)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmProNorma"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.panCI.ResumeLayout(False)
        Me.panCI.PerformLayout()
        Me.panDS.ResumeLayout(False)
        Me.panDS.PerformLayout()
        Me.panArea.ResumeLayout(False)
        Me.panArea.PerformLayout()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleIcona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents labTipo As System.Windows.Forms.Label
    Friend WithEvents comTipo As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents panDS As System.Windows.Forms.GroupBox
    Friend WithEvents cheflObsoleto As CheckBox
    Friend WithEvents panArea As TableLayoutPanel
    Friend WithEvents labArea As Label
    Friend WithEvents txtArea As TextBox
    Friend WithEvents comIcona As Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labDS As Label
    Friend WithEvents txtDS As TextBox
    Friend WithEvents bsLocaleTipo As BindingSource
    Friend WithEvents bsLocaleIcona As BindingSource
    Friend WithEvents labLocale As Label
    Friend WithEvents comLocale As Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents comTipoCheckList As ComboBox
    Friend WithEvents panMain As TableLayoutPanel
End Class
