<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProMacchina
    Inherits Core.WinManager.Forms.frmPro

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProMacchina))
        Me.panProcesso = New System.Windows.Forms.GroupBox()
        Me.uProcesso = New Jallavik.Macchine.Forms.UI.Trees.ucProcessoMarcatura()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.panTipoProdotto = New System.Windows.Forms.TableLayoutPanel()
        Me.labTipoProdotto = New System.Windows.Forms.Label()
        Me.comTipoProdotto = New System.Windows.Forms.ComboBox()
        Me.labStato = New System.Windows.Forms.Label()
        Me.comStato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panModello = New System.Windows.Forms.TableLayoutPanel()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.labMatricola = New System.Windows.Forms.Label()
        Me.txtMatricola = New System.Windows.Forms.TextBox()
        Me.labRevisione = New System.Windows.Forms.Label()
        Me.txtRevisione = New System.Windows.Forms.TextBox()
        Me.buRevisione = New System.Windows.Forms.Button()
        Me.labdtRevisione = New System.Windows.Forms.Label()
        Me.comdtRevisione = New System.Windows.Forms.DateTimePicker()
        Me.labAnno = New System.Windows.Forms.Label()
        Me.txtAnno = New System.Windows.Forms.TextBox()
        Me.labGUIDDirettiva = New System.Windows.Forms.Label()
        Me.comGUIDDirettiva = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labLocale = New System.Windows.Forms.Label()
        Me.comLocale = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.fraDettagli = New System.Windows.Forms.GroupBox()
        Me.panDettagli = New System.Windows.Forms.TableLayoutPanel()
        Me.labDenoCommerciale = New System.Windows.Forms.Label()
        Me.txtDenoCommerciale = New System.Windows.Forms.TextBox()
        Me.labUso = New System.Windows.Forms.Label()
        Me.txtUso = New System.Windows.Forms.TextBox()
        Me.labMarchio = New System.Windows.Forms.Label()
        Me.txtMarchio = New System.Windows.Forms.TextBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.P1a = New System.Windows.Forms.TabPage()
        Me.panP1aMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panValutazione = New System.Windows.Forms.GroupBox()
        Me.panP1a = New System.Windows.Forms.TableLayoutPanel()
        Me.labGUID_SchemaVR = New System.Windows.Forms.Label()
        Me.comGUID_SchemaVR = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.buInfoCampi = New System.Windows.Forms.Button()
        Me.labGUID_SchemaVR_isNew = New System.Windows.Forms.Label()
        Me.lnkSchemaVRHelp = New System.Windows.Forms.LinkLabel()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.panP2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cheflAllegatoIV = New System.Windows.Forms.CheckBox()
        Me.labflAllegatoIV = New System.Windows.Forms.Label()
        Me.grdAllegatoIV = New Jallavik.Framework.UI.List.ucDataListView()
        Me.cheflNormeA = New System.Windows.Forms.CheckBox()
        Me.panProcedura = New System.Windows.Forms.GroupBox()
        Me.txtProceduraDS = New System.Windows.Forms.TextBox()
        Me.P2a = New System.Windows.Forms.TabPage()
        Me.grdLogo = New Jallavik.Framework.UI.List.ucDataListView()
        Me.barLogo = New System.Windows.Forms.ToolStrip()
        Me.buAddLogo = New System.Windows.Forms.ToolStripButton()
        Me.buNullLogo = New System.Windows.Forms.ToolStripButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buDelLogo = New System.Windows.Forms.ToolStripButton()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdProgetto = New Jallavik.Framework.UI.List.ucDataListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.labCap = New System.Windows.Forms.Label()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleStatoProgetto = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsTipoProdotto = New System.Windows.Forms.BindingSource(Me.components)
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.bsNorma = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsSchema = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panProcesso.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panTipoProdotto.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panModello.SuspendLayout()
        Me.fraDettagli.SuspendLayout()
        Me.panDettagli.SuspendLayout()
        Me.P1a.SuspendLayout()
        Me.panP1aMain.SuspendLayout()
        Me.panValutazione.SuspendLayout()
        Me.panP1a.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.panP2.SuspendLayout()
        CType(Me.grdAllegatoIV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panProcedura.SuspendLayout()
        Me.P2a.SuspendLayout()
        CType(Me.grdLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barLogo.SuspendLayout()
        Me.P3.SuspendLayout()
        CType(Me.grdProgetto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStatoProgetto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTipoProdotto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.bsNorma, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grdStats
        '
        resources.ApplyResources(Me.grdStats, "grdStats")
        Me.hlpProv.SetShowHelp(Me.grdStats, CType(resources.GetObject("grdStats.ShowHelp"), Boolean))
        '
        'panProcesso
        '
        Me.panProcesso.Controls.Add(Me.uProcesso)
        resources.ApplyResources(Me.panProcesso, "panProcesso")
        Me.panProcesso.Name = "panProcesso"
        Me.hlpProv.SetShowHelp(Me.panProcesso, CType(resources.GetObject("panProcesso.ShowHelp"), Boolean))
        Me.panProcesso.TabStop = False
        '
        'uProcesso
        '
        resources.ApplyResources(Me.uProcesso, "uProcesso")
        Me.uProcesso.Name = "uProcesso"
        Me.hlpProv.SetShowHelp(Me.uProcesso, CType(resources.GetObject("uProcesso.ShowHelp"), Boolean))
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P1a)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P2a)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.hlpProv.SetHelpKeyword(Me.P1, resources.GetString("P1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P1, CType(resources.GetObject("P1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        resources.ApplyResources(Me.panP1, "panP1")
        Me.panP1.Controls.Add(Me.panCI, 0, 0)
        Me.panP1.Controls.Add(Me.panTipoProdotto, 0, 1)
        Me.panP1.Controls.Add(Me.panDS, 0, 2)
        Me.panP1.Controls.Add(Me.fraDettagli, 0, 3)
        Me.panP1.Name = "panP1"
        Me.hlpProv.SetShowHelp(Me.panP1, CType(resources.GetObject("panP1.ShowHelp"), Boolean))
        '
        'panCI
        '
        resources.ApplyResources(Me.panCI, "panCI")
        Me.panCI.Controls.Add(Me.labCI, 0, 0)
        Me.panCI.Controls.Add(Me.txtCI, 1, 0)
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
        Me.panCI.SetColumnSpan(Me.txtCI, 3)
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.hlpProv.SetShowHelp(Me.txtCI, CType(resources.GetObject("txtCI.ShowHelp"), Boolean))
        Me.txtCI.Tag = "CI"
        '
        'panTipoProdotto
        '
        resources.ApplyResources(Me.panTipoProdotto, "panTipoProdotto")
        Me.panTipoProdotto.Controls.Add(Me.labTipoProdotto, 0, 0)
        Me.panTipoProdotto.Controls.Add(Me.comTipoProdotto, 1, 0)
        Me.panTipoProdotto.Controls.Add(Me.labStato, 2, 0)
        Me.panTipoProdotto.Controls.Add(Me.comStato, 3, 0)
        Me.panTipoProdotto.Name = "panTipoProdotto"
        Me.hlpProv.SetShowHelp(Me.panTipoProdotto, CType(resources.GetObject("panTipoProdotto.ShowHelp"), Boolean))
        '
        'labTipoProdotto
        '
        resources.ApplyResources(Me.labTipoProdotto, "labTipoProdotto")
        Me.labTipoProdotto.Name = "labTipoProdotto"
        Me.hlpProv.SetShowHelp(Me.labTipoProdotto, CType(resources.GetObject("labTipoProdotto.ShowHelp"), Boolean))
        '
        'comTipoProdotto
        '
        resources.ApplyResources(Me.comTipoProdotto, "comTipoProdotto")
        Me.comTipoProdotto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipoProdotto.DropDownWidth = 300
        Me.comTipoProdotto.FormattingEnabled = True
        Me.comTipoProdotto.Name = "comTipoProdotto"
        Me.hlpProv.SetShowHelp(Me.comTipoProdotto, CType(resources.GetObject("comTipoProdotto.ShowHelp"), Boolean))
        Me.comTipoProdotto.Tag = "TipoProdotto"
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
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Controls.Add(Me.panModello)
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panModello
        '
        resources.ApplyResources(Me.panModello, "panModello")
        Me.panModello.Controls.Add(Me.labTipo, 0, 0)
        Me.panModello.Controls.Add(Me.txtTipo, 1, 0)
        Me.panModello.Controls.Add(Me.labMatricola, 0, 1)
        Me.panModello.Controls.Add(Me.txtMatricola, 1, 1)
        Me.panModello.Controls.Add(Me.labRevisione, 0, 2)
        Me.panModello.Controls.Add(Me.txtRevisione, 1, 2)
        Me.panModello.Controls.Add(Me.buRevisione, 2, 2)
        Me.panModello.Controls.Add(Me.labdtRevisione, 3, 2)
        Me.panModello.Controls.Add(Me.comdtRevisione, 4, 2)
        Me.panModello.Controls.Add(Me.labAnno, 5, 2)
        Me.panModello.Controls.Add(Me.txtAnno, 7, 2)
        Me.panModello.Controls.Add(Me.labGUIDDirettiva, 0, 3)
        Me.panModello.Controls.Add(Me.comGUIDDirettiva, 1, 3)
        Me.panModello.Controls.Add(Me.labLocale, 5, 3)
        Me.panModello.Controls.Add(Me.comLocale, 6, 3)
        Me.panModello.Name = "panModello"
        Me.hlpProv.SetShowHelp(Me.panModello, CType(resources.GetObject("panModello.ShowHelp"), Boolean))
        '
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, CType(resources.GetObject("labTipo.ShowHelp"), Boolean))
        '
        'txtTipo
        '
        Me.panModello.SetColumnSpan(Me.txtTipo, 7)
        resources.ApplyResources(Me.txtTipo, "txtTipo")
        Me.txtTipo.Name = "txtTipo"
        Me.hlpProv.SetShowHelp(Me.txtTipo, CType(resources.GetObject("txtTipo.ShowHelp"), Boolean))
        Me.txtTipo.Tag = "Tipo"
        '
        'labMatricola
        '
        resources.ApplyResources(Me.labMatricola, "labMatricola")
        Me.labMatricola.Name = "labMatricola"
        Me.hlpProv.SetShowHelp(Me.labMatricola, CType(resources.GetObject("labMatricola.ShowHelp"), Boolean))
        '
        'txtMatricola
        '
        Me.panModello.SetColumnSpan(Me.txtMatricola, 7)
        resources.ApplyResources(Me.txtMatricola, "txtMatricola")
        Me.txtMatricola.Name = "txtMatricola"
        Me.hlpProv.SetShowHelp(Me.txtMatricola, CType(resources.GetObject("txtMatricola.ShowHelp"), Boolean))
        Me.txtMatricola.Tag = "Matricola"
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
        'buRevisione
        '
        resources.ApplyResources(Me.buRevisione, "buRevisione")
        Me.buRevisione.Name = "buRevisione"
        Me.hlpProv.SetShowHelp(Me.buRevisione, CType(resources.GetObject("buRevisione.ShowHelp"), Boolean))
        Me.buRevisione.UseVisualStyleBackColor = True
        '
        'labdtRevisione
        '
        resources.ApplyResources(Me.labdtRevisione, "labdtRevisione")
        Me.labdtRevisione.Name = "labdtRevisione"
        Me.hlpProv.SetShowHelp(Me.labdtRevisione, CType(resources.GetObject("labdtRevisione.ShowHelp"), Boolean))
        '
        'comdtRevisione
        '
        resources.ApplyResources(Me.comdtRevisione, "comdtRevisione")
        Me.comdtRevisione.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.comdtRevisione.Name = "comdtRevisione"
        Me.hlpProv.SetShowHelp(Me.comdtRevisione, CType(resources.GetObject("comdtRevisione.ShowHelp"), Boolean))
        Me.comdtRevisione.Tag = "dtRevisione"
        '
        'labAnno
        '
        resources.ApplyResources(Me.labAnno, "labAnno")
        Me.panModello.SetColumnSpan(Me.labAnno, 2)
        Me.labAnno.Name = "labAnno"
        Me.hlpProv.SetShowHelp(Me.labAnno, CType(resources.GetObject("labAnno.ShowHelp"), Boolean))
        '
        'txtAnno
        '
        resources.ApplyResources(Me.txtAnno, "txtAnno")
        Me.txtAnno.Name = "txtAnno"
        Me.hlpProv.SetShowHelp(Me.txtAnno, CType(resources.GetObject("txtAnno.ShowHelp"), Boolean))
        Me.txtAnno.Tag = "Anno"
        '
        'labGUIDDirettiva
        '
        resources.ApplyResources(Me.labGUIDDirettiva, "labGUIDDirettiva")
        Me.labGUIDDirettiva.Name = "labGUIDDirettiva"
        Me.hlpProv.SetShowHelp(Me.labGUIDDirettiva, CType(resources.GetObject("labGUIDDirettiva.ShowHelp"), Boolean))
        '
        'comGUIDDirettiva
        '
        Me.panModello.SetColumnSpan(Me.comGUIDDirettiva, 4)
        resources.ApplyResources(Me.comGUIDDirettiva, "comGUIDDirettiva")
        Me.comGUIDDirettiva.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGUIDDirettiva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGUIDDirettiva.DropDownWidth = 400
        Me.comGUIDDirettiva.FormattingEnabled = True
        Me.comGUIDDirettiva.ImageList = Nothing
        Me.comGUIDDirettiva.Indent = 0
        Me.comGUIDDirettiva.LocaleImageList = Nothing
        Me.comGUIDDirettiva.Name = "comGUIDDirettiva"
        Me.hlpProv.SetShowHelp(Me.comGUIDDirettiva, CType(resources.GetObject("comGUIDDirettiva.ShowHelp"), Boolean))
        Me.comGUIDDirettiva.Tag = "GUIDDirettiva"
        '
        'labLocale
        '
        resources.ApplyResources(Me.labLocale, "labLocale")
        Me.labLocale.Name = "labLocale"
        Me.hlpProv.SetShowHelp(Me.labLocale, CType(resources.GetObject("labLocale.ShowHelp"), Boolean))
        '
        'comLocale
        '
        Me.panModello.SetColumnSpan(Me.comLocale, 2)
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
        'fraDettagli
        '
        Me.fraDettagli.Controls.Add(Me.panDettagli)
        resources.ApplyResources(Me.fraDettagli, "fraDettagli")
        Me.fraDettagli.Name = "fraDettagli"
        Me.hlpProv.SetShowHelp(Me.fraDettagli, CType(resources.GetObject("fraDettagli.ShowHelp"), Boolean))
        Me.fraDettagli.TabStop = False
        '
        'panDettagli
        '
        resources.ApplyResources(Me.panDettagli, "panDettagli")
        Me.panDettagli.Controls.Add(Me.labDenoCommerciale, 0, 0)
        Me.panDettagli.Controls.Add(Me.txtDenoCommerciale, 1, 0)
        Me.panDettagli.Controls.Add(Me.labUso, 0, 1)
        Me.panDettagli.Controls.Add(Me.txtUso, 1, 1)
        Me.panDettagli.Controls.Add(Me.labMarchio, 0, 2)
        Me.panDettagli.Controls.Add(Me.txtMarchio, 1, 2)
        Me.panDettagli.Controls.Add(Me.labDS, 0, 3)
        Me.panDettagli.Controls.Add(Me.txtDS, 0, 4)
        Me.panDettagli.Name = "panDettagli"
        Me.hlpProv.SetShowHelp(Me.panDettagli, CType(resources.GetObject("panDettagli.ShowHelp"), Boolean))
        '
        'labDenoCommerciale
        '
        resources.ApplyResources(Me.labDenoCommerciale, "labDenoCommerciale")
        Me.labDenoCommerciale.Name = "labDenoCommerciale"
        Me.hlpProv.SetShowHelp(Me.labDenoCommerciale, CType(resources.GetObject("labDenoCommerciale.ShowHelp"), Boolean))
        '
        'txtDenoCommerciale
        '
        resources.ApplyResources(Me.txtDenoCommerciale, "txtDenoCommerciale")
        Me.txtDenoCommerciale.Name = "txtDenoCommerciale"
        Me.hlpProv.SetShowHelp(Me.txtDenoCommerciale, CType(resources.GetObject("txtDenoCommerciale.ShowHelp"), Boolean))
        Me.txtDenoCommerciale.Tag = "DenoCommerciale"
        '
        'labUso
        '
        resources.ApplyResources(Me.labUso, "labUso")
        Me.labUso.Name = "labUso"
        Me.hlpProv.SetShowHelp(Me.labUso, CType(resources.GetObject("labUso.ShowHelp"), Boolean))
        '
        'txtUso
        '
        resources.ApplyResources(Me.txtUso, "txtUso")
        Me.txtUso.Name = "txtUso"
        Me.hlpProv.SetShowHelp(Me.txtUso, CType(resources.GetObject("txtUso.ShowHelp"), Boolean))
        Me.txtUso.Tag = "Uso"
        '
        'labMarchio
        '
        resources.ApplyResources(Me.labMarchio, "labMarchio")
        Me.labMarchio.Name = "labMarchio"
        Me.hlpProv.SetShowHelp(Me.labMarchio, CType(resources.GetObject("labMarchio.ShowHelp"), Boolean))
        '
        'txtMarchio
        '
        resources.ApplyResources(Me.txtMarchio, "txtMarchio")
        Me.txtMarchio.Name = "txtMarchio"
        Me.hlpProv.SetShowHelp(Me.txtMarchio, CType(resources.GetObject("txtMarchio.ShowHelp"), Boolean))
        Me.txtMarchio.Tag = "Marchio"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.panDettagli.SetColumnSpan(Me.labDS, 2)
        Me.labDS.Name = "labDS"
        Me.hlpProv.SetShowHelp(Me.labDS, CType(resources.GetObject("labDS.ShowHelp"), Boolean))
        '
        'txtDS
        '
        Me.panDettagli.SetColumnSpan(Me.txtDS, 2)
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        Me.hlpProv.SetShowHelp(Me.txtDS, CType(resources.GetObject("txtDS.ShowHelp"), Boolean))
        Me.txtDS.Tag = "DS"
        '
        'P1a
        '
        Me.P1a.Controls.Add(Me.panP1aMain)
        Me.hlpProv.SetHelpKeyword(Me.P1a, resources.GetString("P1a.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P1a, CType(resources.GetObject("P1a.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P1a, "P1a")
        Me.P1a.Name = "P1a"
        Me.hlpProv.SetShowHelp(Me.P1a, CType(resources.GetObject("P1a.ShowHelp"), Boolean))
        Me.P1a.UseVisualStyleBackColor = True
        '
        'panP1aMain
        '
        resources.ApplyResources(Me.panP1aMain, "panP1aMain")
        Me.panP1aMain.Controls.Add(Me.panProcesso, 0, 1)
        Me.panP1aMain.Controls.Add(Me.panValutazione, 0, 0)
        Me.hlpProv.SetHelpKeyword(Me.panP1aMain, resources.GetString("panP1aMain.HelpKeyword"))
        Me.panP1aMain.Name = "panP1aMain"
        Me.hlpProv.SetShowHelp(Me.panP1aMain, CType(resources.GetObject("panP1aMain.ShowHelp"), Boolean))
        '
        'panValutazione
        '
        resources.ApplyResources(Me.panValutazione, "panValutazione")
        Me.panValutazione.Controls.Add(Me.panP1a)
        Me.panValutazione.Name = "panValutazione"
        Me.hlpProv.SetShowHelp(Me.panValutazione, CType(resources.GetObject("panValutazione.ShowHelp"), Boolean))
        Me.panValutazione.TabStop = False
        '
        'panP1a
        '
        resources.ApplyResources(Me.panP1a, "panP1a")
        Me.panP1a.Controls.Add(Me.labGUID_SchemaVR, 0, 0)
        Me.panP1a.Controls.Add(Me.comGUID_SchemaVR, 1, 0)
        Me.panP1a.Controls.Add(Me.buInfoCampi, 2, 0)
        Me.panP1a.Controls.Add(Me.labGUID_SchemaVR_isNew, 1, 1)
        Me.panP1a.Controls.Add(Me.lnkSchemaVRHelp, 2, 1)
        Me.panP1a.Name = "panP1a"
        Me.hlpProv.SetShowHelp(Me.panP1a, CType(resources.GetObject("panP1a.ShowHelp"), Boolean))
        '
        'labGUID_SchemaVR
        '
        resources.ApplyResources(Me.labGUID_SchemaVR, "labGUID_SchemaVR")
        Me.labGUID_SchemaVR.Name = "labGUID_SchemaVR"
        Me.hlpProv.SetShowHelp(Me.labGUID_SchemaVR, CType(resources.GetObject("labGUID_SchemaVR.ShowHelp"), Boolean))
        '
        'comGUID_SchemaVR
        '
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
        'buInfoCampi
        '
        resources.ApplyResources(Me.buInfoCampi, "buInfoCampi")
        Me.buInfoCampi.Name = "buInfoCampi"
        Me.hlpProv.SetShowHelp(Me.buInfoCampi, CType(resources.GetObject("buInfoCampi.ShowHelp"), Boolean))
        Me.buInfoCampi.UseVisualStyleBackColor = True
        '
        'labGUID_SchemaVR_isNew
        '
        resources.ApplyResources(Me.labGUID_SchemaVR_isNew, "labGUID_SchemaVR_isNew")
        Me.labGUID_SchemaVR_isNew.Name = "labGUID_SchemaVR_isNew"
        Me.hlpProv.SetShowHelp(Me.labGUID_SchemaVR_isNew, CType(resources.GetObject("labGUID_SchemaVR_isNew.ShowHelp"), Boolean))
        '
        'lnkSchemaVRHelp
        '
        resources.ApplyResources(Me.lnkSchemaVRHelp, "lnkSchemaVRHelp")
        Me.lnkSchemaVRHelp.Name = "lnkSchemaVRHelp"
        Me.hlpProv.SetShowHelp(Me.lnkSchemaVRHelp, CType(resources.GetObject("lnkSchemaVRHelp.ShowHelp"), Boolean))
        Me.lnkSchemaVRHelp.TabStop = True
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panP2)
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'panP2
        '
        resources.ApplyResources(Me.panP2, "panP2")
        Me.panP2.Controls.Add(Me.cheflAllegatoIV, 0, 0)
        Me.panP2.Controls.Add(Me.labflAllegatoIV, 1, 1)
        Me.panP2.Controls.Add(Me.grdAllegatoIV, 1, 2)
        Me.panP2.Controls.Add(Me.cheflNormeA, 1, 3)
        Me.panP2.Controls.Add(Me.panProcedura, 0, 4)
        Me.panP2.Name = "panP2"
        Me.hlpProv.SetShowHelp(Me.panP2, CType(resources.GetObject("panP2.ShowHelp"), Boolean))
        '
        'cheflAllegatoIV
        '
        resources.ApplyResources(Me.cheflAllegatoIV, "cheflAllegatoIV")
        Me.panP2.SetColumnSpan(Me.cheflAllegatoIV, 2)
        Me.cheflAllegatoIV.Name = "cheflAllegatoIV"
        Me.hlpProv.SetShowHelp(Me.cheflAllegatoIV, CType(resources.GetObject("cheflAllegatoIV.ShowHelp"), Boolean))
        Me.cheflAllegatoIV.Tag = "flAllegatoIV"
        Me.cheflAllegatoIV.UseVisualStyleBackColor = True
        '
        'labflAllegatoIV
        '
        resources.ApplyResources(Me.labflAllegatoIV, "labflAllegatoIV")
        Me.labflAllegatoIV.Name = "labflAllegatoIV"
        Me.hlpProv.SetShowHelp(Me.labflAllegatoIV, CType(resources.GetObject("labflAllegatoIV.ShowHelp"), Boolean))
        '
        'grdAllegatoIV
        '
        Me.grdAllegatoIV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAllegatoIV.DataSource = Nothing
        resources.ApplyResources(Me.grdAllegatoIV, "grdAllegatoIV")
        Me.grdAllegatoIV.FullRowSelect = True
        Me.grdAllegatoIV.GridLines = True
        Me.grdAllegatoIV.HideSelection = False
        Me.grdAllegatoIV.MultiSelect = False
        Me.grdAllegatoIV.Name = "grdAllegatoIV"
        Me.grdAllegatoIV.OwnerDraw = True
        Me.grdAllegatoIV.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAllegatoIV.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdAllegatoIV.ShowCommandMenuOnRightClick = True
        Me.grdAllegatoIV.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdAllegatoIV, CType(resources.GetObject("grdAllegatoIV.ShowHelp"), Boolean))
        Me.grdAllegatoIV.Tag = "GUIDAllegatoIV"
        Me.grdAllegatoIV.TintSortColumn = True
        Me.grdAllegatoIV.UseCompatibleStateImageBehavior = False
        Me.grdAllegatoIV.UseCustomSelectionColors = True
        Me.grdAllegatoIV.UseFiltering = True
        Me.grdAllegatoIV.View = System.Windows.Forms.View.Details
        '
        'cheflNormeA
        '
        resources.ApplyResources(Me.cheflNormeA, "cheflNormeA")
        Me.cheflNormeA.Name = "cheflNormeA"
        Me.hlpProv.SetShowHelp(Me.cheflNormeA, CType(resources.GetObject("cheflNormeA.ShowHelp"), Boolean))
        Me.cheflNormeA.Tag = "flNormeA"
        Me.cheflNormeA.UseVisualStyleBackColor = True
        '
        'panProcedura
        '
        resources.ApplyResources(Me.panProcedura, "panProcedura")
        Me.panP2.SetColumnSpan(Me.panProcedura, 2)
        Me.panProcedura.Controls.Add(Me.txtProceduraDS)
        Me.panProcedura.Name = "panProcedura"
        Me.hlpProv.SetShowHelp(Me.panProcedura, CType(resources.GetObject("panProcedura.ShowHelp"), Boolean))
        Me.panProcedura.TabStop = False
        '
        'txtProceduraDS
        '
        resources.ApplyResources(Me.txtProceduraDS, "txtProceduraDS")
        Me.txtProceduraDS.Name = "txtProceduraDS"
        Me.txtProceduraDS.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtProceduraDS, CType(resources.GetObject("txtProceduraDS.ShowHelp"), Boolean))
        '
        'P2a
        '
        Me.P2a.Controls.Add(Me.grdLogo)
        Me.P2a.Controls.Add(Me.barLogo)
        Me.hlpProv.SetHelpKeyword(Me.P2a, resources.GetString("P2a.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2a, CType(resources.GetObject("P2a.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2a, "P2a")
        Me.P2a.Name = "P2a"
        Me.hlpProv.SetShowHelp(Me.P2a, CType(resources.GetObject("P2a.ShowHelp"), Boolean))
        Me.P2a.UseVisualStyleBackColor = True
        '
        'grdLogo
        '
        Me.grdLogo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdLogo.DataSource = Nothing
        resources.ApplyResources(Me.grdLogo, "grdLogo")
        Me.grdLogo.FullRowSelect = True
        Me.grdLogo.GridLines = True
        Me.grdLogo.HideSelection = False
        Me.grdLogo.MultiSelect = False
        Me.grdLogo.Name = "grdLogo"
        Me.grdLogo.OwnerDraw = True
        Me.grdLogo.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdLogo.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdLogo.ShowCommandMenuOnRightClick = True
        Me.grdLogo.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdLogo, CType(resources.GetObject("grdLogo.ShowHelp"), Boolean))
        Me.grdLogo.Tag = "GUIDF_fraBlob"
        Me.grdLogo.TintSortColumn = True
        Me.grdLogo.UseCompatibleStateImageBehavior = False
        Me.grdLogo.UseCustomSelectionColors = True
        Me.grdLogo.UseFiltering = True
        Me.grdLogo.View = System.Windows.Forms.View.Details
        '
        'barLogo
        '
        Me.barLogo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buAddLogo, Me.buNullLogo, Me.sep001, Me.buDelLogo})
        resources.ApplyResources(Me.barLogo, "barLogo")
        Me.barLogo.Name = "barLogo"
        Me.hlpProv.SetShowHelp(Me.barLogo, CType(resources.GetObject("barLogo.ShowHelp"), Boolean))
        '
        'buAddLogo
        '
        Me.buAddLogo.Image = My.Resources.Resources.tbrAdds16
        resources.ApplyResources(Me.buAddLogo, "buAddLogo")
        Me.buAddLogo.Name = "buAddLogo"
        '
        'buNullLogo
        '
        Me.buNullLogo.Image = My.Resources.Resources.tbrSetNulls16
        resources.ApplyResources(Me.buNullLogo, "buNullLogo")
        Me.buNullLogo.Name = "buNullLogo"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buDelLogo
        '
        Me.buDelLogo.Image = My.Resources.Resources.tbrDels16
        resources.ApplyResources(Me.buDelLogo, "buDelLogo")
        Me.buDelLogo.Name = "buDelLogo"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdProgetto)
        Me.P3.Controls.Add(Me.Label1)
        Me.hlpProv.SetHelpKeyword(Me.P3, resources.GetString("P3.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P3, CType(resources.GetObject("P3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'grdProgetto
        '
        Me.grdProgetto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdProgetto.DataSource = Nothing
        resources.ApplyResources(Me.grdProgetto, "grdProgetto")
        Me.grdProgetto.FullRowSelect = True
        Me.grdProgetto.GridLines = True
        Me.grdProgetto.HideSelection = False
        Me.grdProgetto.MultiSelect = False
        Me.grdProgetto.Name = "grdProgetto"
        Me.grdProgetto.OwnerDraw = True
        Me.grdProgetto.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdProgetto.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdProgetto.ShowCommandMenuOnRightClick = True
        Me.grdProgetto.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdProgetto, CType(resources.GetObject("grdProgetto.ShowHelp"), Boolean))
        Me.grdProgetto.Tag = "GUIDP_Progetto"
        Me.grdProgetto.TintSortColumn = True
        Me.grdProgetto.UseCompatibleStateImageBehavior = False
        Me.grdProgetto.UseCustomSelectionColors = True
        Me.grdProgetto.UseFiltering = True
        Me.grdProgetto.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.hlpProv.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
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
        'labCap
        '
        resources.ApplyResources(Me.labCap, "labCap")
        Me.labCap.Name = "labCap"
        Me.hlpProv.SetShowHelp(Me.labCap, CType(resources.GetObject("labCap.ShowHelp"), Boolean))
        '
        'bsLocaleStato
        '
        '
        'bsLocaleStatoProgetto
        '
        '
        'bsTipoProdotto
        '
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'bsNorma
        '
        Me.bsNorma.AllowNew = False
        '
        'bsSchema
        '
        Me.bsSchema.AllowNew = False
        '
        'frmProMacchina
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmProMacchina"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panProcesso.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.panCI.ResumeLayout(False)
        Me.panCI.PerformLayout()
        Me.panTipoProdotto.ResumeLayout(False)
        Me.panTipoProdotto.PerformLayout()
        Me.panDS.ResumeLayout(False)
        Me.panDS.PerformLayout()
        Me.panModello.ResumeLayout(False)
        Me.panModello.PerformLayout()
        Me.fraDettagli.ResumeLayout(False)
        Me.panDettagli.ResumeLayout(False)
        Me.panDettagli.PerformLayout()
        Me.P1a.ResumeLayout(False)
        Me.panP1aMain.ResumeLayout(False)
        Me.panP1aMain.PerformLayout()
        Me.panValutazione.ResumeLayout(False)
        Me.panValutazione.PerformLayout()
        Me.panP1a.ResumeLayout(False)
        Me.panP1a.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.panP2.ResumeLayout(False)
        Me.panP2.PerformLayout()
        CType(Me.grdAllegatoIV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panProcedura.ResumeLayout(False)
        Me.panProcedura.PerformLayout()
        Me.P2a.ResumeLayout(False)
        Me.P2a.PerformLayout()
        CType(Me.grdLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barLogo.ResumeLayout(False)
        Me.barLogo.PerformLayout()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdProgetto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStatoProgetto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTipoProdotto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        CType(Me.bsNorma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSchema, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents panDS As System.Windows.Forms.GroupBox
    Friend WithEvents labTipo As System.Windows.Forms.Label
    Friend WithEvents labRevisione As System.Windows.Forms.Label
    Friend WithEvents labUso As System.Windows.Forms.Label
    Friend WithEvents labDenoCommerciale As System.Windows.Forms.Label
    Friend WithEvents labMarchio As System.Windows.Forms.Label
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents txtDenoCommerciale As System.Windows.Forms.TextBox
    Friend WithEvents txtUso As System.Windows.Forms.TextBox
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents labCap As System.Windows.Forms.Label
    Friend WithEvents panModello As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtAnno As System.Windows.Forms.TextBox
    Friend WithEvents labAnno As System.Windows.Forms.Label
    Friend WithEvents labdtRevisione As System.Windows.Forms.Label
    Friend WithEvents comStato As Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labStato As System.Windows.Forms.Label
    Friend WithEvents txtMatricola As System.Windows.Forms.TextBox
    Friend WithEvents txtRevisione As System.Windows.Forms.TextBox
    Friend WithEvents labMatricola As System.Windows.Forms.Label
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents comdtRevisione As System.Windows.Forms.DateTimePicker
    Friend WithEvents buRevisione As System.Windows.Forms.Button
    Friend WithEvents txtMarchio As System.Windows.Forms.TextBox
    Friend WithEvents panProcesso As System.Windows.Forms.GroupBox
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bsLocaleStatoProgetto As System.Windows.Forms.BindingSource
    Friend WithEvents cheflAllegatoIV As System.Windows.Forms.CheckBox
    Friend WithEvents cheflNormeA As System.Windows.Forms.CheckBox
    Friend WithEvents panProcedura As System.Windows.Forms.GroupBox
    Friend WithEvents grdProgetto As Framework.UI.List.ucDataListView
    Friend WithEvents grdAllegatoIV As Framework.UI.List.ucDataListView
    Friend WithEvents labTipoProdotto As Label
    Friend WithEvents comTipoProdotto As ComboBox
    Friend WithEvents bsTipoProdotto As BindingSource
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents panP2 As TableLayoutPanel
    Friend WithEvents P1a As TabPage
    Friend WithEvents panP1a As TableLayoutPanel
    Friend WithEvents comGUID_SchemaVR As Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents fraDettagli As GroupBox
    Friend WithEvents panDettagli As TableLayoutPanel
    Friend WithEvents panP1 As TableLayoutPanel
    Friend WithEvents labGUIDDirettiva As Label
    Friend WithEvents comGUIDDirettiva As Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents labLocale As Label
    Friend WithEvents comLocale As Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents bsNorma As BindingSource
    Friend WithEvents bsSchema As BindingSource
    Friend WithEvents uProcesso As UI.Trees.ucProcessoMarcatura
    Friend WithEvents panP1aMain As TableLayoutPanel
    Friend WithEvents panValutazione As GroupBox
    Friend WithEvents lnkSchemaVRHelp As LinkLabel
    Friend WithEvents buInfoCampi As Button
    Friend WithEvents labGUID_SchemaVR As Label
    Friend WithEvents labGUID_SchemaVR_isNew As Label
    Friend WithEvents P2a As TabPage
    Friend WithEvents barLogo As ToolStrip
    Friend WithEvents buAddLogo As ToolStripButton
    Friend WithEvents buNullLogo As ToolStripButton
    Friend WithEvents sep001 As ToolStripSeparator
    Friend WithEvents buDelLogo As ToolStripButton
    Friend WithEvents grdLogo As Framework.UI.List.ucDataListView
    Friend WithEvents panTipoProdotto As TableLayoutPanel
    Friend WithEvents labflAllegatoIV As Label
    Friend WithEvents txtProceduraDS As TextBox
End Class
