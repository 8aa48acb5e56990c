<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProProgetto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProProgetto))
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labStato = New System.Windows.Forms.Label()
        Me.comStato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panDate = New System.Windows.Forms.TableLayoutPanel()
        Me.labdtInizio = New System.Windows.Forms.Label()
        Me.comdtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labdtFine = New System.Windows.Forms.Label()
        Me.comdtFine = New System.Windows.Forms.DateTimePicker()
        Me.labdtScadenza = New System.Windows.Forms.Label()
        Me.comdtScadenza = New System.Windows.Forms.DateTimePicker()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.cheflLinea = New System.Windows.Forms.CheckBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAzienda = New Jallavik.Framework.UI.List.ucDataListView()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdUtente = New Jallavik.Framework.UI.List.ucDataListView()
        Me.labUtente = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleStatoAzienda = New System.Windows.Forms.BindingSource(Me.components)
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panDate.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAzienda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdUtente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStatoAzienda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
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
        Me.hlpProv.SetShowHelp(Me.grdStats, CType(resources.GetObject("grdStats.ShowHelp"), Boolean))
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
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
        Me.panCI.Controls.Add(Me.labStato, 2, 0)
        Me.panCI.Controls.Add(Me.comStato, 3, 0)
        Me.panCI.Controls.Add(Me.panDS, 0, 1)
        Me.panCI.Controls.Add(Me.cheflLinea, 0, 2)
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
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.hlpProv.SetShowHelp(Me.txtCI, CType(resources.GetObject("txtCI.ShowHelp"), Boolean))
        Me.txtCI.Tag = "CI"
        '
        'labStato
        '
        resources.ApplyResources(Me.labStato, "labStato")
        Me.labStato.Name = "labStato"
        Me.hlpProv.SetShowHelp(Me.labStato, CType(resources.GetObject("labStato.ShowHelp"), Boolean))
        '
        'comStato
        '
        resources.ApplyResources(Me.comStato, "comStato")
        Me.comStato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comStato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comStato.FormattingEnabled = True
        Me.comStato.ImageList = Nothing
        Me.comStato.Indent = 0
        Me.comStato.LocaleImageList = Nothing
        Me.comStato.Name = "comStato"
        Me.hlpProv.SetShowHelp(Me.comStato, CType(resources.GetObject("comStato.ShowHelp"), Boolean))
        Me.comStato.Tag = "Stato"
        '
        'panDS
        '
        Me.panCI.SetColumnSpan(Me.panDS, 4)
        Me.panDS.Controls.Add(Me.panDate)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panDate
        '
        resources.ApplyResources(Me.panDate, "panDate")
        Me.panDate.Controls.Add(Me.labdtInizio, 0, 0)
        Me.panDate.Controls.Add(Me.comdtInizio, 1, 0)
        Me.panDate.Controls.Add(Me.labdtFine, 2, 0)
        Me.panDate.Controls.Add(Me.comdtFine, 3, 0)
        Me.panDate.Controls.Add(Me.labdtScadenza, 2, 1)
        Me.panDate.Controls.Add(Me.comdtScadenza, 3, 1)
        Me.panDate.Controls.Add(Me.labDS, 0, 2)
        Me.panDate.Controls.Add(Me.txtDS, 0, 3)
        Me.panDate.Name = "panDate"
        Me.hlpProv.SetShowHelp(Me.panDate, CType(resources.GetObject("panDate.ShowHelp"), Boolean))
        '
        'labdtInizio
        '
        resources.ApplyResources(Me.labdtInizio, "labdtInizio")
        Me.labdtInizio.Name = "labdtInizio"
        Me.hlpProv.SetShowHelp(Me.labdtInizio, CType(resources.GetObject("labdtInizio.ShowHelp"), Boolean))
        '
        'comdtInizio
        '
        resources.ApplyResources(Me.comdtInizio, "comdtInizio")
        Me.comdtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.comdtInizio.Name = "comdtInizio"
        Me.hlpProv.SetShowHelp(Me.comdtInizio, CType(resources.GetObject("comdtInizio.ShowHelp"), Boolean))
        Me.comdtInizio.Tag = "dtInizio"
        '
        'labdtFine
        '
        resources.ApplyResources(Me.labdtFine, "labdtFine")
        Me.labdtFine.Name = "labdtFine"
        Me.hlpProv.SetShowHelp(Me.labdtFine, CType(resources.GetObject("labdtFine.ShowHelp"), Boolean))
        '
        'comdtFine
        '
        resources.ApplyResources(Me.comdtFine, "comdtFine")
        Me.comdtFine.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.comdtFine.Name = "comdtFine"
        Me.hlpProv.SetShowHelp(Me.comdtFine, CType(resources.GetObject("comdtFine.ShowHelp"), Boolean))
        Me.comdtFine.Tag = "dtFine"
        '
        'labdtScadenza
        '
        resources.ApplyResources(Me.labdtScadenza, "labdtScadenza")
        Me.labdtScadenza.Name = "labdtScadenza"
        Me.hlpProv.SetShowHelp(Me.labdtScadenza, CType(resources.GetObject("labdtScadenza.ShowHelp"), Boolean))
        '
        'comdtScadenza
        '
        resources.ApplyResources(Me.comdtScadenza, "comdtScadenza")
        Me.comdtScadenza.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.comdtScadenza.Name = "comdtScadenza"
        Me.hlpProv.SetShowHelp(Me.comdtScadenza, CType(resources.GetObject("comdtScadenza.ShowHelp"), Boolean))
        Me.comdtScadenza.Tag = "dtScadenza"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.panDate.SetColumnSpan(Me.labDS, 4)
        Me.labDS.Name = "labDS"
        Me.hlpProv.SetShowHelp(Me.labDS, CType(resources.GetObject("labDS.ShowHelp"), Boolean))
        '
        'txtDS
        '
        Me.panDate.SetColumnSpan(Me.txtDS, 4)
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        Me.hlpProv.SetShowHelp(Me.txtDS, CType(resources.GetObject("txtDS.ShowHelp"), Boolean))
        Me.txtDS.Tag = "DS"
        '
        'cheflLinea
        '
        resources.ApplyResources(Me.cheflLinea, "cheflLinea")
        Me.panCI.SetColumnSpan(Me.cheflLinea, 4)
        Me.cheflLinea.Name = "cheflLinea"
        Me.hlpProv.SetShowHelp(Me.cheflLinea, CType(resources.GetObject("cheflLinea.ShowHelp"), Boolean))
        Me.cheflLinea.Tag = "flLinea"
        Me.cheflLinea.UseVisualStyleBackColor = True
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAzienda)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'grdAzienda
        '
        Me.grdAzienda.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAzienda.DataSource = Nothing
        resources.ApplyResources(Me.grdAzienda, "grdAzienda")
        Me.grdAzienda.FullRowSelect = True
        Me.grdAzienda.GridLines = True
        Me.grdAzienda.HideSelection = False
        Me.grdAzienda.MultiSelect = False
        Me.grdAzienda.Name = "grdAzienda"
        Me.grdAzienda.OwnerDraw = True
        Me.grdAzienda.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAzienda.SelectedColumnTint = System.Drawing.Color.FromArgb(15, 241, 239, 226)
        Me.grdAzienda.ShowCommandMenuOnRightClick = True
        Me.grdAzienda.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdAzienda, CType(resources.GetObject("grdAzienda.ShowHelp"), Boolean))
        Me.grdAzienda.Tag = "GUIDP_Azienda"
        Me.grdAzienda.TintSortColumn = True
        Me.grdAzienda.UseCompatibleStateImageBehavior = False
        Me.grdAzienda.UseCustomSelectionColors = True
        Me.grdAzienda.UseFiltering = True
        Me.grdAzienda.View = System.Windows.Forms.View.Details
        '
        'labAzienda
        '
        resources.ApplyResources(Me.labAzienda, "labAzienda")
        Me.labAzienda.Name = "labAzienda"
        Me.hlpProv.SetShowHelp(Me.labAzienda, CType(resources.GetObject("labAzienda.ShowHelp"), Boolean))
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdUtente)
        Me.P3.Controls.Add(Me.labUtente)
        Me.hlpProv.SetHelpKeyword(Me.P3, resources.GetString("P3.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P3, CType(resources.GetObject("P3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'grdUtente
        '
        Me.grdUtente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdUtente.DataSource = Nothing
        resources.ApplyResources(Me.grdUtente, "grdUtente")
        Me.grdUtente.FullRowSelect = True
        Me.grdUtente.GridLines = True
        Me.grdUtente.HideSelection = False
        Me.grdUtente.MultiSelect = False
        Me.grdUtente.Name = "grdUtente"
        Me.grdUtente.OwnerDraw = True
        Me.grdUtente.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdUtente.SelectedColumnTint = System.Drawing.Color.FromArgb(15, 241, 239, 226)
        Me.grdUtente.ShowCommandMenuOnRightClick = True
        Me.grdUtente.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdUtente, CType(resources.GetObject("grdUtente.ShowHelp"), Boolean))
        Me.grdUtente.TintSortColumn = True
        Me.grdUtente.UseCompatibleStateImageBehavior = False
        Me.grdUtente.UseCustomSelectionColors = True
        Me.grdUtente.UseFiltering = True
        Me.grdUtente.View = System.Windows.Forms.View.Details
        '
        'labUtente
        '
        resources.ApplyResources(Me.labUtente, "labUtente")
        Me.labUtente.Name = "labUtente"
        Me.hlpProv.SetShowHelp(Me.labUtente, CType(resources.GetObject("labUtente.ShowHelp"), Boolean))
        '
        'P4
        '
        Me.hlpProv.SetHelpKeyword(Me.P4, resources.GetString("P4.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P4, CType(resources.GetObject("P4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P4, "P4")
        Me.P4.Name = "P4"
        Me.hlpProv.SetShowHelp(Me.P4, CType(resources.GetObject("P4.ShowHelp"), Boolean))
        Me.P4.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        '
        'frmProProgetto
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmProProgetto"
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
        Me.panDate.ResumeLayout(False)
        Me.panDate.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAzienda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdUtente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStatoAzienda, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents labStato As System.Windows.Forms.Label
    Friend WithEvents comStato As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents panDS As System.Windows.Forms.GroupBox
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents panDate As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labdtInizio As System.Windows.Forms.Label
    Friend WithEvents comdtInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents labdtFine As System.Windows.Forms.Label
    Friend WithEvents comdtFine As System.Windows.Forms.DateTimePicker
    Friend WithEvents labdtScadenza As System.Windows.Forms.Label
    Friend WithEvents comdtScadenza As System.Windows.Forms.DateTimePicker
    Friend WithEvents cheflLinea As System.Windows.Forms.CheckBox
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents bsLocaleStatoAzienda As System.Windows.Forms.BindingSource
    Friend WithEvents grdAzienda As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents grdUtente As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents labUtente As System.Windows.Forms.Label
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
End Class
