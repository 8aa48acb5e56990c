<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProFascicoloTecnico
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
    'Non modificarla mai nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProFascicoloTecnico))
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.comGUID_SchemaVR = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labGUID_SchemaVR = New System.Windows.Forms.Label()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labRevisione = New System.Windows.Forms.Label()
        Me.txtRevisione = New System.Windows.Forms.TextBox()
        Me.labStato = New System.Windows.Forms.Label()
        Me.comStato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.comTipo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labDocNorma = New System.Windows.Forms.Label()
        Me.comDocNorma = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.panProgress = New System.Windows.Forms.GroupBox()
        Me.panDate = New System.Windows.Forms.TableLayoutPanel()
        Me.labDocdtDoc = New System.Windows.Forms.Label()
        Me.comDocdtDoc = New System.Windows.Forms.DateTimePicker()
        Me.labDocdtFine = New System.Windows.Forms.Label()
        Me.comDocdtFine = New System.Windows.Forms.DateTimePicker()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panDocTecnico = New System.Windows.Forms.TableLayoutPanel()
        Me.labDocFirma = New System.Windows.Forms.Label()
        Me.txtDocFirma = New System.Windows.Forms.TextBox()
        Me.labDocMansione = New System.Windows.Forms.Label()
        Me.txtDocMansione = New System.Windows.Forms.TextBox()
        Me.labLocale = New System.Windows.Forms.Label()
        Me.comLocale = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdMacchina = New Jallavik.Framework.UI.List.ucDataListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleStatoMacchina = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsNorma = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleTipo = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsOggettoEsterno = New System.Windows.Forms.BindingSource(Me.components)
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.bsSchema = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panProgress.SuspendLayout()
        Me.panDate.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panDocTecnico.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdMacchina, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStatoMacchina, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsNorma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOggettoEsterno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.bsSchema, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'T1
        '
        Me.hlpProv.SetShowHelp(Me.grdStats, CType(resources.GetObject("grdStats.ShowHelp"), Boolean))
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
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
        Me.panCI.Controls.Add(Me.comGUID_SchemaVR, 1, 3)
        Me.panCI.Controls.Add(Me.labGUID_SchemaVR, 0, 3)
        Me.panCI.Controls.Add(Me.labCI, 0, 0)
        Me.panCI.Controls.Add(Me.txtCI, 1, 0)
        Me.panCI.Controls.Add(Me.labRevisione, 2, 0)
        Me.panCI.Controls.Add(Me.txtRevisione, 3, 0)
        Me.panCI.Controls.Add(Me.labStato, 4, 0)
        Me.panCI.Controls.Add(Me.comStato, 5, 0)
        Me.panCI.Controls.Add(Me.labTipo, 0, 1)
        Me.panCI.Controls.Add(Me.comTipo, 1, 1)
        Me.panCI.Controls.Add(Me.labDocNorma, 0, 2)
        Me.panCI.Controls.Add(Me.comDocNorma, 1, 2)
        Me.panCI.Controls.Add(Me.panProgress, 0, 4)
        Me.panCI.Controls.Add(Me.panDS, 0, 5)
        Me.panCI.Name = "panCI"
        Me.hlpProv.SetShowHelp(Me.panCI, CType(resources.GetObject("panCI.ShowHelp"), Boolean))
        '
        'comGUID_SchemaVR
        '
        Me.panCI.SetColumnSpan(Me.comGUID_SchemaVR, 5)
        resources.ApplyResources(Me.comGUID_SchemaVR, "comGUID_SchemaVR")
        Me.comGUID_SchemaVR.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGUID_SchemaVR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGUID_SchemaVR.FormattingEnabled = True
        Me.comGUID_SchemaVR.ImageList = Nothing
        Me.comGUID_SchemaVR.Indent = 0
        Me.comGUID_SchemaVR.LocaleImageList = Nothing
        Me.comGUID_SchemaVR.Name = "comGUID_SchemaVR"
        Me.hlpProv.SetShowHelp(Me.comGUID_SchemaVR, CType(resources.GetObject("comGUID_SchemaVR.ShowHelp"), Boolean))
        Me.comGUID_SchemaVR.Tag = "GUID_SchemaVR"
        '
        'labGUID_SchemaVR
        '
        resources.ApplyResources(Me.labGUID_SchemaVR, "labGUID_SchemaVR")
        Me.labGUID_SchemaVR.Name = "labGUID_SchemaVR"
        Me.hlpProv.SetShowHelp(Me.labGUID_SchemaVR, CType(resources.GetObject("labGUID_SchemaVR.ShowHelp"), Boolean))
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
        'labRevisione
        '
        resources.ApplyResources(Me.labRevisione, "labRevisione")
        Me.labRevisione.Name = "labRevisione"
        Me.hlpProv.SetShowHelp(Me.labRevisione, CType(resources.GetObject("labRevisione.ShowHelp"), Boolean))
        '
        'txtRevisione
        '
        resources.ApplyResources(Me.txtRevisione, "txtRevisione")
        Me.txtRevisione.Name = "txtRevisione"
        Me.hlpProv.SetShowHelp(Me.txtRevisione, CType(resources.GetObject("txtRevisione.ShowHelp"), Boolean))
        Me.txtRevisione.Tag = "Revisione"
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
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, CType(resources.GetObject("labTipo.ShowHelp"), Boolean))
        '
        'comTipo
        '
        Me.panCI.SetColumnSpan(Me.comTipo, 5)
        resources.ApplyResources(Me.comTipo, "comTipo")
        Me.comTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipo.DropDownWidth = 400
        Me.comTipo.FormattingEnabled = True
        Me.comTipo.ImageList = Nothing
        Me.comTipo.Indent = 0
        Me.comTipo.LocaleImageList = Nothing
        Me.comTipo.Name = "comTipo"
        Me.hlpProv.SetShowHelp(Me.comTipo, CType(resources.GetObject("comTipo.ShowHelp"), Boolean))
        Me.comTipo.Tag = ""
        '
        'labDocNorma
        '
        resources.ApplyResources(Me.labDocNorma, "labDocNorma")
        Me.labDocNorma.Name = "labDocNorma"
        Me.hlpProv.SetShowHelp(Me.labDocNorma, CType(resources.GetObject("labDocNorma.ShowHelp"), Boolean))
        '
        'comDocNorma
        '
        Me.panCI.SetColumnSpan(Me.comDocNorma, 5)
        resources.ApplyResources(Me.comDocNorma, "comDocNorma")
        Me.comDocNorma.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comDocNorma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comDocNorma.DropDownWidth = 400
        Me.comDocNorma.FormattingEnabled = True
        Me.comDocNorma.ImageList = Nothing
        Me.comDocNorma.Indent = 0
        Me.comDocNorma.LocaleImageList = Nothing
        Me.comDocNorma.Name = "comDocNorma"
        Me.hlpProv.SetShowHelp(Me.comDocNorma, CType(resources.GetObject("comDocNorma.ShowHelp"), Boolean))
        '
        'panProgress
        '
        resources.ApplyResources(Me.panProgress, "panProgress")
        Me.panCI.SetColumnSpan(Me.panProgress, 6)
        Me.panProgress.Controls.Add(Me.panDate)
        Me.panProgress.Name = "panProgress"
        Me.hlpProv.SetShowHelp(Me.panProgress, CType(resources.GetObject("panProgress.ShowHelp"), Boolean))
        Me.panProgress.TabStop = False
        '
        'panDate
        '
        resources.ApplyResources(Me.panDate, "panDate")
        Me.panDate.Controls.Add(Me.labDocdtDoc, 0, 0)
        Me.panDate.Controls.Add(Me.comDocdtDoc, 1, 0)
        Me.panDate.Controls.Add(Me.labDocdtFine, 2, 0)
        Me.panDate.Controls.Add(Me.comDocdtFine, 3, 0)
        Me.panDate.Name = "panDate"
        Me.hlpProv.SetShowHelp(Me.panDate, CType(resources.GetObject("panDate.ShowHelp"), Boolean))
        '
        'labDocdtDoc
        '
        resources.ApplyResources(Me.labDocdtDoc, "labDocdtDoc")
        Me.labDocdtDoc.Name = "labDocdtDoc"
        Me.hlpProv.SetShowHelp(Me.labDocdtDoc, CType(resources.GetObject("labDocdtDoc.ShowHelp"), Boolean))
        '
        'comDocdtDoc
        '
        resources.ApplyResources(Me.comDocdtDoc, "comDocdtDoc")
        Me.comDocdtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.comDocdtDoc.Name = "comDocdtDoc"
        Me.hlpProv.SetShowHelp(Me.comDocdtDoc, CType(resources.GetObject("comDocdtDoc.ShowHelp"), Boolean))
        '
        'labDocdtFine
        '
        resources.ApplyResources(Me.labDocdtFine, "labDocdtFine")
        Me.labDocdtFine.Name = "labDocdtFine"
        Me.hlpProv.SetShowHelp(Me.labDocdtFine, CType(resources.GetObject("labDocdtFine.ShowHelp"), Boolean))
        '
        'comDocdtFine
        '
        resources.ApplyResources(Me.comDocdtFine, "comDocdtFine")
        Me.comDocdtFine.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.comDocdtFine.Name = "comDocdtFine"
        Me.hlpProv.SetShowHelp(Me.comDocdtFine, CType(resources.GetObject("comDocdtFine.ShowHelp"), Boolean))
        '
        'panDS
        '
        Me.panCI.SetColumnSpan(Me.panDS, 6)
        Me.panDS.Controls.Add(Me.panDocTecnico)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panDocTecnico
        '
        resources.ApplyResources(Me.panDocTecnico, "panDocTecnico")
        Me.panDocTecnico.Controls.Add(Me.labDocFirma, 0, 0)
        Me.panDocTecnico.Controls.Add(Me.txtDocFirma, 1, 0)
        Me.panDocTecnico.Controls.Add(Me.labDocMansione, 0, 1)
        Me.panDocTecnico.Controls.Add(Me.txtDocMansione, 1, 1)
        Me.panDocTecnico.Controls.Add(Me.labLocale, 0, 2)
        Me.panDocTecnico.Controls.Add(Me.comLocale, 1, 2)
        Me.panDocTecnico.Controls.Add(Me.labDS, 0, 3)
        Me.panDocTecnico.Controls.Add(Me.txtDS, 0, 4)
        Me.panDocTecnico.Name = "panDocTecnico"
        Me.hlpProv.SetShowHelp(Me.panDocTecnico, CType(resources.GetObject("panDocTecnico.ShowHelp"), Boolean))
        '
        'labDocFirma
        '
        resources.ApplyResources(Me.labDocFirma, "labDocFirma")
        Me.labDocFirma.Name = "labDocFirma"
        Me.hlpProv.SetShowHelp(Me.labDocFirma, CType(resources.GetObject("labDocFirma.ShowHelp"), Boolean))
        '
        'txtDocFirma
        '
        resources.ApplyResources(Me.txtDocFirma, "txtDocFirma")
        Me.txtDocFirma.Name = "txtDocFirma"
        Me.hlpProv.SetShowHelp(Me.txtDocFirma, CType(resources.GetObject("txtDocFirma.ShowHelp"), Boolean))
        '
        'labDocMansione
        '
        resources.ApplyResources(Me.labDocMansione, "labDocMansione")
        Me.labDocMansione.Name = "labDocMansione"
        Me.hlpProv.SetShowHelp(Me.labDocMansione, CType(resources.GetObject("labDocMansione.ShowHelp"), Boolean))
        '
        'txtDocMansione
        '
        resources.ApplyResources(Me.txtDocMansione, "txtDocMansione")
        Me.txtDocMansione.Name = "txtDocMansione"
        Me.hlpProv.SetShowHelp(Me.txtDocMansione, CType(resources.GetObject("txtDocMansione.ShowHelp"), Boolean))
        '
        'labLocale
        '
        resources.ApplyResources(Me.labLocale, "labLocale")
        Me.labLocale.Name = "labLocale"
        Me.hlpProv.SetShowHelp(Me.labLocale, CType(resources.GetObject("labLocale.ShowHelp"), Boolean))
        '
        'comLocale
        '
        resources.ApplyResources(Me.comLocale, "comLocale")
        Me.comLocale.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comLocale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLocale.FormattingEnabled = True
        Me.comLocale.ImageList = Nothing
        Me.comLocale.Indent = 0
        Me.comLocale.LocaleImageList = Nothing
        Me.comLocale.Name = "comLocale"
        Me.hlpProv.SetShowHelp(Me.comLocale, CType(resources.GetObject("comLocale.ShowHelp"), Boolean))
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.panDocTecnico.SetColumnSpan(Me.labDS, 2)
        Me.labDS.Name = "labDS"
        Me.hlpProv.SetShowHelp(Me.labDS, CType(resources.GetObject("labDS.ShowHelp"), Boolean))
        '
        'txtDS
        '
        Me.panDocTecnico.SetColumnSpan(Me.txtDS, 2)
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        Me.hlpProv.SetShowHelp(Me.txtDS, CType(resources.GetObject("txtDS.ShowHelp"), Boolean))
        Me.txtDS.Tag = "DS"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdMacchina)
        Me.P2.Controls.Add(Me.Label1)
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'grdMacchina
        '
        Me.grdMacchina.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdMacchina.DataSource = Nothing
        resources.ApplyResources(Me.grdMacchina, "grdMacchina")
        Me.grdMacchina.FullRowSelect = True
        Me.grdMacchina.GridLines = True
        Me.grdMacchina.HideSelection = False
        Me.grdMacchina.MultiSelect = False
        Me.grdMacchina.Name = "grdMacchina"
        Me.grdMacchina.OwnerDraw = True
        Me.grdMacchina.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdMacchina.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdMacchina.ShowCommandMenuOnRightClick = True
        Me.grdMacchina.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdMacchina, CType(resources.GetObject("grdMacchina.ShowHelp"), Boolean))
        Me.grdMacchina.Tag = "GUIDP_Macchina"
        Me.grdMacchina.TintSortColumn = True
        Me.grdMacchina.UseCompatibleStateImageBehavior = False
        Me.grdMacchina.UseCustomSelectionColors = True
        Me.grdMacchina.UseFiltering = True
        Me.grdMacchina.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.hlpProv.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'P3
        '
        Me.hlpProv.SetHelpKeyword(Me.P3, resources.GetString("P3.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P3, CType(resources.GetObject("P3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'bsSchema
        '
        Me.bsSchema.AllowNew = False
        '
        'frmProFascicoloTecnico
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmProFascicoloTecnico"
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
        Me.panProgress.ResumeLayout(False)
        Me.panProgress.PerformLayout()
        Me.panDate.ResumeLayout(False)
        Me.panDate.PerformLayout()
        Me.panDS.ResumeLayout(False)
        Me.panDS.PerformLayout()
        Me.panDocTecnico.ResumeLayout(False)
        Me.panDocTecnico.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdMacchina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStatoMacchina, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsNorma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOggettoEsterno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        CType(Me.bsSchema, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents labDocdtDoc As System.Windows.Forms.Label
    Friend WithEvents comDocdtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents labDocdtFine As System.Windows.Forms.Label
    Friend WithEvents comDocdtFine As System.Windows.Forms.DateTimePicker
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bsLocaleStatoMacchina As System.Windows.Forms.BindingSource
    Friend WithEvents grdMacchina As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents panProgress As System.Windows.Forms.GroupBox
    Friend WithEvents panDocTecnico As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDocFirma As System.Windows.Forms.Label
    Friend WithEvents labDocMansione As System.Windows.Forms.Label
    Friend WithEvents txtDocFirma As System.Windows.Forms.TextBox
    Friend WithEvents txtDocMansione As System.Windows.Forms.TextBox
    Friend WithEvents labTipo As System.Windows.Forms.Label
    Friend WithEvents txtRevisione As System.Windows.Forms.TextBox
    Friend WithEvents labRevisione As System.Windows.Forms.Label
    Friend WithEvents comTipo As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labDocNorma As System.Windows.Forms.Label
    Friend WithEvents comDocNorma As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents bsNorma As System.Windows.Forms.BindingSource
    Friend WithEvents bsLocaleTipo As System.Windows.Forms.BindingSource
    Friend WithEvents bsOggettoEsterno As System.Windows.Forms.BindingSource
    Friend WithEvents labLocale As System.Windows.Forms.Label
    Friend WithEvents comLocale As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labGUID_SchemaVR As System.Windows.Forms.Label
    Friend WithEvents comGUID_SchemaVR As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents bsSchema As System.Windows.Forms.BindingSource

End Class
