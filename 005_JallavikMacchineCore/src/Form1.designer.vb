Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.bsProgetti = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsCemFU = New Jallavik.Macchine.Datasets.cemfuDataSet()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.bsStatistiche = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ProvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.comBanner = New System.Windows.Forms.ComboBox()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.GUIDDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtCreazioneDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtModificaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContatoreModificheDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContatoreImportazioniDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContatoreEsportazioniDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UtenteCreazioneCIDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UtenteModificaCIDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.FlLineaDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GUIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GUIDPAziendaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CIDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DSDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtInizioDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtFineDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtScadenzaDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.tvTest = New Aga.Controls.Tree.TreeViewAdv()
        Me.colFirst = New Aga.Controls.Tree.TreeColumn()
        Me.colSecond = New Aga.Controls.Tree.TreeColumn()
        Me.colStateIco = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv()
        Me.colText = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.colMoreData = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.colExp = New Aga.Controls.Tree.NodeControls.ExpandingIcon()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.pan = New System.Windows.Forms.TableLayoutPanel()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UcGrid1 = New Jallavik.Framework.UI.Grid.ucGrid()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.buNdjSave = New System.Windows.Forms.Button()
        Me.buNdjLoad = New System.Windows.Forms.Button()
        Me.buMsgBoxExtraInfoHtml = New System.Windows.Forms.Button()
        Me.buShowTooltip = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.txtJSONText = New System.Windows.Forms.TextBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.webSearch = New System.Windows.Forms.WebBrowser()
        Me.labStatus = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.buSearch = New System.Windows.Forms.Button()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.grdMacchine = New BrightIdeasSoftware.DataListView()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdProgettoPadre = New BrightIdeasSoftware.DataListView()
        Me.BindingSource2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton2 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripDropDownButton6 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ApplicabileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NonApplicabileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NonEsaminatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.buImporta = New System.Windows.Forms.Button()
        Me.buEsporta = New System.Windows.Forms.Button()
        Me.txtDeconvertiOut = New System.Windows.Forms.TextBox()
        Me.buDeconverti = New System.Windows.Forms.Button()
        Me.txtConvertiOut = New System.Windows.Forms.TextBox()
        Me.buConverti = New System.Windows.Forms.Button()
        Me.txtIV = New System.Windows.Forms.TextBox()
        Me.txtTesto = New System.Windows.Forms.TextBox()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.grdCheck = New Jallavik.Framework.UI.List.ucDataListView()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.buEnsure = New System.Windows.Forms.Button()
        Me.txtGUID = New System.Windows.Forms.TextBox()
        Me.txtOggetto = New System.Windows.Forms.TextBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TV = New Aga.Controls.Tree.TreeViewAdv()
        Me.NodeStateIcon1 = New Aga.Controls.Tree.NodeControls.NodeStateIcon()
        Me.NodeTextBox1 = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.txtButtons = New System.Windows.Forms.TextBox()
        Me.buMostra = New System.Windows.Forms.Button()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.txtTitlePrompt = New System.Windows.Forms.TextBox()
        Me.txtTitleWIN = New System.Windows.Forms.TextBox()
        Me.cheMsgBoxRTLReading = New System.Windows.Forms.CheckBox()
        Me.cheMsgBoxRight = New System.Windows.Forms.CheckBox()
        Me.cheMsgBoxSetForeground = New System.Windows.Forms.CheckBox()
        Me.cheMsgBoxHelp = New System.Windows.Forms.CheckBox()
        Me.cheSystemModal = New System.Windows.Forms.CheckBox()
        Me.cheDefaultButton3 = New System.Windows.Forms.CheckBox()
        Me.cheDefaultButton2 = New System.Windows.Forms.CheckBox()
        Me.cheFatalException = New System.Windows.Forms.CheckBox()
        Me.cheInformation = New System.Windows.Forms.CheckBox()
        Me.cheExclamation = New System.Windows.Forms.CheckBox()
        Me.cheQuestion = New System.Windows.Forms.CheckBox()
        Me.cheCritical = New System.Windows.Forms.CheckBox()
        Me.cheRetryCancel = New System.Windows.Forms.CheckBox()
        Me.cheYesNo = New System.Windows.Forms.CheckBox()
        Me.cheYesNoCancel = New System.Windows.Forms.CheckBox()
        Me.cheAbortRetryIgnore = New System.Windows.Forms.CheckBox()
        Me.cheOkCancel = New System.Windows.Forms.CheckBox()
        Me.cheDefaultButton1 = New System.Windows.Forms.CheckBox()
        Me.cheOkOnly = New System.Windows.Forms.CheckBox()
        Me.cheApplicationModal = New System.Windows.Forms.CheckBox()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.bar11 = New System.Windows.Forms.ToolStrip()
        Me.comSelPro = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.buINIT = New System.Windows.Forms.ToolStripButton()
        Me.pt = New Jallavik.Framework.UI.PropertyTree.PropertyTree()
        Me.ppPane1 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.ppPane2 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.ppPane3 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.UcHeaderPanel1 = New Jallavik.Framework.UI.ucHeaderPanel()
        Me.panTestP12 = New System.Windows.Forms.TableLayoutPanel()
        Me.labTestP12c = New System.Windows.Forms.Label()
        Me.txtTestP12b = New System.Windows.Forms.TextBox()
        Me.labTestP12d = New System.Windows.Forms.Label()
        Me.comTestP12b = New System.Windows.Forms.ComboBox()
        Me.labTestP12e = New System.Windows.Forms.Label()
        Me.dtTestP12a = New System.Windows.Forms.DateTimePicker()
        Me.labTestP12f = New System.Windows.Forms.Label()
        Me.txtTestP12c = New System.Windows.Forms.TextBox()
        Me.comTestP12c = New System.Windows.Forms.ComboBox()
        Me.barTestP12 = New System.Windows.Forms.ToolStrip()
        Me.labTestP12a = New System.Windows.Forms.ToolStripLabel()
        Me.txtTestP12a = New System.Windows.Forms.ToolStripTextBox()
        Me.labTestP12b = New System.Windows.Forms.ToolStripLabel()
        Me.comTestP12a = New System.Windows.Forms.ToolStripComboBox()
        Me.buTestP12a = New System.Windows.Forms.ToolStripButton()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.lisIcone = New System.Windows.Forms.ListView()
        Me.barIcone = New System.Windows.Forms.ToolStrip()
        Me.buIconeGenera = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.X16ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X24ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X32ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X48ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X64ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.cheVerProd = New System.Windows.Forms.CheckBox()
        Me.opiVerGET = New System.Windows.Forms.RadioButton()
        Me.buVerDemo = New System.Windows.Forms.Button()
        Me.opiVerAdd = New System.Windows.Forms.RadioButton()
        Me.opiVerEdi = New System.Windows.Forms.RadioButton()
        Me.opiVerDel = New System.Windows.Forms.RadioButton()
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
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.barPercentuage = New System.Windows.Forms.ToolStrip()
        Me.buPercentuage = New System.Windows.Forms.ToolStripButton()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.bsMacchine = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSource3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Button18 = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button22 = New System.Windows.Forms.Button()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.diaFolder = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.bsProgetti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsCemFU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsStatistiche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.pan.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.grdMacchine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProgettoPadre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.grdCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.bar11.SuspendLayout()
        CType(Me.pt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ppPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ppPane1.SuspendLayout()
        CType(Me.ppPane2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ppPane2.SuspendLayout()
        CType(Me.ppPane3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ppPane3.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.UcHeaderPanel1.SuspendLayout()
        Me.panTestP12.SuspendLayout()
        Me.barTestP12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.barIcone.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.panVer.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.barPercentuage.SuspendLayout()
        CType(Me.bsMacchine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bsProgetti
        '
        Me.bsProgetti.DataMember = "Progetto"
        Me.bsProgetti.DataSource = Me.dsCemFU
        '
        'dsCemFU
        '
        Me.dsCemFU.DataSetName = "dsCemFU"
        Me.dsCemFU.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Fill"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(81, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Update"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(547, 3)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Guid"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'bsStatistiche
        '
        Me.bsStatistiche.DataMember = "Statistiche"
        Me.bsStatistiche.DataSource = Me.dsCemFU
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProvaToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(105, 26)
        '
        'ProvaToolStripMenuItem
        '
        Me.ProvaToolStripMenuItem.Name = "ProvaToolStripMenuItem"
        Me.ProvaToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.ProvaToolStripMenuItem.Text = "prova"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage12)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Controls.Add(Me.TabPage14)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(728, 496)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.comBanner)
        Me.TabPage1.Controls.Add(Me.Button26)
        Me.TabPage1.Controls.Add(Me.Button11)
        Me.TabPage1.Controls.Add(Me.DataGridView2)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(720, 470)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tabelle"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'comBanner
        '
        Me.comBanner.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comBanner.FormattingEnabled = True
        Me.comBanner.Location = New System.Drawing.Point(243, 13)
        Me.comBanner.Name = "comBanner"
        Me.comBanner.Size = New System.Drawing.Size(217, 21)
        Me.comBanner.TabIndex = 13
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(162, 0)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(75, 23)
        Me.Button26.TabIndex = 12
        Me.Button26.Text = "Localisation"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(466, 3)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(75, 23)
        Me.Button11.TabIndex = 8
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AutoGenerateColumns = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GUIDDataGridViewTextBoxColumn1, Me.DtCreazioneDataGridViewTextBoxColumn, Me.DtModificaDataGridViewTextBoxColumn, Me.ContatoreModificheDataGridViewTextBoxColumn, Me.ContatoreImportazioniDataGridViewTextBoxColumn, Me.ContatoreEsportazioniDataGridViewTextBoxColumn, Me.UtenteCreazioneCIDataGridViewTextBoxColumn, Me.UtenteModificaCIDataGridViewTextBoxColumn})
        Me.DataGridView2.DataSource = Me.bsStatistiche
        Me.DataGridView2.Location = New System.Drawing.Point(0, 227)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(714, 237)
        Me.DataGridView2.TabIndex = 7
        '
        'GUIDDataGridViewTextBoxColumn1
        '
        Me.GUIDDataGridViewTextBoxColumn1.DataPropertyName = "GUID"
        Me.GUIDDataGridViewTextBoxColumn1.HeaderText = "GUID"
        Me.GUIDDataGridViewTextBoxColumn1.Name = "GUIDDataGridViewTextBoxColumn1"
        '
        'DtCreazioneDataGridViewTextBoxColumn
        '
        Me.DtCreazioneDataGridViewTextBoxColumn.DataPropertyName = "dtCreazione"
        Me.DtCreazioneDataGridViewTextBoxColumn.HeaderText = "dtCreazione"
        Me.DtCreazioneDataGridViewTextBoxColumn.Name = "DtCreazioneDataGridViewTextBoxColumn"
        '
        'DtModificaDataGridViewTextBoxColumn
        '
        Me.DtModificaDataGridViewTextBoxColumn.DataPropertyName = "dtModifica"
        Me.DtModificaDataGridViewTextBoxColumn.HeaderText = "dtModifica"
        Me.DtModificaDataGridViewTextBoxColumn.Name = "DtModificaDataGridViewTextBoxColumn"
        '
        'ContatoreModificheDataGridViewTextBoxColumn
        '
        Me.ContatoreModificheDataGridViewTextBoxColumn.DataPropertyName = "ContatoreModifiche"
        Me.ContatoreModificheDataGridViewTextBoxColumn.HeaderText = "ContatoreModifiche"
        Me.ContatoreModificheDataGridViewTextBoxColumn.Name = "ContatoreModificheDataGridViewTextBoxColumn"
        '
        'ContatoreImportazioniDataGridViewTextBoxColumn
        '
        Me.ContatoreImportazioniDataGridViewTextBoxColumn.DataPropertyName = "ContatoreImportazioni"
        Me.ContatoreImportazioniDataGridViewTextBoxColumn.HeaderText = "ContatoreImportazioni"
        Me.ContatoreImportazioniDataGridViewTextBoxColumn.Name = "ContatoreImportazioniDataGridViewTextBoxColumn"
        '
        'ContatoreEsportazioniDataGridViewTextBoxColumn
        '
        Me.ContatoreEsportazioniDataGridViewTextBoxColumn.DataPropertyName = "ContatoreEsportazioni"
        Me.ContatoreEsportazioniDataGridViewTextBoxColumn.HeaderText = "ContatoreEsportazioni"
        Me.ContatoreEsportazioniDataGridViewTextBoxColumn.Name = "ContatoreEsportazioniDataGridViewTextBoxColumn"
        '
        'UtenteCreazioneCIDataGridViewTextBoxColumn
        '
        Me.UtenteCreazioneCIDataGridViewTextBoxColumn.DataPropertyName = "UtenteCreazioneCI"
        Me.UtenteCreazioneCIDataGridViewTextBoxColumn.HeaderText = "UtenteCreazioneCI"
        Me.UtenteCreazioneCIDataGridViewTextBoxColumn.Name = "UtenteCreazioneCIDataGridViewTextBoxColumn"
        '
        'UtenteModificaCIDataGridViewTextBoxColumn
        '
        Me.UtenteModificaCIDataGridViewTextBoxColumn.DataPropertyName = "UtenteModificaCI"
        Me.UtenteModificaCIDataGridViewTextBoxColumn.HeaderText = "UtenteModificaCI"
        Me.UtenteModificaCIDataGridViewTextBoxColumn.Name = "UtenteModificaCIDataGridViewTextBoxColumn"
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FlLineaDataGridViewCheckBoxColumn, Me.GUIDDataGridViewTextBoxColumn, Me.GUIDPAziendaDataGridViewTextBoxColumn, Me.CIDataGridViewTextBoxColumn, Me.StatoDataGridViewTextBoxColumn, Me.DSDataGridViewTextBoxColumn, Me.DtInizioDataGridViewTextBoxColumn, Me.DtFineDataGridViewTextBoxColumn, Me.DtScadenzaDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.bsProgetti
        Me.DataGridView1.Location = New System.Drawing.Point(0, 44)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(714, 177)
        Me.DataGridView1.TabIndex = 6
        '
        'FlLineaDataGridViewCheckBoxColumn
        '
        Me.FlLineaDataGridViewCheckBoxColumn.DataPropertyName = "flLinea"
        Me.FlLineaDataGridViewCheckBoxColumn.HeaderText = "flLinea"
        Me.FlLineaDataGridViewCheckBoxColumn.Name = "FlLineaDataGridViewCheckBoxColumn"
        '
        'GUIDDataGridViewTextBoxColumn
        '
        Me.GUIDDataGridViewTextBoxColumn.DataPropertyName = "GUID"
        Me.GUIDDataGridViewTextBoxColumn.HeaderText = "GUID"
        Me.GUIDDataGridViewTextBoxColumn.Name = "GUIDDataGridViewTextBoxColumn"
        '
        'GUIDPAziendaDataGridViewTextBoxColumn
        '
        Me.GUIDPAziendaDataGridViewTextBoxColumn.DataPropertyName = "GUIDP_Azienda"
        Me.GUIDPAziendaDataGridViewTextBoxColumn.HeaderText = "GUIDP_Azienda"
        Me.GUIDPAziendaDataGridViewTextBoxColumn.Name = "GUIDPAziendaDataGridViewTextBoxColumn"
        '
        'CIDataGridViewTextBoxColumn
        '
        Me.CIDataGridViewTextBoxColumn.DataPropertyName = "CI"
        Me.CIDataGridViewTextBoxColumn.HeaderText = "CI"
        Me.CIDataGridViewTextBoxColumn.Name = "CIDataGridViewTextBoxColumn"
        '
        'StatoDataGridViewTextBoxColumn
        '
        Me.StatoDataGridViewTextBoxColumn.DataPropertyName = "Stato"
        Me.StatoDataGridViewTextBoxColumn.HeaderText = "Stato"
        Me.StatoDataGridViewTextBoxColumn.Name = "StatoDataGridViewTextBoxColumn"
        '
        'DSDataGridViewTextBoxColumn
        '
        Me.DSDataGridViewTextBoxColumn.DataPropertyName = "DS"
        Me.DSDataGridViewTextBoxColumn.HeaderText = "DS"
        Me.DSDataGridViewTextBoxColumn.Name = "DSDataGridViewTextBoxColumn"
        '
        'DtInizioDataGridViewTextBoxColumn
        '
        Me.DtInizioDataGridViewTextBoxColumn.DataPropertyName = "dtInizio"
        Me.DtInizioDataGridViewTextBoxColumn.HeaderText = "dtInizio"
        Me.DtInizioDataGridViewTextBoxColumn.Name = "DtInizioDataGridViewTextBoxColumn"
        '
        'DtFineDataGridViewTextBoxColumn
        '
        Me.DtFineDataGridViewTextBoxColumn.DataPropertyName = "dtFine"
        Me.DtFineDataGridViewTextBoxColumn.HeaderText = "dtFine"
        Me.DtFineDataGridViewTextBoxColumn.Name = "DtFineDataGridViewTextBoxColumn"
        '
        'DtScadenzaDataGridViewTextBoxColumn
        '
        Me.DtScadenzaDataGridViewTextBoxColumn.DataPropertyName = "dtScadenza"
        Me.DtScadenzaDataGridViewTextBoxColumn.HeaderText = "dtScadenza"
        Me.DtScadenzaDataGridViewTextBoxColumn.Name = "DtScadenzaDataGridViewTextBoxColumn"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.tvTest)
        Me.TabPage2.Controls.Add(Me.Button27)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(720, 470)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tree"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'tvTest
        '
        Me.tvTest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvTest.BackColor = System.Drawing.SystemColors.Window
        Me.tvTest.BackColor2 = System.Drawing.SystemColors.Window
        Me.tvTest.BackgroundPaintMode = Aga.Controls.Tree.BackgroundPaintMode.Normal
        Me.tvTest.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvTest.Columns.Add(Me.colFirst)
        Me.tvTest.Columns.Add(Me.colSecond)
        Me.tvTest.DefaultToolTipProvider = Nothing
        Me.tvTest.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvTest.HighlightColorActive = System.Drawing.SystemColors.Highlight
        Me.tvTest.HighlightColorInactive = System.Drawing.SystemColors.InactiveBorder
        Me.tvTest.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvTest.LoadOnDemand = True
        Me.tvTest.Location = New System.Drawing.Point(3, 6)
        Me.tvTest.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.tvTest.Model = Nothing
        Me.tvTest.Name = "tvTest"
        Me.tvTest.NodeControls.Add(Me.colStateIco)
        Me.tvTest.NodeControls.Add(Me.colText)
        Me.tvTest.NodeControls.Add(Me.colMoreData)
        Me.tvTest.NodeControls.Add(Me.colExp)
        Me.tvTest.OnVisibleOverride = Nothing
        Me.tvTest.RowHeight = 18
        Me.tvTest.SelectedNode = Nothing
        Me.tvTest.ShowNodeToolTips = True
        Me.tvTest.Size = New System.Drawing.Size(538, 461)
        Me.tvTest.TabIndex = 9
        Me.tvTest.UseColumns = True
        '
        'colFirst
        '
        Me.colFirst.Header = "Nome"
        Me.colFirst.MinColumnWidth = 300
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colFirst.TooltipText = Nothing
        Me.colFirst.Width = 300
        '
        'colSecond
        '
        Me.colSecond.Header = "Data"
        Me.colSecond.MinColumnWidth = 150
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colSecond.TooltipText = Nothing
        Me.colSecond.Width = 150
        '
        'colStateIco
        '
        Me.colStateIco.DataPropertyName = "IconState"
        Me.colStateIco.ImageList = Nothing
        Me.colStateIco.LeftMargin = 1
        Me.colStateIco.ParentColumn = Me.colFirst
        Me.colStateIco.ScaleMode = Aga.Controls.Tree.ImageScaleMode.Clip
        '
        'colText
        '
        Me.colText.DataPropertyName = "Text"
        Me.colText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colText.IncrementalSearchEnabled = True
        Me.colText.LeftMargin = 1
        Me.colText.ParentColumn = Me.colFirst
        Me.colText.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colText.TrimMultiLine = True
        '
        'colMoreData
        '
        Me.colMoreData.DataPropertyName = "MoreData"
        Me.colMoreData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colMoreData.IncrementalSearchEnabled = True
        Me.colMoreData.LeftMargin = 1
        Me.colMoreData.ParentColumn = Me.colSecond
        Me.colMoreData.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colMoreData.VerticalAlign = Aga.Controls.Tree.VerticalAlignment.Top
        '
        'colExp
        '
        Me.colExp.LeftMargin = 0
        Me.colExp.ParentColumn = Nothing
        '
        'Button27
        '
        Me.Button27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button27.Location = New System.Drawing.Point(544, 6)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(75, 23)
        Me.Button27.TabIndex = 2
        Me.Button27.Text = "Init"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button20)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(720, 470)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "rtfRichTreeView"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(20, 20)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(263, 52)
        Me.Button20.TabIndex = 0
        Me.Button20.Tag = "Start / Stop"
        Me.Button20.Text = "Start / Stop"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.pan)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(720, 470)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'pan
        '
        Me.pan.ColumnCount = 2
        Me.pan.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pan.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pan.Controls.Add(Me.DataGridView3, 0, 0)
        Me.pan.Controls.Add(Me.GroupBox1, 1, 0)
        Me.pan.Controls.Add(Me.DataGridView4, 0, 1)
        Me.pan.Controls.Add(Me.UcGrid1, 1, 1)
        Me.pan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan.Location = New System.Drawing.Point(3, 3)
        Me.pan.Name = "pan"
        Me.pan.RowCount = 2
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pan.Size = New System.Drawing.Size(714, 464)
        Me.pan.TabIndex = 0
        '
        'DataGridView3
        '
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column6})
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(351, 226)
        Me.DataGridView3.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Items.AddRange(New Object() {"Prova", "Prova2"})
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button28)
        Me.GroupBox1.Controls.Add(Me.Button17)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(360, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(351, 226)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(9, 135)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(152, 23)
        Me.Button28.TabIndex = 6
        Me.Button28.Text = "Localizza pericoli e cartelli"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(167, 106)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(131, 23)
        Me.Button17.TabIndex = 5
        Me.Button17.Text = "Errore asincrono"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(6, 197)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 4
        Me.Button8.Text = "Carica grid"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(6, 106)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(155, 23)
        Me.Button7.TabIndex = 3
        Me.Button7.Text = "Proprieta"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(6, 77)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(292, 23)
        Me.Button6.TabIndex = 1
        Me.Button6.Text = "Crea rtfDataGridView"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Location = New System.Drawing.Point(6, 48)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(339, 23)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "Solleva un'eccezione non gestita"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(6, 19)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(339, 23)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "Solleva un'eccezione"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'DataGridView4
        '
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column2, Me.Column3, Me.Column5})
        Me.DataGridView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView4.Location = New System.Drawing.Point(3, 235)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(351, 226)
        Me.DataGridView4.TabIndex = 3
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 32
        '
        'Column2
        '
        Me.Column2.FalseValue = "0"
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.TrueValue = "1"
        Me.Column2.Width = 32
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 32
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 250
        '
        'UcGrid1
        '
        Me.UcGrid1.ColumnCheckVisible = True
        Me.UcGrid1.ColumnIconVisible = True
        Me.UcGrid1.ColumnRadioVisible = True
        Me.UcGrid1.DataMember = Nothing
        Me.UcGrid1.DataSource = Nothing
        Me.UcGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGrid1.Filter = Nothing
        Me.UcGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcGrid1.Location = New System.Drawing.Point(360, 235)
        Me.UcGrid1.MyValue = Nothing
        Me.UcGrid1.Name = "UcGrid1"
        Me.UcGrid1.PrimaryKeyName = "GUID"
        Me.UcGrid1.RadioCheckedRow = -1
        Me.UcGrid1.Size = New System.Drawing.Size(351, 226)
        Me.UcGrid1.TabIndex = 4
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.buNdjSave)
        Me.TabPage5.Controls.Add(Me.buNdjLoad)
        Me.TabPage5.Controls.Add(Me.buMsgBoxExtraInfoHtml)
        Me.TabPage5.Controls.Add(Me.buShowTooltip)
        Me.TabPage5.Controls.Add(Me.Button30)
        Me.TabPage5.Controls.Add(Me.Button29)
        Me.TabPage5.Controls.Add(Me.txtJSONText)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(720, 470)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'buNdjSave
        '
        Me.buNdjSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buNdjSave.Location = New System.Drawing.Point(493, 441)
        Me.buNdjSave.Name = "buNdjSave"
        Me.buNdjSave.Size = New System.Drawing.Size(75, 23)
        Me.buNdjSave.TabIndex = 7
        Me.buNdjSave.Text = "Ndj Save"
        Me.buNdjSave.UseVisualStyleBackColor = True
        '
        'buNdjLoad
        '
        Me.buNdjLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buNdjLoad.Location = New System.Drawing.Point(412, 441)
        Me.buNdjLoad.Name = "buNdjLoad"
        Me.buNdjLoad.Size = New System.Drawing.Size(75, 23)
        Me.buNdjLoad.TabIndex = 6
        Me.buNdjLoad.Text = "Ndj Load"
        Me.buNdjLoad.UseVisualStyleBackColor = True
        '
        'buMsgBoxExtraInfoHtml
        '
        Me.buMsgBoxExtraInfoHtml.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buMsgBoxExtraInfoHtml.Location = New System.Drawing.Point(249, 441)
        Me.buMsgBoxExtraInfoHtml.Name = "buMsgBoxExtraInfoHtml"
        Me.buMsgBoxExtraInfoHtml.Size = New System.Drawing.Size(157, 23)
        Me.buMsgBoxExtraInfoHtml.TabIndex = 5
        Me.buMsgBoxExtraInfoHtml.Text = "frmMsgBoxExtraInfoHtml"
        Me.buMsgBoxExtraInfoHtml.UseVisualStyleBackColor = True
        '
        'buShowTooltip
        '
        Me.buShowTooltip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buShowTooltip.Location = New System.Drawing.Point(168, 441)
        Me.buShowTooltip.Name = "buShowTooltip"
        Me.buShowTooltip.Size = New System.Drawing.Size(75, 23)
        Me.buShowTooltip.TabIndex = 4
        Me.buShowTooltip.Text = "Tooltip"
        Me.buShowTooltip.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button30.Location = New System.Drawing.Point(6, 441)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(75, 23)
        Me.Button30.TabIndex = 2
        Me.Button30.Text = "Animate"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button29.Location = New System.Drawing.Point(87, 441)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(75, 23)
        Me.Button29.TabIndex = 1
        Me.Button29.Text = "JSON"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'txtJSONText
        '
        Me.txtJSONText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJSONText.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJSONText.Location = New System.Drawing.Point(3, 3)
        Me.txtJSONText.Multiline = True
        Me.txtJSONText.Name = "txtJSONText"
        Me.txtJSONText.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtJSONText.Size = New System.Drawing.Size(711, 432)
        Me.txtJSONText.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Button21)
        Me.TabPage6.Controls.Add(Me.webSearch)
        Me.TabPage6.Controls.Add(Me.labStatus)
        Me.TabPage6.Controls.Add(Me.txtSearch)
        Me.TabPage6.Controls.Add(Me.buSearch)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(720, 470)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button21.Location = New System.Drawing.Point(463, 7)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(75, 23)
        Me.Button21.TabIndex = 4
        Me.Button21.Text = "Button21"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'webSearch
        '
        Me.webSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webSearch.Location = New System.Drawing.Point(9, 48)
        Me.webSearch.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webSearch.Name = "webSearch"
        Me.webSearch.Size = New System.Drawing.Size(610, 416)
        Me.webSearch.TabIndex = 3
        '
        'labStatus
        '
        Me.labStatus.AutoSize = True
        Me.labStatus.Location = New System.Drawing.Point(6, 32)
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(39, 13)
        Me.labStatus.TabIndex = 2
        Me.labStatus.Text = "Label1"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(6, 9)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(451, 20)
        Me.txtSearch.TabIndex = 1
        Me.txtSearch.Text = "98/37/CE"
        '
        'buSearch
        '
        Me.buSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buSearch.Location = New System.Drawing.Point(544, 6)
        Me.buSearch.Name = "buSearch"
        Me.buSearch.Size = New System.Drawing.Size(75, 23)
        Me.buSearch.TabIndex = 0
        Me.buSearch.Text = "Cerca"
        Me.buSearch.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.SplitContainer1)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(720, 470)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdMacchine)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdProgettoPadre)
        Me.SplitContainer1.Size = New System.Drawing.Size(714, 464)
        Me.SplitContainer1.SplitterDistance = 206
        Me.SplitContainer1.TabIndex = 0
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(285, 0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(331, 23)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(276, 20)
        Me.TextBox1.TabIndex = 1
        '
        'grdMacchine
        '
        Me.grdMacchine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMacchine.DataSource = Me.BindingSource1
        Me.grdMacchine.EmptyListMsg = "Elenco macchine"
        Me.grdMacchine.FullRowSelect = True
        Me.grdMacchine.HideSelection = False
        Me.grdMacchine.Location = New System.Drawing.Point(0, 28)
        Me.grdMacchine.MultiSelect = False
        Me.grdMacchine.Name = "grdMacchine"
        Me.grdMacchine.ShowGroups = False
        Me.grdMacchine.Size = New System.Drawing.Size(711, 176)
        Me.grdMacchine.TabIndex = 0
        Me.grdMacchine.UseCompatibleStateImageBehavior = False
        Me.grdMacchine.View = System.Windows.Forms.View.Details
        '
        'BindingSource1
        '
        Me.BindingSource1.DataMember = "Macchina"
        Me.BindingSource1.DataSource = Me.dsCemFU
        '
        'grdProgettoPadre
        '
        Me.grdProgettoPadre.DataSource = Me.BindingSource2
        Me.grdProgettoPadre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdProgettoPadre.FullRowSelect = True
        Me.grdProgettoPadre.HideSelection = False
        Me.grdProgettoPadre.HighlightBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdProgettoPadre.Location = New System.Drawing.Point(0, 0)
        Me.grdProgettoPadre.MultiSelect = False
        Me.grdProgettoPadre.Name = "grdProgettoPadre"
        Me.grdProgettoPadre.OwnerDraw = True
        Me.grdProgettoPadre.ShowGroups = False
        Me.grdProgettoPadre.Size = New System.Drawing.Size(714, 254)
        Me.grdProgettoPadre.TabIndex = 0
        Me.grdProgettoPadre.UseCompatibleStateImageBehavior = False
        Me.grdProgettoPadre.View = System.Windows.Forms.View.Details
        '
        'BindingSource2
        '
        Me.BindingSource2.DataMember = "Progetto"
        Me.BindingSource2.DataSource = Me.dsCemFU
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.ToolStrip2)
        Me.TabPage8.Controls.Add(Me.ToolStrip1)
        Me.TabPage8.Controls.Add(Me.buImporta)
        Me.TabPage8.Controls.Add(Me.buEsporta)
        Me.TabPage8.Controls.Add(Me.txtDeconvertiOut)
        Me.TabPage8.Controls.Add(Me.buDeconverti)
        Me.TabPage8.Controls.Add(Me.txtConvertiOut)
        Me.TabPage8.Controls.Add(Me.buConverti)
        Me.TabPage8.Controls.Add(Me.txtIV)
        Me.TabPage8.Controls.Add(Me.txtTesto)
        Me.TabPage8.Controls.Add(Me.txtKey)
        Me.TabPage8.Controls.Add(Me.Button12)
        Me.TabPage8.Controls.Add(Me.grdCheck)
        Me.TabPage8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(720, 470)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton5, Me.ToolStripSplitButton2, Me.ToolStripDropDownButton6})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 418)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(714, 49)
        Me.ToolStrip2.TabIndex = 12
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripDropDownButton5
        '
        Me.ToolStripDropDownButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripSeparator6, Me.ToolStripMenuItem6})
        Me.ToolStripDropDownButton5.Image = CType(resources.GetObject("ToolStripDropDownButton5.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton5.Name = "ToolStripDropDownButton5"
        Me.ToolStripDropDownButton5.Size = New System.Drawing.Size(74, 46)
        Me.ToolStripDropDownButton5.Text = "Conforme"
        Me.ToolStripDropDownButton5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(163, 30)
        Me.ToolStripMenuItem4.Text = "Conforme"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(163, 30)
        Me.ToolStripMenuItem5.Text = "Non conforme"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(160, 6)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(163, 30)
        Me.ToolStripMenuItem6.Text = "Non esaminato"
        '
        'ToolStripSplitButton2
        '
        Me.ToolStripSplitButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSplitButton2.Image = CType(resources.GetObject("ToolStripSplitButton2.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton2.Name = "ToolStripSplitButton2"
        Me.ToolStripSplitButton2.Size = New System.Drawing.Size(120, 46)
        Me.ToolStripSplitButton2.Text = "Firma: Mario Rossi"
        Me.ToolStripSplitButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripDropDownButton6
        '
        Me.ToolStripDropDownButton6.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDropDownButton6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.ToolStripDropDownButton6.Image = CType(resources.GetObject("ToolStripDropDownButton6.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton6.Name = "ToolStripDropDownButton6"
        Me.ToolStripDropDownButton6.Size = New System.Drawing.Size(148, 46)
        Me.ToolStripDropDownButton6.Text = "Data scheda: 19/04/2013"
        Me.ToolStripDropDownButton6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 23)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripDropDownButton1, Me.ToolStripButton2, Me.ToolStripSeparator3})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(714, 49)
        Me.ToolStrip1.TabIndex = 11
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(70, 46)
        Me.ToolStripButton1.Text = "Precedente"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 49)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApplicabileToolStripMenuItem, Me.NonApplicabileToolStripMenuItem, Me.ToolStripSeparator2, Me.NonEsaminatoToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(79, 46)
        Me.ToolStripDropDownButton1.Text = "Applicabile"
        Me.ToolStripDropDownButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ApplicabileToolStripMenuItem
        '
        Me.ApplicabileToolStripMenuItem.Image = CType(resources.GetObject("ApplicabileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ApplicabileToolStripMenuItem.Name = "ApplicabileToolStripMenuItem"
        Me.ApplicabileToolStripMenuItem.Size = New System.Drawing.Size(165, 30)
        Me.ApplicabileToolStripMenuItem.Text = "Applicabile"
        '
        'NonApplicabileToolStripMenuItem
        '
        Me.NonApplicabileToolStripMenuItem.Image = CType(resources.GetObject("NonApplicabileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NonApplicabileToolStripMenuItem.Name = "NonApplicabileToolStripMenuItem"
        Me.NonApplicabileToolStripMenuItem.Size = New System.Drawing.Size(165, 30)
        Me.NonApplicabileToolStripMenuItem.Text = "Non applicabile"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(162, 6)
        '
        'NonEsaminatoToolStripMenuItem
        '
        Me.NonEsaminatoToolStripMenuItem.Name = "NonEsaminatoToolStripMenuItem"
        Me.NonEsaminatoToolStripMenuItem.Size = New System.Drawing.Size(165, 30)
        Me.NonEsaminatoToolStripMenuItem.Text = "Non esaminato"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(68, 46)
        Me.ToolStripButton2.Text = "Successivo"
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 49)
        '
        'buImporta
        '
        Me.buImporta.Location = New System.Drawing.Point(110, 374)
        Me.buImporta.Name = "buImporta"
        Me.buImporta.Size = New System.Drawing.Size(75, 23)
        Me.buImporta.TabIndex = 10
        Me.buImporta.Text = "Importa"
        Me.buImporta.UseVisualStyleBackColor = True
        '
        'buEsporta
        '
        Me.buEsporta.Location = New System.Drawing.Point(16, 374)
        Me.buEsporta.Name = "buEsporta"
        Me.buEsporta.Size = New System.Drawing.Size(75, 23)
        Me.buEsporta.TabIndex = 9
        Me.buEsporta.Text = "Esporta"
        Me.buEsporta.UseVisualStyleBackColor = True
        '
        'txtDeconvertiOut
        '
        Me.txtDeconvertiOut.Location = New System.Drawing.Point(16, 347)
        Me.txtDeconvertiOut.Name = "txtDeconvertiOut"
        Me.txtDeconvertiOut.Size = New System.Drawing.Size(603, 21)
        Me.txtDeconvertiOut.TabIndex = 8
        '
        'buDeconverti
        '
        Me.buDeconverti.Location = New System.Drawing.Point(544, 292)
        Me.buDeconverti.Name = "buDeconverti"
        Me.buDeconverti.Size = New System.Drawing.Size(75, 23)
        Me.buDeconverti.TabIndex = 7
        Me.buDeconverti.Text = "Deconverti"
        Me.buDeconverti.UseVisualStyleBackColor = True
        '
        'txtConvertiOut
        '
        Me.txtConvertiOut.Location = New System.Drawing.Point(16, 295)
        Me.txtConvertiOut.Name = "txtConvertiOut"
        Me.txtConvertiOut.Size = New System.Drawing.Size(522, 21)
        Me.txtConvertiOut.TabIndex = 6
        '
        'buConverti
        '
        Me.buConverti.Location = New System.Drawing.Point(544, 248)
        Me.buConverti.Name = "buConverti"
        Me.buConverti.Size = New System.Drawing.Size(75, 23)
        Me.buConverti.TabIndex = 5
        Me.buConverti.Text = "Converti"
        Me.buConverti.UseVisualStyleBackColor = True
        '
        'txtIV
        '
        Me.txtIV.Location = New System.Drawing.Point(277, 222)
        Me.txtIV.Name = "txtIV"
        Me.txtIV.Size = New System.Drawing.Size(342, 21)
        Me.txtIV.TabIndex = 4
        '
        'txtTesto
        '
        Me.txtTesto.Location = New System.Drawing.Point(16, 248)
        Me.txtTesto.Name = "txtTesto"
        Me.txtTesto.Size = New System.Drawing.Size(522, 21)
        Me.txtTesto.TabIndex = 3
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(16, 222)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(255, 21)
        Me.txtKey.TabIndex = 2
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(16, 60)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 1
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'grdCheck
        '
        Me.grdCheck.DataSource = Nothing
        Me.grdCheck.FullRowSelect = True
        Me.grdCheck.GridLines = True
        Me.grdCheck.HideSelection = False
        Me.grdCheck.Location = New System.Drawing.Point(97, 60)
        Me.grdCheck.MenuLabelColumns = "Colonne"
        Me.grdCheck.MenuLabelGroupBy = "Raggruppa per '{0}'"
        Me.grdCheck.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
        Me.grdCheck.MenuLabelSelectColumns = "Seleziona colonne..."
        Me.grdCheck.MenuLabelSortAscending = "Ordine crescente per '{0}'"
        Me.grdCheck.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
        Me.grdCheck.MenuLabelTurnOffGroups = "Disattiva i gruppi"
        Me.grdCheck.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
        Me.grdCheck.MenuLabelUnsort = "Nessun ordinamento"
        Me.grdCheck.MultiSelect = False
        Me.grdCheck.Name = "grdCheck"
        Me.grdCheck.OwnerDraw = True
        Me.grdCheck.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdCheck.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdCheck.ShowCommandMenuOnRightClick = True
        Me.grdCheck.ShowGroups = False
        Me.grdCheck.Size = New System.Drawing.Size(522, 130)
        Me.grdCheck.TabIndex = 0
        Me.grdCheck.TintSortColumn = True
        Me.grdCheck.UseCompatibleStateImageBehavior = False
        Me.grdCheck.UseCustomSelectionColors = True
        Me.grdCheck.UseFiltering = True
        Me.grdCheck.View = System.Windows.Forms.View.Details
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.buEnsure)
        Me.TabPage9.Controls.Add(Me.txtGUID)
        Me.TabPage9.Controls.Add(Me.txtOggetto)
        Me.TabPage9.Controls.Add(Me.Button16)
        Me.TabPage9.Controls.Add(Me.Button15)
        Me.TabPage9.Controls.Add(Me.Button14)
        Me.TabPage9.Controls.Add(Me.Button13)
        Me.TabPage9.Controls.Add(Me.TV)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(720, 470)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'buEnsure
        '
        Me.buEnsure.Location = New System.Drawing.Point(531, 222)
        Me.buEnsure.Name = "buEnsure"
        Me.buEnsure.Size = New System.Drawing.Size(75, 23)
        Me.buEnsure.TabIndex = 13
        Me.buEnsure.Text = "Mostra"
        Me.buEnsure.UseVisualStyleBackColor = True
        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(531, 196)
        Me.txtGUID.Name = "txtGUID"
        Me.txtGUID.Size = New System.Drawing.Size(88, 20)
        Me.txtGUID.TabIndex = 12
        '
        'txtOggetto
        '
        Me.txtOggetto.Location = New System.Drawing.Point(531, 170)
        Me.txtOggetto.Name = "txtOggetto"
        Me.txtOggetto.Size = New System.Drawing.Size(88, 20)
        Me.txtOggetto.TabIndex = 11
        Me.txtOggetto.Text = "Azienda"
        '
        'Button16
        '
        Me.Button16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button16.Location = New System.Drawing.Point(626, 441)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(75, 23)
        Me.Button16.TabIndex = 10
        Me.Button16.Text = "Ricarica"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button15.Location = New System.Drawing.Point(626, 412)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 9
        Me.Button15.Text = "Carica"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button14.Location = New System.Drawing.Point(626, 35)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 23)
        Me.Button14.TabIndex = 8
        Me.Button14.Text = "Espandi"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button13.Location = New System.Drawing.Point(626, 6)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 23)
        Me.Button13.TabIndex = 1
        Me.Button13.Text = "Aziende"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'TV
        '
        Me.TV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TV.BackColor = System.Drawing.SystemColors.Window
        Me.TV.BackColor2 = System.Drawing.SystemColors.Window
        Me.TV.BackgroundPaintMode = Aga.Controls.Tree.BackgroundPaintMode.Normal
        Me.TV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV.DefaultToolTipProvider = Nothing
        Me.TV.DragDropMarkColor = System.Drawing.Color.Black
        Me.TV.HighlightColorActive = System.Drawing.SystemColors.Highlight
        Me.TV.HighlightColorInactive = System.Drawing.SystemColors.InactiveBorder
        Me.TV.LineColor = System.Drawing.SystemColors.ControlDark
        Me.TV.LoadOnDemand = True
        Me.TV.Location = New System.Drawing.Point(6, 6)
        Me.TV.Model = Nothing
        Me.TV.Name = "TV"
        Me.TV.NodeControls.Add(Me.NodeStateIcon1)
        Me.TV.NodeControls.Add(Me.NodeTextBox1)
        Me.TV.OnVisibleOverride = Nothing
        Me.TV.SelectedNode = Nothing
        Me.TV.Size = New System.Drawing.Size(614, 458)
        Me.TV.TabIndex = 0
        Me.TV.Text = "TreeViewAdv1"
        '
        'NodeStateIcon1
        '
        Me.NodeStateIcon1.LeftMargin = 1
        Me.NodeStateIcon1.ParentColumn = Nothing
        Me.NodeStateIcon1.ScaleMode = Aga.Controls.Tree.ImageScaleMode.Clip
        '
        'NodeTextBox1
        '
        Me.NodeTextBox1.DataPropertyName = "Text"
        Me.NodeTextBox1.IncrementalSearchEnabled = True
        Me.NodeTextBox1.LeftMargin = 3
        Me.NodeTextBox1.ParentColumn = Nothing
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.txtButtons)
        Me.TabPage10.Controls.Add(Me.buMostra)
        Me.TabPage10.Controls.Add(Me.txtPrompt)
        Me.TabPage10.Controls.Add(Me.txtTitlePrompt)
        Me.TabPage10.Controls.Add(Me.txtTitleWIN)
        Me.TabPage10.Controls.Add(Me.cheMsgBoxRTLReading)
        Me.TabPage10.Controls.Add(Me.cheMsgBoxRight)
        Me.TabPage10.Controls.Add(Me.cheMsgBoxSetForeground)
        Me.TabPage10.Controls.Add(Me.cheMsgBoxHelp)
        Me.TabPage10.Controls.Add(Me.cheSystemModal)
        Me.TabPage10.Controls.Add(Me.cheDefaultButton3)
        Me.TabPage10.Controls.Add(Me.cheDefaultButton2)
        Me.TabPage10.Controls.Add(Me.cheFatalException)
        Me.TabPage10.Controls.Add(Me.cheInformation)
        Me.TabPage10.Controls.Add(Me.cheExclamation)
        Me.TabPage10.Controls.Add(Me.cheQuestion)
        Me.TabPage10.Controls.Add(Me.cheCritical)
        Me.TabPage10.Controls.Add(Me.cheRetryCancel)
        Me.TabPage10.Controls.Add(Me.cheYesNo)
        Me.TabPage10.Controls.Add(Me.cheYesNoCancel)
        Me.TabPage10.Controls.Add(Me.cheAbortRetryIgnore)
        Me.TabPage10.Controls.Add(Me.cheOkCancel)
        Me.TabPage10.Controls.Add(Me.cheDefaultButton1)
        Me.TabPage10.Controls.Add(Me.cheOkOnly)
        Me.TabPage10.Controls.Add(Me.cheApplicationModal)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(720, 470)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "Msg"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'txtButtons
        '
        Me.txtButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtButtons.Location = New System.Drawing.Point(594, 12)
        Me.txtButtons.Name = "txtButtons"
        Me.txtButtons.Size = New System.Drawing.Size(119, 20)
        Me.txtButtons.TabIndex = 24
        Me.txtButtons.Text = "0"
        '
        'buMostra
        '
        Me.buMostra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buMostra.Location = New System.Drawing.Point(595, 441)
        Me.buMostra.Name = "buMostra"
        Me.buMostra.Size = New System.Drawing.Size(119, 23)
        Me.buMostra.TabIndex = 23
        Me.buMostra.Text = "Mostra"
        Me.buMostra.UseVisualStyleBackColor = True
        '
        'txtPrompt
        '
        Me.txtPrompt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrompt.Location = New System.Drawing.Point(7, 179)
        Me.txtPrompt.Multiline = True
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.Size = New System.Drawing.Size(706, 256)
        Me.txtPrompt.TabIndex = 22
        Me.txtPrompt.Text = "Prompt"
        '
        'txtTitlePrompt
        '
        Me.txtTitlePrompt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitlePrompt.Location = New System.Drawing.Point(7, 153)
        Me.txtTitlePrompt.Name = "txtTitlePrompt"
        Me.txtTitlePrompt.Size = New System.Drawing.Size(706, 20)
        Me.txtTitlePrompt.TabIndex = 21
        Me.txtTitlePrompt.Text = "TitlePrompt"
        '
        'txtTitleWIN
        '
        Me.txtTitleWIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitleWIN.Location = New System.Drawing.Point(8, 12)
        Me.txtTitleWIN.Name = "txtTitleWIN"
        Me.txtTitleWIN.Size = New System.Drawing.Size(580, 20)
        Me.txtTitleWIN.TabIndex = 20
        Me.txtTitleWIN.Text = "TitleWIN"
        '
        'cheMsgBoxRTLReading
        '
        Me.cheMsgBoxRTLReading.AutoSize = True
        Me.cheMsgBoxRTLReading.Location = New System.Drawing.Point(440, 130)
        Me.cheMsgBoxRTLReading.Name = "cheMsgBoxRTLReading"
        Me.cheMsgBoxRTLReading.Size = New System.Drawing.Size(171, 17)
        Me.cheMsgBoxRTLReading.TabIndex = 19
        Me.cheMsgBoxRTLReading.Tag = "1048576"
        Me.cheMsgBoxRTLReading.Text = "MsgBoxRtlReading = 1048576"
        Me.cheMsgBoxRTLReading.UseVisualStyleBackColor = True
        '
        'cheMsgBoxRight
        '
        Me.cheMsgBoxRight.AutoSize = True
        Me.cheMsgBoxRight.Location = New System.Drawing.Point(440, 107)
        Me.cheMsgBoxRight.Name = "cheMsgBoxRight"
        Me.cheMsgBoxRight.Size = New System.Drawing.Size(137, 17)
        Me.cheMsgBoxRight.TabIndex = 18
        Me.cheMsgBoxRight.Tag = "524288"
        Me.cheMsgBoxRight.Text = "MsgBoxRight = 524288"
        Me.cheMsgBoxRight.UseVisualStyleBackColor = True
        '
        'cheMsgBoxSetForeground
        '
        Me.cheMsgBoxSetForeground.AutoSize = True
        Me.cheMsgBoxSetForeground.Location = New System.Drawing.Point(440, 84)
        Me.cheMsgBoxSetForeground.Name = "cheMsgBoxSetForeground"
        Me.cheMsgBoxSetForeground.Size = New System.Drawing.Size(176, 17)
        Me.cheMsgBoxSetForeground.TabIndex = 17
        Me.cheMsgBoxSetForeground.Tag = "65536"
        Me.cheMsgBoxSetForeground.Text = "MsgBoxSetForeground = 65536"
        Me.cheMsgBoxSetForeground.UseVisualStyleBackColor = True
        '
        'cheMsgBoxHelp
        '
        Me.cheMsgBoxHelp.AutoSize = True
        Me.cheMsgBoxHelp.Location = New System.Drawing.Point(440, 61)
        Me.cheMsgBoxHelp.Name = "cheMsgBoxHelp"
        Me.cheMsgBoxHelp.Size = New System.Drawing.Size(128, 17)
        Me.cheMsgBoxHelp.TabIndex = 16
        Me.cheMsgBoxHelp.Tag = "16384"
        Me.cheMsgBoxHelp.Text = "MsgBoxHelp = 16384"
        Me.cheMsgBoxHelp.UseVisualStyleBackColor = True
        '
        'cheSystemModal
        '
        Me.cheSystemModal.AutoSize = True
        Me.cheSystemModal.Location = New System.Drawing.Point(440, 38)
        Me.cheSystemModal.Name = "cheSystemModal"
        Me.cheSystemModal.Size = New System.Drawing.Size(125, 17)
        Me.cheSystemModal.TabIndex = 15
        Me.cheSystemModal.Tag = "4096"
        Me.cheSystemModal.Text = "SystemModal = 4096"
        Me.cheSystemModal.UseVisualStyleBackColor = True
        '
        'cheDefaultButton3
        '
        Me.cheDefaultButton3.AutoSize = True
        Me.cheDefaultButton3.Location = New System.Drawing.Point(254, 128)
        Me.cheDefaultButton3.Name = "cheDefaultButton3"
        Me.cheDefaultButton3.Size = New System.Drawing.Size(127, 17)
        Me.cheDefaultButton3.TabIndex = 14
        Me.cheDefaultButton3.Tag = "512"
        Me.cheDefaultButton3.Text = "DefaultButton3 = 512"
        Me.cheDefaultButton3.UseVisualStyleBackColor = True
        '
        'cheDefaultButton2
        '
        Me.cheDefaultButton2.AutoSize = True
        Me.cheDefaultButton2.Location = New System.Drawing.Point(254, 105)
        Me.cheDefaultButton2.Name = "cheDefaultButton2"
        Me.cheDefaultButton2.Size = New System.Drawing.Size(127, 17)
        Me.cheDefaultButton2.TabIndex = 13
        Me.cheDefaultButton2.Tag = "256"
        Me.cheDefaultButton2.Text = "DefaultButton2 = 256"
        Me.cheDefaultButton2.UseVisualStyleBackColor = True
        '
        'cheFatalException
        '
        Me.cheFatalException.AutoSize = True
        Me.cheFatalException.Location = New System.Drawing.Point(254, 84)
        Me.cheFatalException.Name = "cheFatalException"
        Me.cheFatalException.Size = New System.Drawing.Size(120, 17)
        Me.cheFatalException.TabIndex = 12
        Me.cheFatalException.Tag = "80"
        Me.cheFatalException.Text = "FatalException = 80"
        Me.cheFatalException.UseVisualStyleBackColor = True
        '
        'cheInformation
        '
        Me.cheInformation.AutoSize = True
        Me.cheInformation.Location = New System.Drawing.Point(254, 61)
        Me.cheInformation.Name = "cheInformation"
        Me.cheInformation.Size = New System.Drawing.Size(102, 17)
        Me.cheInformation.TabIndex = 11
        Me.cheInformation.Tag = "64"
        Me.cheInformation.Text = "Information = 64"
        Me.cheInformation.UseVisualStyleBackColor = True
        '
        'cheExclamation
        '
        Me.cheExclamation.AutoSize = True
        Me.cheExclamation.Location = New System.Drawing.Point(254, 38)
        Me.cheExclamation.Name = "cheExclamation"
        Me.cheExclamation.Size = New System.Drawing.Size(107, 17)
        Me.cheExclamation.TabIndex = 10
        Me.cheExclamation.Tag = "48"
        Me.cheExclamation.Text = "Exclamation = 48"
        Me.cheExclamation.UseVisualStyleBackColor = True
        '
        'cheQuestion
        '
        Me.cheQuestion.AutoSize = True
        Me.cheQuestion.Location = New System.Drawing.Point(139, 130)
        Me.cheQuestion.Name = "cheQuestion"
        Me.cheQuestion.Size = New System.Drawing.Size(92, 17)
        Me.cheQuestion.TabIndex = 9
        Me.cheQuestion.Tag = "32"
        Me.cheQuestion.Text = "Question = 32"
        Me.cheQuestion.UseVisualStyleBackColor = True
        '
        'cheCritical
        '
        Me.cheCritical.AutoSize = True
        Me.cheCritical.Location = New System.Drawing.Point(139, 107)
        Me.cheCritical.Name = "cheCritical"
        Me.cheCritical.Size = New System.Drawing.Size(81, 17)
        Me.cheCritical.TabIndex = 8
        Me.cheCritical.Tag = "16"
        Me.cheCritical.Text = "Critical = 16"
        Me.cheCritical.UseVisualStyleBackColor = True
        '
        'cheRetryCancel
        '
        Me.cheRetryCancel.AutoSize = True
        Me.cheRetryCancel.Location = New System.Drawing.Point(139, 84)
        Me.cheRetryCancel.Name = "cheRetryCancel"
        Me.cheRetryCancel.Size = New System.Drawing.Size(102, 17)
        Me.cheRetryCancel.TabIndex = 7
        Me.cheRetryCancel.Tag = "5"
        Me.cheRetryCancel.Text = "RetryCancel = 5"
        Me.cheRetryCancel.UseVisualStyleBackColor = True
        '
        'cheYesNo
        '
        Me.cheYesNo.AutoSize = True
        Me.cheYesNo.Location = New System.Drawing.Point(139, 61)
        Me.cheYesNo.Name = "cheYesNo"
        Me.cheYesNo.Size = New System.Drawing.Size(76, 17)
        Me.cheYesNo.TabIndex = 6
        Me.cheYesNo.Tag = "4"
        Me.cheYesNo.Text = "YesNo = 4"
        Me.cheYesNo.UseVisualStyleBackColor = True
        '
        'cheYesNoCancel
        '
        Me.cheYesNoCancel.AutoSize = True
        Me.cheYesNoCancel.Location = New System.Drawing.Point(139, 38)
        Me.cheYesNoCancel.Name = "cheYesNoCancel"
        Me.cheYesNoCancel.Size = New System.Drawing.Size(109, 17)
        Me.cheYesNoCancel.TabIndex = 5
        Me.cheYesNoCancel.Tag = "3"
        Me.cheYesNoCancel.Text = "YesNoCancel = 3"
        Me.cheYesNoCancel.UseVisualStyleBackColor = True
        '
        'cheAbortRetryIgnore
        '
        Me.cheAbortRetryIgnore.AutoSize = True
        Me.cheAbortRetryIgnore.Location = New System.Drawing.Point(8, 130)
        Me.cheAbortRetryIgnore.Name = "cheAbortRetryIgnore"
        Me.cheAbortRetryIgnore.Size = New System.Drawing.Size(124, 17)
        Me.cheAbortRetryIgnore.TabIndex = 4
        Me.cheAbortRetryIgnore.Tag = "2"
        Me.cheAbortRetryIgnore.Text = "AbortRetryIgnore = 2"
        Me.cheAbortRetryIgnore.UseVisualStyleBackColor = True
        '
        'cheOkCancel
        '
        Me.cheOkCancel.AutoSize = True
        Me.cheOkCancel.Location = New System.Drawing.Point(8, 107)
        Me.cheOkCancel.Name = "cheOkCancel"
        Me.cheOkCancel.Size = New System.Drawing.Size(91, 17)
        Me.cheOkCancel.TabIndex = 3
        Me.cheOkCancel.Tag = "1"
        Me.cheOkCancel.Text = "OkCancel = 1"
        Me.cheOkCancel.UseVisualStyleBackColor = True
        '
        'cheDefaultButton1
        '
        Me.cheDefaultButton1.AutoSize = True
        Me.cheDefaultButton1.Location = New System.Drawing.Point(8, 84)
        Me.cheDefaultButton1.Name = "cheDefaultButton1"
        Me.cheDefaultButton1.Size = New System.Drawing.Size(115, 17)
        Me.cheDefaultButton1.TabIndex = 2
        Me.cheDefaultButton1.Tag = "0"
        Me.cheDefaultButton1.Text = "DefaultButton1 = 0"
        Me.cheDefaultButton1.UseVisualStyleBackColor = True
        '
        'cheOkOnly
        '
        Me.cheOkOnly.AutoSize = True
        Me.cheOkOnly.Location = New System.Drawing.Point(8, 61)
        Me.cheOkOnly.Name = "cheOkOnly"
        Me.cheOkOnly.Size = New System.Drawing.Size(79, 17)
        Me.cheOkOnly.TabIndex = 1
        Me.cheOkOnly.Tag = "0"
        Me.cheOkOnly.Text = "OkOnly = 0"
        Me.cheOkOnly.UseVisualStyleBackColor = True
        '
        'cheApplicationModal
        '
        Me.cheApplicationModal.AutoSize = True
        Me.cheApplicationModal.Location = New System.Drawing.Point(8, 38)
        Me.cheApplicationModal.Name = "cheApplicationModal"
        Me.cheApplicationModal.Size = New System.Drawing.Size(125, 17)
        Me.cheApplicationModal.TabIndex = 0
        Me.cheApplicationModal.Tag = "0"
        Me.cheApplicationModal.Text = "ApplicationModal = 0"
        Me.cheApplicationModal.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.bar11)
        Me.TabPage11.Controls.Add(Me.pt)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(720, 470)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "11"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'bar11
        '
        Me.bar11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.comSelPro, Me.ToolStripSeparator1, Me.buINIT})
        Me.bar11.Location = New System.Drawing.Point(0, 0)
        Me.bar11.Name = "bar11"
        Me.bar11.Size = New System.Drawing.Size(720, 25)
        Me.bar11.TabIndex = 1
        Me.bar11.Text = "ToolStrip1"
        '
        'comSelPro
        '
        Me.comSelPro.Name = "comSelPro"
        Me.comSelPro.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'buINIT
        '
        Me.buINIT.Image = CType(resources.GetObject("buINIT.Image"), System.Drawing.Image)
        Me.buINIT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buINIT.Name = "buINIT"
        Me.buINIT.Size = New System.Drawing.Size(48, 22)
        Me.buINIT.Text = "INIT"
        '
        'pt
        '
        Me.pt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pt.ImageList = Nothing
        Me.pt.Indent = 19
        Me.pt.Location = New System.Drawing.Point(0, 28)
        Me.pt.Name = "pt"
        Me.pt.PaneHeaderBeginColor = System.Drawing.Color.Empty
        Me.pt.PaneHeaderEndColor = System.Drawing.Color.Empty
        Me.pt.PaneHeaderVisible = False
        Me.pt.SelectedImageIndex = -1
        Me.pt.SelectedPaneNode = Nothing
        Me.pt.ShowLines = True
        Me.pt.ShowPlusMinus = True
        Me.pt.ShowRootLines = True
        Me.pt.ShowTreeView = False
        Me.pt.Size = New System.Drawing.Size(720, 442)
        Me.pt.SplitterColor = System.Drawing.SystemColors.AppWorkspace
        Me.pt.SplitterLeft = 0
        Me.pt.TabIndex = 0
        Me.pt.PaneNodes.Add(Me.ppPane1, 0, -1, -1)
        Me.pt.PaneNodes.Add(Me.ppPane2, 1, -1, -1)
        Me.pt.PaneNodes.Add(Me.ppPane3, 2, -1, -1)
        '
        'ppPane1
        '
        Me.ppPane1.ActiveControl = Nothing
        Me.ppPane1.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.ppPane1.BorderStyle = Jallavik.Framework.UI.BorderStyles.SingleLine
        Me.ppPane1.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.ppPane1.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.ppPane1.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ppPane1.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ppPane1.CaptionHeight = 26
        Me.ppPane1.CaptionPosition = Jallavik.Framework.UI.CaptionPositions._Off
        Me.ppPane1.CaptionText = "ppPane1"
        Me.ppPane1.CaptionVisible = True
        Me.ppPane1.Controls.Add(Me.Button23)
        Me.ppPane1.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ppPane1.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ppPane1.GradientEnd = System.Drawing.SystemColors.Window
        Me.ppPane1.GradientStart = System.Drawing.SystemColors.Window
        Me.ppPane1.ImageIndex = -1
        Me.ppPane1.Name = "ppPane1"
        Me.ppPane1.PanelIcon = Nothing
        Me.ppPane1.PanelIconImageList = Nothing
        Me.ppPane1.PanelIconIndex = 0
        Me.ppPane1.PanelIconVisible = True
        Me.ppPane1.SelectedImageIndex = -1
        Me.ppPane1.Text = "ppPane1"
        Me.ppPane1.TextAntialias = True
        '
        'Button23
        '
        Me.Button23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button23.Location = New System.Drawing.Point(0, 0)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(200, 100)
        Me.Button23.TabIndex = 0
        Me.Button23.Text = "Button23"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'ppPane2
        '
        Me.ppPane2.ActiveControl = Nothing
        Me.ppPane2.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.ppPane2.BorderStyle = Jallavik.Framework.UI.BorderStyles.SingleLine
        Me.ppPane2.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.ppPane2.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.ppPane2.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ppPane2.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ppPane2.CaptionHeight = 26
        Me.ppPane2.CaptionPosition = Jallavik.Framework.UI.CaptionPositions._Off
        Me.ppPane2.CaptionText = "ppPane2"
        Me.ppPane2.CaptionVisible = True
        Me.ppPane2.Controls.Add(Me.MonthCalendar1)
        Me.ppPane2.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ppPane2.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ppPane2.GradientEnd = System.Drawing.SystemColors.Window
        Me.ppPane2.GradientStart = System.Drawing.SystemColors.Window
        Me.ppPane2.ImageIndex = -1
        Me.ppPane2.Name = "ppPane2"
        Me.ppPane2.PanelIcon = Nothing
        Me.ppPane2.PanelIconImageList = Nothing
        Me.ppPane2.PanelIconIndex = 0
        Me.ppPane2.PanelIconVisible = False
        Me.ppPane2.SelectedImageIndex = -1
        Me.ppPane2.Text = "ppPane2"
        Me.ppPane2.TextAntialias = True
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthCalendar1.Location = New System.Drawing.Point(0, 0)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 0
        '
        'ppPane3
        '
        Me.ppPane3.ActiveControl = Nothing
        Me.ppPane3.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.ppPane3.BorderStyle = Jallavik.Framework.UI.BorderStyles.SingleLine
        Me.ppPane3.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.ppPane3.CaptionEndColor = System.Drawing.Color.Transparent
        Me.ppPane3.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ppPane3.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ppPane3.CaptionHeight = 26
        Me.ppPane3.CaptionPosition = Jallavik.Framework.UI.CaptionPositions._Off
        Me.ppPane3.CaptionText = "ppPane3"
        Me.ppPane3.CaptionVisible = True
        Me.ppPane3.Controls.Add(Me.Button24)
        Me.ppPane3.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.ppPane3.GradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.ppPane3.GradientStart = System.Drawing.SystemColors.Window
        Me.ppPane3.ImageIndex = -1
        Me.ppPane3.Name = "ppPane3"
        Me.ppPane3.PanelIcon = Nothing
        Me.ppPane3.PanelIconImageList = Nothing
        Me.ppPane3.PanelIconIndex = 0
        Me.ppPane3.PanelIconVisible = False
        Me.ppPane3.SelectedImageIndex = -1
        Me.ppPane3.Text = "ppPane3"
        Me.ppPane3.TextAntialias = True
        '
        'Button24
        '
        Me.Button24.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button24.Location = New System.Drawing.Point(299, 326)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(54, 0)
        Me.Button24.TabIndex = 0
        Me.Button24.Text = "Button24"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.UcHeaderPanel1)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(720, 470)
        Me.TabPage12.TabIndex = 11
        Me.TabPage12.Text = "12"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'UcHeaderPanel1
        '
        Me.UcHeaderPanel1.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.UcHeaderPanel1.BorderStyle = Jallavik.Framework.UI.BorderStyles.SingleLine
        Me.UcHeaderPanel1.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.UcHeaderPanel1.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.UcHeaderPanel1.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.UcHeaderPanel1.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.UcHeaderPanel1.CaptionHeight = 26
        Me.UcHeaderPanel1.CaptionPosition = Jallavik.Framework.UI.CaptionPositions._Off
        Me.UcHeaderPanel1.CaptionText = "Prova"
        Me.UcHeaderPanel1.CaptionVisible = True
        Me.UcHeaderPanel1.Controls.Add(Me.panTestP12)
        Me.UcHeaderPanel1.Controls.Add(Me.barTestP12)
        Me.UcHeaderPanel1.Controls.Add(Me.Button25)
        Me.UcHeaderPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcHeaderPanel1.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.UcHeaderPanel1.GradientEnd = System.Drawing.SystemColors.Window
        Me.UcHeaderPanel1.GradientStart = System.Drawing.SystemColors.Window
        Me.UcHeaderPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UcHeaderPanel1.Name = "UcHeaderPanel1"
        Me.UcHeaderPanel1.PanelIcon = Nothing
        Me.UcHeaderPanel1.PanelIconImageList = Nothing
        Me.UcHeaderPanel1.PanelIconIndex = 0
        Me.UcHeaderPanel1.PanelIconVisible = False
        Me.UcHeaderPanel1.Size = New System.Drawing.Size(720, 470)
        Me.UcHeaderPanel1.TabIndex = 0
        Me.UcHeaderPanel1.TextAntialias = True
        '
        'panTestP12
        '
        Me.panTestP12.ColumnCount = 3
        Me.panTestP12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panTestP12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.66666!))
        Me.panTestP12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.panTestP12.Controls.Add(Me.labTestP12c, 0, 0)
        Me.panTestP12.Controls.Add(Me.txtTestP12b, 1, 0)
        Me.panTestP12.Controls.Add(Me.labTestP12d, 0, 1)
        Me.panTestP12.Controls.Add(Me.comTestP12b, 1, 1)
        Me.panTestP12.Controls.Add(Me.labTestP12e, 0, 2)
        Me.panTestP12.Controls.Add(Me.dtTestP12a, 1, 2)
        Me.panTestP12.Controls.Add(Me.labTestP12f, 0, 3)
        Me.panTestP12.Controls.Add(Me.txtTestP12c, 1, 3)
        Me.panTestP12.Controls.Add(Me.comTestP12c, 2, 1)
        Me.panTestP12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTestP12.Location = New System.Drawing.Point(0, 25)
        Me.panTestP12.Name = "panTestP12"
        Me.panTestP12.RowCount = 4
        Me.panTestP12.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panTestP12.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panTestP12.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panTestP12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panTestP12.Size = New System.Drawing.Size(713, 412)
        Me.panTestP12.TabIndex = 1
        '
        'labTestP12c
        '
        Me.labTestP12c.AutoSize = True
        Me.labTestP12c.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTestP12c.Location = New System.Drawing.Point(3, 0)
        Me.labTestP12c.Name = "labTestP12c"
        Me.labTestP12c.Size = New System.Drawing.Size(76, 26)
        Me.labTestP12c.TabIndex = 0
        Me.labTestP12c.Text = "txtTestP12b:"
        Me.labTestP12c.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTestP12b
        '
        Me.txtTestP12b.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTestP12b.Location = New System.Drawing.Point(85, 3)
        Me.txtTestP12b.Name = "txtTestP12b"
        Me.txtTestP12b.Size = New System.Drawing.Size(414, 20)
        Me.txtTestP12b.TabIndex = 1
        '
        'labTestP12d
        '
        Me.labTestP12d.AutoSize = True
        Me.labTestP12d.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTestP12d.Location = New System.Drawing.Point(3, 26)
        Me.labTestP12d.Name = "labTestP12d"
        Me.labTestP12d.Size = New System.Drawing.Size(76, 27)
        Me.labTestP12d.TabIndex = 2
        Me.labTestP12d.Text = "comTestP12b:"
        Me.labTestP12d.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comTestP12b
        '
        Me.comTestP12b.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTestP12b.FormattingEnabled = True
        Me.comTestP12b.Location = New System.Drawing.Point(85, 29)
        Me.comTestP12b.Name = "comTestP12b"
        Me.comTestP12b.Size = New System.Drawing.Size(414, 21)
        Me.comTestP12b.TabIndex = 3
        '
        'labTestP12e
        '
        Me.labTestP12e.AutoSize = True
        Me.labTestP12e.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTestP12e.Location = New System.Drawing.Point(3, 53)
        Me.labTestP12e.Name = "labTestP12e"
        Me.labTestP12e.Size = New System.Drawing.Size(76, 26)
        Me.labTestP12e.TabIndex = 4
        Me.labTestP12e.Text = "dtTestP12a:"
        Me.labTestP12e.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtTestP12a
        '
        Me.dtTestP12a.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtTestP12a.Location = New System.Drawing.Point(85, 56)
        Me.dtTestP12a.Name = "dtTestP12a"
        Me.dtTestP12a.Size = New System.Drawing.Size(414, 20)
        Me.dtTestP12a.TabIndex = 5
        '
        'labTestP12f
        '
        Me.labTestP12f.AutoSize = True
        Me.labTestP12f.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTestP12f.Location = New System.Drawing.Point(3, 79)
        Me.labTestP12f.Name = "labTestP12f"
        Me.labTestP12f.Size = New System.Drawing.Size(76, 333)
        Me.labTestP12f.TabIndex = 6
        Me.labTestP12f.Text = "txtTestP12c:"
        Me.labTestP12f.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTestP12c
        '
        Me.txtTestP12c.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTestP12c.Location = New System.Drawing.Point(85, 82)
        Me.txtTestP12c.Multiline = True
        Me.txtTestP12c.Name = "txtTestP12c"
        Me.txtTestP12c.Size = New System.Drawing.Size(414, 327)
        Me.txtTestP12c.TabIndex = 7
        '
        'comTestP12c
        '
        Me.comTestP12c.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTestP12c.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.comTestP12c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTestP12c.FormattingEnabled = True
        Me.comTestP12c.Location = New System.Drawing.Point(505, 29)
        Me.comTestP12c.Name = "comTestP12c"
        Me.comTestP12c.Size = New System.Drawing.Size(205, 21)
        Me.comTestP12c.TabIndex = 8
        '
        'barTestP12
        '
        Me.barTestP12.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labTestP12a, Me.txtTestP12a, Me.labTestP12b, Me.comTestP12a, Me.buTestP12a})
        Me.barTestP12.Location = New System.Drawing.Point(0, 0)
        Me.barTestP12.Name = "barTestP12"
        Me.barTestP12.Size = New System.Drawing.Size(713, 25)
        Me.barTestP12.TabIndex = 2
        Me.barTestP12.Text = "ToolStrip3"
        '
        'labTestP12a
        '
        Me.labTestP12a.Name = "labTestP12a"
        Me.labTestP12a.Size = New System.Drawing.Size(69, 22)
        Me.labTestP12a.Text = "txtTestP12a:"
        '
        'txtTestP12a
        '
        Me.txtTestP12a.Name = "txtTestP12a"
        Me.txtTestP12a.Size = New System.Drawing.Size(150, 25)
        '
        'labTestP12b
        '
        Me.labTestP12b.Name = "labTestP12b"
        Me.labTestP12b.Size = New System.Drawing.Size(79, 22)
        Me.labTestP12b.Text = "comTestP12a:"
        '
        'comTestP12a
        '
        Me.comTestP12a.Name = "comTestP12a"
        Me.comTestP12a.Size = New System.Drawing.Size(300, 25)
        '
        'buTestP12a
        '
        Me.buTestP12a.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.buTestP12a.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buTestP12a.Name = "buTestP12a"
        Me.buTestP12a.Size = New System.Drawing.Size(46, 22)
        Me.buTestP12a.Text = "Enable"
        '
        'Button25
        '
        Me.Button25.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button25.Location = New System.Drawing.Point(446, 300)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(0, 0)
        Me.Button25.TabIndex = 0
        Me.Button25.Text = "Button25"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.lisIcone)
        Me.TabPage13.Controls.Add(Me.barIcone)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(720, 470)
        Me.TabPage13.TabIndex = 12
        Me.TabPage13.Text = "Icone"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'lisIcone
        '
        Me.lisIcone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lisIcone.HideSelection = False
        Me.lisIcone.Location = New System.Drawing.Point(3, 28)
        Me.lisIcone.Name = "lisIcone"
        Me.lisIcone.Size = New System.Drawing.Size(714, 439)
        Me.lisIcone.TabIndex = 0
        Me.lisIcone.UseCompatibleStateImageBehavior = False
        '
        'barIcone
        '
        Me.barIcone.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buIconeGenera, Me.ToolStripSplitButton1})
        Me.barIcone.Location = New System.Drawing.Point(3, 3)
        Me.barIcone.Name = "barIcone"
        Me.barIcone.Size = New System.Drawing.Size(714, 25)
        Me.barIcone.TabIndex = 1
        Me.barIcone.Text = "ToolStrip2"
        '
        'buIconeGenera
        '
        Me.buIconeGenera.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buIconeGenera.Name = "buIconeGenera"
        Me.buIconeGenera.Size = New System.Drawing.Size(167, 22)
        Me.buIconeGenera.Text = "Componi icona da elementi..."
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.X16ToolStripMenuItem, Me.X24ToolStripMenuItem, Me.X32ToolStripMenuItem, Me.X48ToolStripMenuItem, Me.X64ToolStripMenuItem})
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripSplitButton1.Text = "Genera libreria icone"
        '
        'X16ToolStripMenuItem
        '
        Me.X16ToolStripMenuItem.Name = "X16ToolStripMenuItem"
        Me.X16ToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.X16ToolStripMenuItem.Text = "16x16"
        '
        'X24ToolStripMenuItem
        '
        Me.X24ToolStripMenuItem.Name = "X24ToolStripMenuItem"
        Me.X24ToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.X24ToolStripMenuItem.Text = "24x24"
        '
        'X32ToolStripMenuItem
        '
        Me.X32ToolStripMenuItem.Name = "X32ToolStripMenuItem"
        Me.X32ToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.X32ToolStripMenuItem.Text = "32x32"
        '
        'X48ToolStripMenuItem
        '
        Me.X48ToolStripMenuItem.Name = "X48ToolStripMenuItem"
        Me.X48ToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.X48ToolStripMenuItem.Text = "48x48"
        '
        'X64ToolStripMenuItem
        '
        Me.X64ToolStripMenuItem.Name = "X64ToolStripMenuItem"
        Me.X64ToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.X64ToolStripMenuItem.Text = "64x64"
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.cheVerProd)
        Me.TabPage14.Controls.Add(Me.opiVerGET)
        Me.TabPage14.Controls.Add(Me.buVerDemo)
        Me.TabPage14.Controls.Add(Me.opiVerAdd)
        Me.TabPage14.Controls.Add(Me.opiVerEdi)
        Me.TabPage14.Controls.Add(Me.opiVerDel)
        Me.TabPage14.Controls.Add(Me.buVerOK)
        Me.TabPage14.Controls.Add(Me.panVer)
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(720, 470)
        Me.TabPage14.TabIndex = 13
        Me.TabPage14.Text = "Ver"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'cheVerProd
        '
        Me.cheVerProd.AutoSize = True
        Me.cheVerProd.Checked = True
        Me.cheVerProd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cheVerProd.Location = New System.Drawing.Point(482, 9)
        Me.cheVerProd.Name = "cheVerProd"
        Me.cheVerProd.Size = New System.Drawing.Size(79, 17)
        Me.cheVerProd.TabIndex = 8
        Me.cheVerProd.Text = "Produzione"
        Me.cheVerProd.UseVisualStyleBackColor = True
        '
        'opiVerGET
        '
        Me.opiVerGET.AutoSize = True
        Me.opiVerGET.Location = New System.Drawing.Point(374, 9)
        Me.opiVerGET.Name = "opiVerGET"
        Me.opiVerGET.Size = New System.Drawing.Size(47, 17)
        Me.opiVerGET.TabIndex = 7
        Me.opiVerGET.TabStop = True
        Me.opiVerGET.Text = "GET"
        Me.opiVerGET.UseVisualStyleBackColor = True
        '
        'buVerDemo
        '
        Me.buVerDemo.Location = New System.Drawing.Point(10, 6)
        Me.buVerDemo.Name = "buVerDemo"
        Me.buVerDemo.Size = New System.Drawing.Size(75, 23)
        Me.buVerDemo.TabIndex = 1
        Me.buVerDemo.Text = "Demo"
        Me.buVerDemo.UseVisualStyleBackColor = True
        '
        'opiVerAdd
        '
        Me.opiVerAdd.AutoSize = True
        Me.opiVerAdd.Location = New System.Drawing.Point(97, 9)
        Me.opiVerAdd.Name = "opiVerAdd"
        Me.opiVerAdd.Size = New System.Drawing.Size(48, 17)
        Me.opiVerAdd.TabIndex = 2
        Me.opiVerAdd.TabStop = True
        Me.opiVerAdd.Text = "ADD"
        Me.opiVerAdd.UseVisualStyleBackColor = True
        '
        'opiVerEdi
        '
        Me.opiVerEdi.AutoSize = True
        Me.opiVerEdi.Location = New System.Drawing.Point(193, 9)
        Me.opiVerEdi.Name = "opiVerEdi"
        Me.opiVerEdi.Size = New System.Drawing.Size(43, 17)
        Me.opiVerEdi.TabIndex = 3
        Me.opiVerEdi.TabStop = True
        Me.opiVerEdi.Text = "EDI"
        Me.opiVerEdi.UseVisualStyleBackColor = True
        '
        'opiVerDel
        '
        Me.opiVerDel.AutoSize = True
        Me.opiVerDel.Location = New System.Drawing.Point(289, 9)
        Me.opiVerDel.Name = "opiVerDel"
        Me.opiVerDel.Size = New System.Drawing.Size(46, 17)
        Me.opiVerDel.TabIndex = 4
        Me.opiVerDel.TabStop = True
        Me.opiVerDel.Text = "DEL"
        Me.opiVerDel.UseVisualStyleBackColor = True
        '
        'buVerOK
        '
        Me.buVerOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buVerOK.Location = New System.Drawing.Point(575, 6)
        Me.buVerOK.Name = "buVerOK"
        Me.buVerOK.Size = New System.Drawing.Size(138, 23)
        Me.buVerOK.TabIndex = 5
        Me.buVerOK.Text = "ZZZ_NDUJA_001"
        Me.buVerOK.UseVisualStyleBackColor = True
        '
        'panVer
        '
        Me.panVer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.panVer.Location = New System.Drawing.Point(6, 35)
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
        Me.panVer.Size = New System.Drawing.Size(708, 429)
        Me.panVer.TabIndex = 6
        '
        'labVerAuthentication
        '
        Me.labVerAuthentication.AutoSize = True
        Me.panVer.SetColumnSpan(Me.labVerAuthentication, 2)
        Me.labVerAuthentication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerAuthentication.Location = New System.Drawing.Point(1, 1)
        Me.labVerAuthentication.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerAuthentication.Name = "labVerAuthentication"
        Me.labVerAuthentication.Size = New System.Drawing.Size(94, 20)
        Me.labVerAuthentication.TabIndex = 0
        Me.labVerAuthentication.Text = "Authentication:"
        Me.labVerAuthentication.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVerAuthentication
        '
        Me.txtVerAuthentication.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerAuthentication.Location = New System.Drawing.Point(97, 1)
        Me.txtVerAuthentication.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerAuthentication.Name = "txtVerAuthentication"
        Me.txtVerAuthentication.Size = New System.Drawing.Size(372, 20)
        Me.txtVerAuthentication.TabIndex = 1
        '
        'labVerVersion
        '
        Me.labVerVersion.AutoSize = True
        Me.labVerVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerVersion.Location = New System.Drawing.Point(471, 1)
        Me.labVerVersion.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerVersion.Name = "labVerVersion"
        Me.labVerVersion.Size = New System.Drawing.Size(48, 20)
        Me.labVerVersion.TabIndex = 2
        Me.labVerVersion.Text = "Version:"
        Me.labVerVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerVERSIONE
        '
        Me.cheVerVERSIONE.AutoSize = True
        Me.cheVerVERSIONE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerVERSIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerVERSIONE.Location = New System.Drawing.Point(521, 1)
        Me.cheVerVERSIONE.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerVERSIONE.Name = "cheVerVERSIONE"
        Me.cheVerVERSIONE.Size = New System.Drawing.Size(25, 20)
        Me.cheVerVERSIONE.TabIndex = 2
        Me.cheVerVERSIONE.UseVisualStyleBackColor = True
        '
        'txtVerVersion
        '
        Me.txtVerVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerVersion.Location = New System.Drawing.Point(548, 1)
        Me.txtVerVersion.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerVersion.MaxLength = 10
        Me.txtVerVersion.Name = "txtVerVersion"
        Me.txtVerVersion.Size = New System.Drawing.Size(159, 20)
        Me.txtVerVersion.TabIndex = 3
        '
        'labVerFILENAME
        '
        Me.labVerFILENAME.AutoSize = True
        Me.labVerFILENAME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerFILENAME.Location = New System.Drawing.Point(1, 23)
        Me.labVerFILENAME.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerFILENAME.Name = "labVerFILENAME"
        Me.labVerFILENAME.Size = New System.Drawing.Size(77, 20)
        Me.labVerFILENAME.TabIndex = 4
        Me.labVerFILENAME.Text = "FILENAME:"
        Me.labVerFILENAME.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerFILENAME
        '
        Me.cheVerFILENAME.AutoSize = True
        Me.cheVerFILENAME.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerFILENAME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerFILENAME.Location = New System.Drawing.Point(80, 23)
        Me.cheVerFILENAME.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerFILENAME.Name = "cheVerFILENAME"
        Me.cheVerFILENAME.Size = New System.Drawing.Size(15, 20)
        Me.cheVerFILENAME.TabIndex = 4
        Me.cheVerFILENAME.UseVisualStyleBackColor = True
        '
        'txtVerFILENAME
        '
        Me.txtVerFILENAME.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerFILENAME.Location = New System.Drawing.Point(97, 23)
        Me.txtVerFILENAME.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerFILENAME.MaxLength = 255
        Me.txtVerFILENAME.Name = "txtVerFILENAME"
        Me.txtVerFILENAME.Size = New System.Drawing.Size(372, 20)
        Me.txtVerFILENAME.TabIndex = 5
        '
        'labVerID_SOFTWARE
        '
        Me.labVerID_SOFTWARE.AutoSize = True
        Me.labVerID_SOFTWARE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerID_SOFTWARE.Location = New System.Drawing.Point(471, 23)
        Me.labVerID_SOFTWARE.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerID_SOFTWARE.Name = "labVerID_SOFTWARE"
        Me.labVerID_SOFTWARE.Size = New System.Drawing.Size(48, 20)
        Me.labVerID_SOFTWARE.TabIndex = 7
        Me.labVerID_SOFTWARE.Text = "ID_S:"
        Me.labVerID_SOFTWARE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerID_SOFTWARE
        '
        Me.cheVerID_SOFTWARE.AutoSize = True
        Me.cheVerID_SOFTWARE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerID_SOFTWARE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerID_SOFTWARE.Location = New System.Drawing.Point(521, 23)
        Me.cheVerID_SOFTWARE.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerID_SOFTWARE.Name = "cheVerID_SOFTWARE"
        Me.cheVerID_SOFTWARE.Size = New System.Drawing.Size(25, 20)
        Me.cheVerID_SOFTWARE.TabIndex = 6
        Me.cheVerID_SOFTWARE.UseVisualStyleBackColor = True
        '
        'txtVerID_SOFTWARE
        '
        Me.txtVerID_SOFTWARE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerID_SOFTWARE.Location = New System.Drawing.Point(548, 23)
        Me.txtVerID_SOFTWARE.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerID_SOFTWARE.Name = "txtVerID_SOFTWARE"
        Me.txtVerID_SOFTWARE.Size = New System.Drawing.Size(159, 20)
        Me.txtVerID_SOFTWARE.TabIndex = 7
        '
        'labVerVERSIONE_PUBBLICA
        '
        Me.labVerVERSIONE_PUBBLICA.AutoSize = True
        Me.labVerVERSIONE_PUBBLICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerVERSIONE_PUBBLICA.Location = New System.Drawing.Point(1, 45)
        Me.labVerVERSIONE_PUBBLICA.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerVERSIONE_PUBBLICA.Name = "labVerVERSIONE_PUBBLICA"
        Me.labVerVERSIONE_PUBBLICA.Size = New System.Drawing.Size(77, 20)
        Me.labVerVERSIONE_PUBBLICA.TabIndex = 10
        Me.labVerVERSIONE_PUBBLICA.Text = "V_PUBBLICA:"
        Me.labVerVERSIONE_PUBBLICA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerVERSIONE_PUBBLICA
        '
        Me.cheVerVERSIONE_PUBBLICA.AutoSize = True
        Me.cheVerVERSIONE_PUBBLICA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerVERSIONE_PUBBLICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerVERSIONE_PUBBLICA.Location = New System.Drawing.Point(80, 45)
        Me.cheVerVERSIONE_PUBBLICA.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerVERSIONE_PUBBLICA.Name = "cheVerVERSIONE_PUBBLICA"
        Me.cheVerVERSIONE_PUBBLICA.Size = New System.Drawing.Size(15, 20)
        Me.cheVerVERSIONE_PUBBLICA.TabIndex = 8
        Me.cheVerVERSIONE_PUBBLICA.UseVisualStyleBackColor = True
        '
        'txtVerVERSIONE_PUBBLICA
        '
        Me.txtVerVERSIONE_PUBBLICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerVERSIONE_PUBBLICA.Location = New System.Drawing.Point(97, 45)
        Me.txtVerVERSIONE_PUBBLICA.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerVERSIONE_PUBBLICA.MaxLength = 50
        Me.txtVerVERSIONE_PUBBLICA.Name = "txtVerVERSIONE_PUBBLICA"
        Me.txtVerVERSIONE_PUBBLICA.Size = New System.Drawing.Size(372, 20)
        Me.txtVerVERSIONE_PUBBLICA.TabIndex = 9
        '
        'labVerTIPO_CONFIGURAZIONE
        '
        Me.labVerTIPO_CONFIGURAZIONE.AutoSize = True
        Me.labVerTIPO_CONFIGURAZIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerTIPO_CONFIGURAZIONE.Location = New System.Drawing.Point(471, 45)
        Me.labVerTIPO_CONFIGURAZIONE.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerTIPO_CONFIGURAZIONE.Name = "labVerTIPO_CONFIGURAZIONE"
        Me.labVerTIPO_CONFIGURAZIONE.Size = New System.Drawing.Size(48, 20)
        Me.labVerTIPO_CONFIGURAZIONE.TabIndex = 13
        Me.labVerTIPO_CONFIGURAZIONE.Text = "TIPO_C:"
        Me.labVerTIPO_CONFIGURAZIONE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerTIPO_CONFIGURAZIONE
        '
        Me.cheVerTIPO_CONFIGURAZIONE.AutoSize = True
        Me.cheVerTIPO_CONFIGURAZIONE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerTIPO_CONFIGURAZIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerTIPO_CONFIGURAZIONE.Location = New System.Drawing.Point(521, 45)
        Me.cheVerTIPO_CONFIGURAZIONE.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerTIPO_CONFIGURAZIONE.Name = "cheVerTIPO_CONFIGURAZIONE"
        Me.cheVerTIPO_CONFIGURAZIONE.Size = New System.Drawing.Size(25, 20)
        Me.cheVerTIPO_CONFIGURAZIONE.TabIndex = 10
        Me.cheVerTIPO_CONFIGURAZIONE.UseVisualStyleBackColor = True
        '
        'txtVerTIPO_CONFIGURAZIONE
        '
        Me.txtVerTIPO_CONFIGURAZIONE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerTIPO_CONFIGURAZIONE.Location = New System.Drawing.Point(548, 45)
        Me.txtVerTIPO_CONFIGURAZIONE.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerTIPO_CONFIGURAZIONE.MaxLength = 5
        Me.txtVerTIPO_CONFIGURAZIONE.Name = "txtVerTIPO_CONFIGURAZIONE"
        Me.txtVerTIPO_CONFIGURAZIONE.Size = New System.Drawing.Size(159, 20)
        Me.txtVerTIPO_CONFIGURAZIONE.TabIndex = 11
        '
        'labVerDATA_RILASCIO
        '
        Me.labVerDATA_RILASCIO.AutoSize = True
        Me.labVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerDATA_RILASCIO.Location = New System.Drawing.Point(1, 67)
        Me.labVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerDATA_RILASCIO.Name = "labVerDATA_RILASCIO"
        Me.labVerDATA_RILASCIO.Size = New System.Drawing.Size(77, 23)
        Me.labVerDATA_RILASCIO.TabIndex = 19
        Me.labVerDATA_RILASCIO.Text = "D_RILASCIO:"
        Me.labVerDATA_RILASCIO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerDATA_RILASCIO
        '
        Me.cheVerDATA_RILASCIO.AutoSize = True
        Me.cheVerDATA_RILASCIO.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerDATA_RILASCIO.Location = New System.Drawing.Point(80, 67)
        Me.cheVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerDATA_RILASCIO.Name = "cheVerDATA_RILASCIO"
        Me.cheVerDATA_RILASCIO.Size = New System.Drawing.Size(15, 23)
        Me.cheVerDATA_RILASCIO.TabIndex = 12
        Me.cheVerDATA_RILASCIO.UseVisualStyleBackColor = True
        '
        'txtVerDATA_RILASCIO
        '
        Me.txtVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerDATA_RILASCIO.Location = New System.Drawing.Point(97, 67)
        Me.txtVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerDATA_RILASCIO.MaxLength = 30
        Me.txtVerDATA_RILASCIO.Name = "txtVerDATA_RILASCIO"
        Me.txtVerDATA_RILASCIO.Size = New System.Drawing.Size(372, 20)
        Me.txtVerDATA_RILASCIO.TabIndex = 13
        '
        'buVerDATA_RILASCIO
        '
        Me.buVerDATA_RILASCIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerDATA_RILASCIO.Location = New System.Drawing.Point(548, 67)
        Me.buVerDATA_RILASCIO.Margin = New System.Windows.Forms.Padding(1)
        Me.buVerDATA_RILASCIO.Name = "buVerDATA_RILASCIO"
        Me.buVerDATA_RILASCIO.Size = New System.Drawing.Size(159, 23)
        Me.buVerDATA_RILASCIO.TabIndex = 14
        Me.buVerDATA_RILASCIO.Text = "DATA_RILASCIO"
        Me.buVerDATA_RILASCIO.UseVisualStyleBackColor = True
        '
        'labCHANGELOGit
        '
        Me.labCHANGELOGit.AutoSize = True
        Me.labCHANGELOGit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCHANGELOGit.Location = New System.Drawing.Point(1, 92)
        Me.labCHANGELOGit.Margin = New System.Windows.Forms.Padding(1)
        Me.labCHANGELOGit.Name = "labCHANGELOGit"
        Me.labCHANGELOGit.Size = New System.Drawing.Size(77, 60)
        Me.labCHANGELOGit.TabIndex = 17
        Me.labCHANGELOGit.Text = "CHANGELOG:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(it)"
        Me.labCHANGELOGit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCHANGELOGit
        '
        Me.cheVerCHANGELOGit.AutoSize = True
        Me.cheVerCHANGELOGit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCHANGELOGit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCHANGELOGit.Location = New System.Drawing.Point(80, 92)
        Me.cheVerCHANGELOGit.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerCHANGELOGit.Name = "cheVerCHANGELOGit"
        Me.cheVerCHANGELOGit.Size = New System.Drawing.Size(15, 60)
        Me.cheVerCHANGELOGit.TabIndex = 15
        Me.cheVerCHANGELOGit.UseVisualStyleBackColor = True
        '
        'txtVerCHANGELOGit
        '
        Me.txtVerCHANGELOGit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerCHANGELOGit.Location = New System.Drawing.Point(97, 92)
        Me.txtVerCHANGELOGit.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerCHANGELOGit.Multiline = True
        Me.txtVerCHANGELOGit.Name = "txtVerCHANGELOGit"
        Me.txtVerCHANGELOGit.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerCHANGELOGit.Size = New System.Drawing.Size(372, 60)
        Me.txtVerCHANGELOGit.TabIndex = 16
        '
        'labVerCHANGELOGen
        '
        Me.labVerCHANGELOGen.AutoSize = True
        Me.labVerCHANGELOGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCHANGELOGen.Location = New System.Drawing.Point(1, 154)
        Me.labVerCHANGELOGen.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerCHANGELOGen.Name = "labVerCHANGELOGen"
        Me.labVerCHANGELOGen.Size = New System.Drawing.Size(77, 60)
        Me.labVerCHANGELOGen.TabIndex = 31
        Me.labVerCHANGELOGen.Text = "CHANGELOG:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(en)"
        Me.labVerCHANGELOGen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCHANGELOGen
        '
        Me.cheVerCHANGELOGen.AutoSize = True
        Me.cheVerCHANGELOGen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCHANGELOGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCHANGELOGen.Location = New System.Drawing.Point(80, 154)
        Me.cheVerCHANGELOGen.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerCHANGELOGen.Name = "cheVerCHANGELOGen"
        Me.cheVerCHANGELOGen.Size = New System.Drawing.Size(15, 60)
        Me.cheVerCHANGELOGen.TabIndex = 17
        Me.cheVerCHANGELOGen.UseVisualStyleBackColor = True
        '
        'txtVerCHANGELOGen
        '
        Me.txtVerCHANGELOGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerCHANGELOGen.Location = New System.Drawing.Point(97, 154)
        Me.txtVerCHANGELOGen.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerCHANGELOGen.Multiline = True
        Me.txtVerCHANGELOGen.Name = "txtVerCHANGELOGen"
        Me.txtVerCHANGELOGen.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerCHANGELOGen.Size = New System.Drawing.Size(372, 60)
        Me.txtVerCHANGELOGen.TabIndex = 18
        '
        'labVerCRCAny
        '
        Me.labVerCRCAny.AutoSize = True
        Me.labVerCRCAny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCRCAny.Location = New System.Drawing.Point(471, 92)
        Me.labVerCRCAny.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerCRCAny.Name = "labVerCRCAny"
        Me.labVerCRCAny.Size = New System.Drawing.Size(48, 60)
        Me.labVerCRCAny.TabIndex = 25
        Me.labVerCRCAny.Text = "CRC:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Any)"
        Me.labVerCRCAny.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCRCAny
        '
        Me.cheVerCRCAny.AutoSize = True
        Me.cheVerCRCAny.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCRCAny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCRCAny.Location = New System.Drawing.Point(521, 92)
        Me.cheVerCRCAny.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerCRCAny.Name = "cheVerCRCAny"
        Me.cheVerCRCAny.Size = New System.Drawing.Size(25, 60)
        Me.cheVerCRCAny.TabIndex = 19
        Me.cheVerCRCAny.UseVisualStyleBackColor = True
        '
        'buVerCRCAny
        '
        Me.buVerCRCAny.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerCRCAny.Location = New System.Drawing.Point(548, 92)
        Me.buVerCRCAny.Margin = New System.Windows.Forms.Padding(1)
        Me.buVerCRCAny.Name = "buVerCRCAny"
        Me.buVerCRCAny.Size = New System.Drawing.Size(159, 60)
        Me.buVerCRCAny.TabIndex = 20
        Me.buVerCRCAny.Text = "Any"
        Me.buVerCRCAny.UseVisualStyleBackColor = True
        '
        'labVerCRCx64
        '
        Me.labVerCRCx64.AutoSize = True
        Me.labVerCRCx64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCRCx64.Location = New System.Drawing.Point(471, 154)
        Me.labVerCRCx64.Margin = New System.Windows.Forms.Padding(1)
        Me.labVerCRCx64.Name = "labVerCRCx64"
        Me.labVerCRCx64.Size = New System.Drawing.Size(48, 60)
        Me.labVerCRCx64.TabIndex = 28
        Me.labVerCRCx64.Text = "CRC:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(x64)"
        Me.labVerCRCx64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCRCx64
        '
        Me.cheVerCRCx64.AutoSize = True
        Me.cheVerCRCx64.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCRCx64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCRCx64.Location = New System.Drawing.Point(521, 154)
        Me.cheVerCRCx64.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerCRCx64.Name = "cheVerCRCx64"
        Me.cheVerCRCx64.Size = New System.Drawing.Size(25, 60)
        Me.cheVerCRCx64.TabIndex = 21
        Me.cheVerCRCx64.UseVisualStyleBackColor = True
        '
        'buVerCRCx64
        '
        Me.buVerCRCx64.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerCRCx64.Location = New System.Drawing.Point(548, 154)
        Me.buVerCRCx64.Margin = New System.Windows.Forms.Padding(1)
        Me.buVerCRCx64.Name = "buVerCRCx64"
        Me.buVerCRCx64.Size = New System.Drawing.Size(159, 60)
        Me.buVerCRCx64.TabIndex = 22
        Me.buVerCRCx64.Text = "x64"
        Me.buVerCRCx64.UseVisualStyleBackColor = True
        '
        'labVerCRCx86
        '
        Me.labVerCRCx86.AutoSize = True
        Me.labVerCRCx86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labVerCRCx86.Location = New System.Drawing.Point(473, 215)
        Me.labVerCRCx86.Name = "labVerCRCx86"
        Me.labVerCRCx86.Size = New System.Drawing.Size(44, 25)
        Me.labVerCRCx86.TabIndex = 22
        Me.labVerCRCx86.Text = "(x86):"
        Me.labVerCRCx86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cheVerCRCx86
        '
        Me.cheVerCRCx86.AutoSize = True
        Me.cheVerCRCx86.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cheVerCRCx86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheVerCRCx86.Location = New System.Drawing.Point(521, 216)
        Me.cheVerCRCx86.Margin = New System.Windows.Forms.Padding(1)
        Me.cheVerCRCx86.Name = "cheVerCRCx86"
        Me.cheVerCRCx86.Size = New System.Drawing.Size(25, 23)
        Me.cheVerCRCx86.TabIndex = 23
        Me.cheVerCRCx86.UseVisualStyleBackColor = True
        '
        'buVerCRCx86
        '
        Me.buVerCRCx86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerCRCx86.Enabled = False
        Me.buVerCRCx86.Location = New System.Drawing.Point(548, 216)
        Me.buVerCRCx86.Margin = New System.Windows.Forms.Padding(1)
        Me.buVerCRCx86.Name = "buVerCRCx86"
        Me.buVerCRCx86.Size = New System.Drawing.Size(159, 23)
        Me.buVerCRCx86.TabIndex = 24
        Me.buVerCRCx86.Text = "x86"
        Me.buVerCRCx86.UseVisualStyleBackColor = True
        '
        'txtVerOutput
        '
        Me.panVer.SetColumnSpan(Me.txtVerOutput, 6)
        Me.txtVerOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVerOutput.Location = New System.Drawing.Point(1, 241)
        Me.txtVerOutput.Margin = New System.Windows.Forms.Padding(1)
        Me.txtVerOutput.Multiline = True
        Me.txtVerOutput.Name = "txtVerOutput"
        Me.txtVerOutput.ReadOnly = True
        Me.txtVerOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVerOutput.Size = New System.Drawing.Size(706, 187)
        Me.txtVerOutput.TabIndex = 25
        '
        'buVerConvertDate
        '
        Me.panVer.SetColumnSpan(Me.buVerConvertDate, 2)
        Me.buVerConvertDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buVerConvertDate.Location = New System.Drawing.Point(471, 67)
        Me.buVerConvertDate.Margin = New System.Windows.Forms.Padding(1)
        Me.buVerConvertDate.Name = "buVerConvertDate"
        Me.buVerConvertDate.Size = New System.Drawing.Size(75, 23)
        Me.buVerConvertDate.TabIndex = 32
        Me.buVerConvertDate.Text = "Convert"
        Me.buVerConvertDate.UseVisualStyleBackColor = True
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.barPercentuage)
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(720, 470)
        Me.TabPage15.TabIndex = 14
        Me.TabPage15.Text = "TabPage15"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'barPercentuage
        '
        Me.barPercentuage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buPercentuage})
        Me.barPercentuage.Location = New System.Drawing.Point(0, 0)
        Me.barPercentuage.Name = "barPercentuage"
        Me.barPercentuage.Size = New System.Drawing.Size(720, 25)
        Me.barPercentuage.TabIndex = 0
        Me.barPercentuage.Text = "ToolStrip3"
        '
        'buPercentuage
        '
        Me.buPercentuage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buPercentuage.Name = "buPercentuage"
        Me.buPercentuage.Size = New System.Drawing.Size(77, 22)
        Me.buPercentuage.Text = "Percentuage"
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button9.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrBugs16
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.Location = New System.Drawing.Point(16, 514)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(156, 23)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Editor Risorse"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'bsMacchine
        '
        Me.bsMacchine.DataMember = "FK_Macchina_Progetto"
        Me.bsMacchine.DataSource = Me.bsProgetti
        '
        'Button18
        '
        Me.Button18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button18.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrBugs16
        Me.Button18.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button18.Location = New System.Drawing.Point(178, 514)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(156, 23)
        Me.Button18.TabIndex = 9
        Me.Button18.Text = "LocalReportDataSource"
        Me.Button18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button18.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "GUID"
        Me.DataGridViewTextBoxColumn1.HeaderText = "GUID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "dtCreazione"
        Me.DataGridViewTextBoxColumn2.HeaderText = "dtCreazione"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "dtModifica"
        Me.DataGridViewTextBoxColumn3.HeaderText = "dtModifica"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "ContatoreModifiche"
        Me.DataGridViewTextBoxColumn4.HeaderText = "ContatoreModifiche"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "ContatoreImportazioni"
        Me.DataGridViewTextBoxColumn5.HeaderText = "ContatoreImportazioni"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ContatoreEsportazioni"
        Me.DataGridViewTextBoxColumn6.HeaderText = "ContatoreEsportazioni"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "UtenteCreazioneCI"
        Me.DataGridViewTextBoxColumn7.HeaderText = "UtenteCreazioneCI"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "UtenteModificaCI"
        Me.DataGridViewTextBoxColumn8.HeaderText = "UtenteModificaCI"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "flLinea"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "flLinea"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "GUID"
        Me.DataGridViewTextBoxColumn9.HeaderText = "GUID"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "GUIDP_Azienda"
        Me.DataGridViewTextBoxColumn10.HeaderText = "GUIDP_Azienda"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "CI"
        Me.DataGridViewTextBoxColumn11.HeaderText = "CI"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "Stato"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Stato"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "DS"
        Me.DataGridViewTextBoxColumn13.HeaderText = "DS"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "dtInizio"
        Me.DataGridViewTextBoxColumn14.HeaderText = "dtInizio"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "dtFine"
        Me.DataGridViewTextBoxColumn15.HeaderText = "dtFine"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "dtScadenza"
        Me.DataGridViewTextBoxColumn16.HeaderText = "dtScadenza"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.HeaderText = "Column6"
        Me.DataGridViewComboBoxColumn1.Items.AddRange(New Object() {"Prova", "Prova2"})
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.FalseValue = "0"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Column2"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.TrueValue = "1"
        Me.DataGridViewCheckBoxColumn2.Width = 32
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Column3"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.Width = 32
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Width = 250
        '
        'Button19
        '
        Me.Button19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button19.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrBugs16
        Me.Button19.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button19.Location = New System.Drawing.Point(340, 514)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(156, 23)
        Me.Button19.TabIndex = 10
        Me.Button19.Text = "Editor Autorizzazioni"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Button22
        '
        Me.Button22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button22.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrBugs16
        Me.Button22.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Button22.Location = New System.Drawing.Point(502, 514)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(139, 23)
        Me.Button22.TabIndex = 11
        Me.Button22.Text = "XML"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'diaOpen
        '
        Me.diaOpen.Title = "Apri file"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 548)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button9)
        Me.Name = "Form1"
        Me.Text = "Debug"
        CType(Me.bsProgetti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsCemFU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsStatistiche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.pan.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.grdMacchine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProgettoPadre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.grdCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.bar11.ResumeLayout(False)
        Me.bar11.PerformLayout()
        CType(Me.pt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ppPane1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ppPane1.ResumeLayout(False)
        CType(Me.ppPane2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ppPane2.ResumeLayout(False)
        CType(Me.ppPane3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ppPane3.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.UcHeaderPanel1.ResumeLayout(False)
        Me.UcHeaderPanel1.PerformLayout()
        Me.panTestP12.ResumeLayout(False)
        Me.panTestP12.PerformLayout()
        Me.barTestP12.ResumeLayout(False)
        Me.barTestP12.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.barIcone.ResumeLayout(False)
        Me.barIcone.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        Me.panVer.ResumeLayout(False)
        Me.panVer.PerformLayout()
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage15.PerformLayout()
        Me.barPercentuage.ResumeLayout(False)
        Me.barPercentuage.PerformLayout()
        CType(Me.bsMacchine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
