<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProSocieta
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProSocieta))
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labRagioneSociale = New System.Windows.Forms.Label()
        Me.txtRagioneSociale = New System.Windows.Forms.TextBox()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panAna = New System.Windows.Forms.TableLayoutPanel()
        Me.labPIVA = New System.Windows.Forms.Label()
        Me.panIVA = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPIVA = New System.Windows.Forms.TextBox()
        Me.labStato = New System.Windows.Forms.Label()
        Me.comStato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labIndirizzo = New System.Windows.Forms.Label()
        Me.txtIndirizzo = New System.Windows.Forms.TextBox()
        Me.labCitta = New System.Windows.Forms.Label()
        Me.panCitta = New System.Windows.Forms.TableLayoutPanel()
        Me.txtCitta = New System.Windows.Forms.TextBox()
        Me.labCap = New System.Windows.Forms.Label()
        Me.txtCAP = New System.Windows.Forms.TextBox()
        Me.labProvincia = New System.Windows.Forms.Label()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.labNazione = New System.Windows.Forms.Label()
        Me.txtNazione = New System.Windows.Forms.TextBox()
        Me.labTel = New System.Windows.Forms.Label()
        Me.panTel = New System.Windows.Forms.TableLayoutPanel()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.labFax = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.labEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.labSito = New System.Windows.Forms.Label()
        Me.txtSito = New System.Windows.Forms.TextBox()
        Me.cheflObsoleto = New System.Windows.Forms.CheckBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdLogo = New Jallavik.Framework.UI.List.ucDataListView()
        Me.barLogo = New System.Windows.Forms.ToolStrip()
        Me.buAddLogo = New System.Windows.Forms.ToolStripButton()
        Me.buNullLogo = New System.Windows.Forms.ToolStripButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buDelLogo = New System.Windows.Forms.ToolStripButton()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.panLogin = New System.Windows.Forms.TableLayoutPanel()
        Me.cheFlmonoutente = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdUtente = New Jallavik.Framework.UI.List.ucDataListView()
        Me.cheLDAPServer = New System.Windows.Forms.CheckBox()
        Me.buLDAPServer = New System.Windows.Forms.Button()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.grdDirettiva = New Jallavik.Framework.UI.List.ucDataListView()
        Me.labDirettiva = New System.Windows.Forms.Label()
        Me.P5 = New System.Windows.Forms.TabPage()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.panAna.SuspendLayout()
        Me.panIVA.SuspendLayout()
        Me.panCitta.SuspendLayout()
        Me.panTel.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barLogo.SuspendLayout()
        Me.P3.SuspendLayout()
        Me.panLogin.SuspendLayout()
        CType(Me.grdUtente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P4.SuspendLayout()
        CType(Me.grdDirettiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.T1.Controls.Add(Me.P5)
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
        Me.panCI.Controls.Add(Me.labRagioneSociale, 0, 0)
        Me.panCI.Controls.Add(Me.txtRagioneSociale, 1, 0)
        Me.panCI.Controls.Add(Me.panDS, 0, 1)
        Me.panCI.Controls.Add(Me.cheflObsoleto, 0, 2)
        Me.panCI.Name = "panCI"
        Me.hlpProv.SetShowHelp(Me.panCI, CType(resources.GetObject("panCI.ShowHelp"), Boolean))
        '
        'labRagioneSociale
        '
        resources.ApplyResources(Me.labRagioneSociale, "labRagioneSociale")
        Me.labRagioneSociale.Name = "labRagioneSociale"
        Me.hlpProv.SetShowHelp(Me.labRagioneSociale, CType(resources.GetObject("labRagioneSociale.ShowHelp"), Boolean))
        '
        'txtRagioneSociale
        '
        resources.ApplyResources(Me.txtRagioneSociale, "txtRagioneSociale")
        Me.txtRagioneSociale.Name = "txtRagioneSociale"
        Me.hlpProv.SetShowHelp(Me.txtRagioneSociale, CType(resources.GetObject("txtRagioneSociale.ShowHelp"), Boolean))
        Me.txtRagioneSociale.Tag = "RagioneSociale"
        '
        'panDS
        '
        Me.panCI.SetColumnSpan(Me.panDS, 2)
        Me.panDS.Controls.Add(Me.panAna)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panAna
        '
        resources.ApplyResources(Me.panAna, "panAna")
        Me.panAna.Controls.Add(Me.labPIVA, 0, 0)
        Me.panAna.Controls.Add(Me.panIVA, 1, 0)
        Me.panAna.Controls.Add(Me.labIndirizzo, 0, 1)
        Me.panAna.Controls.Add(Me.txtIndirizzo, 1, 1)
        Me.panAna.Controls.Add(Me.labCitta, 0, 2)
        Me.panAna.Controls.Add(Me.panCitta, 1, 2)
        Me.panAna.Controls.Add(Me.labNazione, 0, 3)
        Me.panAna.Controls.Add(Me.txtNazione, 1, 3)
        Me.panAna.Controls.Add(Me.labTel, 0, 4)
        Me.panAna.Controls.Add(Me.panTel, 1, 4)
        Me.panAna.Controls.Add(Me.labEmail, 0, 5)
        Me.panAna.Controls.Add(Me.txtEmail, 1, 5)
        Me.panAna.Controls.Add(Me.labSito, 0, 6)
        Me.panAna.Controls.Add(Me.txtSito, 1, 6)
        Me.panAna.Name = "panAna"
        Me.hlpProv.SetShowHelp(Me.panAna, CType(resources.GetObject("panAna.ShowHelp"), Boolean))
        '
        'labPIVA
        '
        resources.ApplyResources(Me.labPIVA, "labPIVA")
        Me.labPIVA.Name = "labPIVA"
        Me.hlpProv.SetShowHelp(Me.labPIVA, CType(resources.GetObject("labPIVA.ShowHelp"), Boolean))
        '
        'panIVA
        '
        resources.ApplyResources(Me.panIVA, "panIVA")
        Me.panIVA.Controls.Add(Me.txtPIVA, 0, 0)
        Me.panIVA.Controls.Add(Me.labStato, 1, 0)
        Me.panIVA.Controls.Add(Me.comStato, 2, 0)
        Me.panIVA.Name = "panIVA"
        Me.hlpProv.SetShowHelp(Me.panIVA, CType(resources.GetObject("panIVA.ShowHelp"), Boolean))
        '
        'txtPIVA
        '
        resources.ApplyResources(Me.txtPIVA, "txtPIVA")
        Me.txtPIVA.Name = "txtPIVA"
        Me.hlpProv.SetShowHelp(Me.txtPIVA, CType(resources.GetObject("txtPIVA.ShowHelp"), Boolean))
        Me.txtPIVA.Tag = "PIVA"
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
        'labIndirizzo
        '
        resources.ApplyResources(Me.labIndirizzo, "labIndirizzo")
        Me.labIndirizzo.Name = "labIndirizzo"
        Me.hlpProv.SetShowHelp(Me.labIndirizzo, CType(resources.GetObject("labIndirizzo.ShowHelp"), Boolean))
        '
        'txtIndirizzo
        '
        resources.ApplyResources(Me.txtIndirizzo, "txtIndirizzo")
        Me.txtIndirizzo.Name = "txtIndirizzo"
        Me.hlpProv.SetShowHelp(Me.txtIndirizzo, CType(resources.GetObject("txtIndirizzo.ShowHelp"), Boolean))
        Me.txtIndirizzo.Tag = "Indirizzo"
        '
        'labCitta
        '
        resources.ApplyResources(Me.labCitta, "labCitta")
        Me.labCitta.Name = "labCitta"
        Me.hlpProv.SetShowHelp(Me.labCitta, CType(resources.GetObject("labCitta.ShowHelp"), Boolean))
        '
        'panCitta
        '
        resources.ApplyResources(Me.panCitta, "panCitta")
        Me.panCitta.Controls.Add(Me.txtCitta, 0, 0)
        Me.panCitta.Controls.Add(Me.labCap, 1, 0)
        Me.panCitta.Controls.Add(Me.txtCAP, 2, 0)
        Me.panCitta.Controls.Add(Me.labProvincia, 3, 0)
        Me.panCitta.Controls.Add(Me.txtProvincia, 4, 0)
        Me.panCitta.Name = "panCitta"
        Me.hlpProv.SetShowHelp(Me.panCitta, CType(resources.GetObject("panCitta.ShowHelp"), Boolean))
        '
        'txtCitta
        '
        resources.ApplyResources(Me.txtCitta, "txtCitta")
        Me.txtCitta.Name = "txtCitta"
        Me.hlpProv.SetShowHelp(Me.txtCitta, CType(resources.GetObject("txtCitta.ShowHelp"), Boolean))
        Me.txtCitta.Tag = "Citta"
        '
        'labCap
        '
        resources.ApplyResources(Me.labCap, "labCap")
        Me.labCap.Name = "labCap"
        Me.hlpProv.SetShowHelp(Me.labCap, CType(resources.GetObject("labCap.ShowHelp"), Boolean))
        '
        'txtCAP
        '
        resources.ApplyResources(Me.txtCAP, "txtCAP")
        Me.txtCAP.Name = "txtCAP"
        Me.hlpProv.SetShowHelp(Me.txtCAP, CType(resources.GetObject("txtCAP.ShowHelp"), Boolean))
        Me.txtCAP.Tag = "Cap"
        '
        'labProvincia
        '
        resources.ApplyResources(Me.labProvincia, "labProvincia")
        Me.labProvincia.Name = "labProvincia"
        Me.hlpProv.SetShowHelp(Me.labProvincia, CType(resources.GetObject("labProvincia.ShowHelp"), Boolean))
        '
        'txtProvincia
        '
        resources.ApplyResources(Me.txtProvincia, "txtProvincia")
        Me.txtProvincia.Name = "txtProvincia"
        Me.hlpProv.SetShowHelp(Me.txtProvincia, CType(resources.GetObject("txtProvincia.ShowHelp"), Boolean))
        Me.txtProvincia.Tag = "Provincia"
        '
        'labNazione
        '
        resources.ApplyResources(Me.labNazione, "labNazione")
        Me.labNazione.Name = "labNazione"
        Me.hlpProv.SetShowHelp(Me.labNazione, CType(resources.GetObject("labNazione.ShowHelp"), Boolean))
        '
        'txtNazione
        '
        resources.ApplyResources(Me.txtNazione, "txtNazione")
        Me.txtNazione.Name = "txtNazione"
        Me.hlpProv.SetShowHelp(Me.txtNazione, CType(resources.GetObject("txtNazione.ShowHelp"), Boolean))
        Me.txtNazione.Tag = "Nazione"
        '
        'labTel
        '
        resources.ApplyResources(Me.labTel, "labTel")
        Me.labTel.Name = "labTel"
        Me.hlpProv.SetShowHelp(Me.labTel, CType(resources.GetObject("labTel.ShowHelp"), Boolean))
        '
        'panTel
        '
        resources.ApplyResources(Me.panTel, "panTel")
        Me.panTel.Controls.Add(Me.txtTel, 0, 0)
        Me.panTel.Controls.Add(Me.labFax, 1, 0)
        Me.panTel.Controls.Add(Me.txtFax, 2, 0)
        Me.panTel.Name = "panTel"
        Me.hlpProv.SetShowHelp(Me.panTel, CType(resources.GetObject("panTel.ShowHelp"), Boolean))
        '
        'txtTel
        '
        resources.ApplyResources(Me.txtTel, "txtTel")
        Me.txtTel.Name = "txtTel"
        Me.hlpProv.SetShowHelp(Me.txtTel, CType(resources.GetObject("txtTel.ShowHelp"), Boolean))
        Me.txtTel.Tag = "Tel"
        '
        'labFax
        '
        resources.ApplyResources(Me.labFax, "labFax")
        Me.labFax.Name = "labFax"
        Me.hlpProv.SetShowHelp(Me.labFax, CType(resources.GetObject("labFax.ShowHelp"), Boolean))
        '
        'txtFax
        '
        resources.ApplyResources(Me.txtFax, "txtFax")
        Me.txtFax.Name = "txtFax"
        Me.hlpProv.SetShowHelp(Me.txtFax, CType(resources.GetObject("txtFax.ShowHelp"), Boolean))
        Me.txtFax.Tag = "Fax"
        '
        'labEmail
        '
        resources.ApplyResources(Me.labEmail, "labEmail")
        Me.labEmail.Name = "labEmail"
        Me.hlpProv.SetShowHelp(Me.labEmail, CType(resources.GetObject("labEmail.ShowHelp"), Boolean))
        '
        'txtEmail
        '
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.Name = "txtEmail"
        Me.hlpProv.SetShowHelp(Me.txtEmail, CType(resources.GetObject("txtEmail.ShowHelp"), Boolean))
        Me.txtEmail.Tag = "Email"
        '
        'labSito
        '
        resources.ApplyResources(Me.labSito, "labSito")
        Me.labSito.Name = "labSito"
        Me.hlpProv.SetShowHelp(Me.labSito, CType(resources.GetObject("labSito.ShowHelp"), Boolean))
        '
        'txtSito
        '
        resources.ApplyResources(Me.txtSito, "txtSito")
        Me.txtSito.Name = "txtSito"
        Me.hlpProv.SetShowHelp(Me.txtSito, CType(resources.GetObject("txtSito.ShowHelp"), Boolean))
        Me.txtSito.Tag = "Sito"
        '
        'cheflObsoleto
        '
        resources.ApplyResources(Me.cheflObsoleto, "cheflObsoleto")
        Me.panCI.SetColumnSpan(Me.cheflObsoleto, 2)
        Me.cheflObsoleto.Name = "cheflObsoleto"
        Me.hlpProv.SetShowHelp(Me.cheflObsoleto, CType(resources.GetObject("cheflObsoleto.ShowHelp"), Boolean))
        Me.cheflObsoleto.Tag = "flObsoleto"
        Me.cheflObsoleto.UseVisualStyleBackColor = True
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdLogo)
        Me.P2.Controls.Add(Me.barLogo)
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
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
        Me.P3.Controls.Add(Me.panLogin)
        Me.hlpProv.SetHelpKeyword(Me.P3, resources.GetString("P3.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P3, CType(resources.GetObject("P3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'panLogin
        '
        resources.ApplyResources(Me.panLogin, "panLogin")
        Me.panLogin.Controls.Add(Me.cheFlmonoutente, 0, 0)
        Me.panLogin.Controls.Add(Me.Label1, 0, 1)
        Me.panLogin.Controls.Add(Me.grdUtente, 0, 2)
        Me.panLogin.Controls.Add(Me.cheLDAPServer, 0, 3)
        Me.panLogin.Controls.Add(Me.buLDAPServer, 1, 3)
        Me.panLogin.Name = "panLogin"
        Me.hlpProv.SetShowHelp(Me.panLogin, CType(resources.GetObject("panLogin.ShowHelp"), Boolean))
        '
        'cheFlmonoutente
        '
        resources.ApplyResources(Me.cheFlmonoutente, "cheFlmonoutente")
        Me.panLogin.SetColumnSpan(Me.cheFlmonoutente, 2)
        Me.cheFlmonoutente.Name = "cheFlmonoutente"
        Me.hlpProv.SetShowHelp(Me.cheFlmonoutente, CType(resources.GetObject("cheFlmonoutente.ShowHelp"), Boolean))
        Me.cheFlmonoutente.Tag = "flMonoUtente"
        Me.cheFlmonoutente.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.panLogin.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Name = "Label1"
        Me.hlpProv.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'grdUtente
        '
        Me.grdUtente.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.panLogin.SetColumnSpan(Me.grdUtente, 2)
        Me.grdUtente.DataSource = Nothing
        resources.ApplyResources(Me.grdUtente, "grdUtente")
        Me.grdUtente.FullRowSelect = True
        Me.grdUtente.GridLines = True
        Me.grdUtente.HideSelection = False
        Me.grdUtente.MultiSelect = False
        Me.grdUtente.Name = "grdUtente"
        Me.grdUtente.OwnerDraw = True
        Me.grdUtente.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdUtente.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdUtente.ShowCommandMenuOnRightClick = True
        Me.grdUtente.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdUtente, CType(resources.GetObject("grdUtente.ShowHelp"), Boolean))
        Me.grdUtente.Tag = "GUIDUtenteDefault"
        Me.grdUtente.TintSortColumn = True
        Me.grdUtente.UseCompatibleStateImageBehavior = False
        Me.grdUtente.UseCustomSelectionColors = True
        Me.grdUtente.UseFiltering = True
        Me.grdUtente.View = System.Windows.Forms.View.Details
        '
        'cheLDAPServer
        '
        resources.ApplyResources(Me.cheLDAPServer, "cheLDAPServer")
        Me.cheLDAPServer.Name = "cheLDAPServer"
        Me.hlpProv.SetShowHelp(Me.cheLDAPServer, CType(resources.GetObject("cheLDAPServer.ShowHelp"), Boolean))
        Me.cheLDAPServer.UseVisualStyleBackColor = True
        '
        'buLDAPServer
        '
        resources.ApplyResources(Me.buLDAPServer, "buLDAPServer")
        Me.buLDAPServer.Name = "buLDAPServer"
        Me.hlpProv.SetShowHelp(Me.buLDAPServer, CType(resources.GetObject("buLDAPServer.ShowHelp"), Boolean))
        Me.buLDAPServer.UseVisualStyleBackColor = True
        '
        'P4
        '
        Me.P4.Controls.Add(Me.grdDirettiva)
        Me.P4.Controls.Add(Me.labDirettiva)
        Me.hlpProv.SetHelpKeyword(Me.P4, resources.GetString("P4.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P4, CType(resources.GetObject("P4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P4, "P4")
        Me.P4.Name = "P4"
        Me.hlpProv.SetShowHelp(Me.P4, CType(resources.GetObject("P4.ShowHelp"), Boolean))
        Me.P4.UseVisualStyleBackColor = True
        '
        'grdDirettiva
        '
        Me.grdDirettiva.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdDirettiva.DataSource = Nothing
        resources.ApplyResources(Me.grdDirettiva, "grdDirettiva")
        Me.grdDirettiva.FullRowSelect = True
        Me.grdDirettiva.GridLines = True
        Me.grdDirettiva.HideSelection = False
        Me.grdDirettiva.MultiSelect = False
        Me.grdDirettiva.Name = "grdDirettiva"
        Me.grdDirettiva.OwnerDraw = True
        Me.grdDirettiva.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdDirettiva.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdDirettiva.ShowCommandMenuOnRightClick = True
        Me.grdDirettiva.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdDirettiva, CType(resources.GetObject("grdDirettiva.ShowHelp"), Boolean))
        Me.grdDirettiva.Tag = "GUIDDirettiva"
        Me.grdDirettiva.TintSortColumn = True
        Me.grdDirettiva.UseCompatibleStateImageBehavior = False
        Me.grdDirettiva.UseCustomSelectionColors = True
        Me.grdDirettiva.UseFiltering = True
        Me.grdDirettiva.View = System.Windows.Forms.View.Details
        '
        'labDirettiva
        '
        resources.ApplyResources(Me.labDirettiva, "labDirettiva")
        Me.labDirettiva.Name = "labDirettiva"
        Me.hlpProv.SetShowHelp(Me.labDirettiva, CType(resources.GetObject("labDirettiva.ShowHelp"), Boolean))
        '
        'P5
        '
        Me.hlpProv.SetHelpKeyword(Me.P5, resources.GetString("P5.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P5, CType(resources.GetObject("P5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P5, "P5")
        Me.P5.Name = "P5"
        Me.hlpProv.SetShowHelp(Me.P5, CType(resources.GetObject("P5.ShowHelp"), Boolean))
        Me.P5.UseVisualStyleBackColor = True
        '
        'bsLocaleStato
        '
        '
        'diaOpen
        '
        resources.ApplyResources(Me.diaOpen, "diaOpen")
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'frmProSocieta
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmProSocieta"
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
        Me.panAna.ResumeLayout(False)
        Me.panAna.PerformLayout()
        Me.panIVA.ResumeLayout(False)
        Me.panIVA.PerformLayout()
        Me.panCitta.ResumeLayout(False)
        Me.panCitta.PerformLayout()
        Me.panTel.ResumeLayout(False)
        Me.panTel.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barLogo.ResumeLayout(False)
        Me.barLogo.PerformLayout()
        Me.P3.ResumeLayout(False)
        Me.panLogin.ResumeLayout(False)
        Me.panLogin.PerformLayout()
        CType(Me.grdUtente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P4.ResumeLayout(False)
        Me.P4.PerformLayout()
        CType(Me.grdDirettiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As TabControl
    Friend WithEvents P1 As TabPage
    Friend WithEvents P2 As TabPage
    Friend WithEvents P3 As TabPage
    Friend WithEvents P4 As TabPage
    Friend WithEvents P5 As TabPage
    Friend WithEvents panCI As TableLayoutPanel
    Friend WithEvents labRagioneSociale As Label
    Friend WithEvents txtRagioneSociale As TextBox
    Friend WithEvents panDS As GroupBox
    Friend WithEvents cheflObsoleto As CheckBox
    Friend WithEvents panAna As TableLayoutPanel
    Friend WithEvents labPIVA As Label
    Friend WithEvents labIndirizzo As Label
    Friend WithEvents labCitta As Label
    Friend WithEvents labNazione As Label
    Friend WithEvents labTel As Label
    Friend WithEvents labEmail As Label
    Friend WithEvents labSito As Label
    Friend WithEvents panIVA As TableLayoutPanel
    Friend WithEvents txtPIVA As TextBox
    Friend WithEvents labStato As Label
    Friend WithEvents comStato As Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents txtIndirizzo As TextBox
    Friend WithEvents panCitta As TableLayoutPanel
    Friend WithEvents txtCitta As TextBox
    Friend WithEvents labCap As Label
    Friend WithEvents txtCAP As TextBox
    Friend WithEvents labProvincia As Label
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents txtNazione As TextBox
    Friend WithEvents panTel As TableLayoutPanel
    Friend WithEvents txtTel As TextBox
    Friend WithEvents labFax As Label
    Friend WithEvents txtFax As TextBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents txtSito As TextBox
    Friend WithEvents cheFlmonoutente As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents labDirettiva As Label
    Friend WithEvents bsLocaleStato As BindingSource
    Friend WithEvents grdLogo As Framework.UI.List.ucDataListView
    Friend WithEvents barLogo As ToolStrip
    Friend WithEvents buAddLogo As ToolStripButton
    Friend WithEvents sep001 As ToolStripSeparator
    Friend WithEvents buNullLogo As ToolStripButton
    Friend WithEvents diaOpen As OpenFileDialog
    Friend WithEvents grdUtente As Framework.UI.List.ucDataListView
    Friend WithEvents grdDirettiva As Framework.UI.List.ucDataListView
    Friend WithEvents buDelLogo As ToolStripButton
    Friend WithEvents buLDAPServer As Button
    Friend WithEvents cheLDAPServer As CheckBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panLogin As System.Windows.Forms.TableLayoutPanel
End Class
