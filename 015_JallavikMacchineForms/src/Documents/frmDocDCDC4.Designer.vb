Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDocDCDC4
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocDCDC4))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panGenerale = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFascicoloTecnicoDS = New System.Windows.Forms.TextBox()
        Me.labFascicoloTecnicoDS = New System.Windows.Forms.Label()
        Me.panFirma = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFirma = New System.Windows.Forms.TextBox()
        Me.labFirma = New System.Windows.Forms.Label()
        Me.txtLuogo = New System.Windows.Forms.TextBox()
        Me.labDtDoc = New System.Windows.Forms.Label()
        Me.comDtDoc = New System.Windows.Forms.DateTimePicker()
        Me.panDocCI = New System.Windows.Forms.TableLayoutPanel()
        Me.labLocalizzazione = New System.Windows.Forms.Label()
        Me.txtFascicoloTecnicoCI = New System.Windows.Forms.TextBox()
        Me.labFascicoloTecnicoRevisione = New System.Windows.Forms.Label()
        Me.txtFascicoloTecnicoRevisione = New System.Windows.Forms.TextBox()
        Me.comFascicoloTecnicoLocalizzazione = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.labLuogo = New System.Windows.Forms.Label()
        Me.labFascicoloTecnicoCI = New System.Windows.Forms.Label()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.panAzi = New System.Windows.Forms.TableLayoutPanel()
        Me.labRagioneSociale = New System.Windows.Forms.Label()
        Me.panAziendaCI = New System.Windows.Forms.TableLayoutPanel()
        Me.txtRagioneSociale = New System.Windows.Forms.TextBox()
        Me.labPIVA = New System.Windows.Forms.Label()
        Me.txtPIVA = New System.Windows.Forms.TextBox()
        Me.labIndirizzo = New System.Windows.Forms.Label()
        Me.txtIndirizzo = New System.Windows.Forms.TextBox()
        Me.labCitta = New System.Windows.Forms.Label()
        Me.panAziendaCitta = New System.Windows.Forms.TableLayoutPanel()
        Me.txtCitta = New System.Windows.Forms.TextBox()
        Me.labCap = New System.Windows.Forms.Label()
        Me.txtCAP = New System.Windows.Forms.TextBox()
        Me.labProvincia = New System.Windows.Forms.Label()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.labNazione = New System.Windows.Forms.Label()
        Me.txtNazione = New System.Windows.Forms.TextBox()
        Me.P2b = New System.Windows.Forms.TabPage()
        Me.panMandatario = New System.Windows.Forms.TableLayoutPanel()
        Me.cheFlNorma01 = New System.Windows.Forms.CheckBox()
        Me.labUteNome = New System.Windows.Forms.Label()
        Me.txtUteNome = New System.Windows.Forms.TextBox()
        Me.labUteIndirizzo = New System.Windows.Forms.Label()
        Me.txtUteIndirizzo = New System.Windows.Forms.TextBox()
        Me.labUteCitta = New System.Windows.Forms.Label()
        Me.panMandatarioUteCitta = New System.Windows.Forms.TableLayoutPanel()
        Me.txtUteCitta = New System.Windows.Forms.TextBox()
        Me.labUteCap = New System.Windows.Forms.Label()
        Me.txtUteCap = New System.Windows.Forms.TextBox()
        Me.labUteProvincia = New System.Windows.Forms.Label()
        Me.txtUteProvincia = New System.Windows.Forms.TextBox()
        Me.labUteNazione = New System.Windows.Forms.Label()
        Me.txtUteNazione = New System.Windows.Forms.TextBox()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.panMac = New System.Windows.Forms.TableLayoutPanel()
        Me.cheflAllegaImmagine = New System.Windows.Forms.CheckBox()
        Me.cheFlNorma02 = New System.Windows.Forms.CheckBox()
        Me.panModello = New System.Windows.Forms.TableLayoutPanel()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtDenoCommerciale = New System.Windows.Forms.TextBox()
        Me.labDenoCommerciale = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labProdotto = New System.Windows.Forms.Label()
        Me.txtProdotto = New System.Windows.Forms.TextBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.labMatricola = New System.Windows.Forms.Label()
        Me.txtMatricola = New System.Windows.Forms.TextBox()
        Me.labdtRevisione = New System.Windows.Forms.Label()
        Me.txtdtRevisione = New System.Windows.Forms.TextBox()
        Me.txtRevisione = New System.Windows.Forms.TextBox()
        Me.txtAnno = New System.Windows.Forms.TextBox()
        Me.labUso = New System.Windows.Forms.Label()
        Me.txtUso = New System.Windows.Forms.TextBox()
        Me.cheFlNorma03 = New System.Windows.Forms.CheckBox()
        Me.labMacchine = New System.Windows.Forms.Label()
        Me.comComponenti = New System.Windows.Forms.ComboBox()
        Me.txtMacchine = New System.Windows.Forms.TextBox()
        Me.txtInstallazione = New System.Windows.Forms.TextBox()
        Me.labRintracciabilita = New System.Windows.Forms.Label()
        Me.txtRintracciabilita = New System.Windows.Forms.TextBox()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.panLegislazione = New System.Windows.Forms.TableLayoutPanel()
        Me.labLegislazione = New System.Windows.Forms.Label()
        Me.buLegislazione = New System.Windows.Forms.Button()
        Me.txtLegislazione = New System.Windows.Forms.TextBox()
        Me.P5 = New System.Windows.Forms.TabPage()
        Me.panNorme = New System.Windows.Forms.TableLayoutPanel()
        Me.labNormeT = New System.Windows.Forms.Label()
        Me.buNormeT = New System.Windows.Forms.Button()
        Me.txtNormeTDS = New System.Windows.Forms.TextBox()
        Me.labNormeN = New System.Windows.Forms.Label()
        Me.buNormeN = New System.Windows.Forms.Button()
        Me.txtNormeNDS = New System.Windows.Forms.TextBox()
        Me.P6 = New System.Windows.Forms.TabPage()
        Me.panOrg = New System.Windows.Forms.TableLayoutPanel()
        Me.cheFlNorma04 = New System.Windows.Forms.CheckBox()
        Me.labOrgScelta = New System.Windows.Forms.Label()
        Me.comOrgScelta = New System.Windows.Forms.ComboBox()
        Me.labConsiglio = New System.Windows.Forms.Label()
        Me.labOrgNome = New System.Windows.Forms.Label()
        Me.labOrgIndirizzo = New System.Windows.Forms.Label()
        Me.txtOrgIndirizzo = New System.Windows.Forms.TextBox()
        Me.labOrgCE = New System.Windows.Forms.Label()
        Me.txtOrgCE = New System.Windows.Forms.TextBox()
        Me.panOrgInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.txtOrgNome = New System.Windows.Forms.TextBox()
        Me.labOrgNumero = New System.Windows.Forms.Label()
        Me.txtOrgNumero = New System.Windows.Forms.TextBox()
        Me.labOrgFTTRasm = New System.Windows.Forms.Label()
        Me.labOrgFTVerifica = New System.Windows.Forms.Label()
        Me.labModuloH = New System.Windows.Forms.Label()
        Me.txtOrgFTTRasm = New System.Windows.Forms.TextBox()
        Me.txtOrgFTVerifica = New System.Windows.Forms.TextBox()
        Me.txtModuloH = New System.Windows.Forms.TextBox()
        Me.labModuloB = New System.Windows.Forms.Label()
        Me.labModuloC = New System.Windows.Forms.Label()
        Me.labModuloG = New System.Windows.Forms.Label()
        Me.labModuloH2 = New System.Windows.Forms.Label()
        Me.labAllegatoIV = New System.Windows.Forms.Label()
        Me.panPreview = New System.Windows.Forms.Panel()
        Me.bsComponenti = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsHeader = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsOrganismoDC = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsStatoComponenti = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panGenerale.SuspendLayout()
        Me.panFirma.SuspendLayout()
        Me.panDocCI.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.panAzi.SuspendLayout()
        Me.panAziendaCI.SuspendLayout()
        Me.panAziendaCitta.SuspendLayout()
        Me.P2b.SuspendLayout()
        Me.panMandatario.SuspendLayout()
        Me.panMandatarioUteCitta.SuspendLayout()
        Me.P3.SuspendLayout()
        Me.panMac.SuspendLayout()
        Me.panModello.SuspendLayout()
        Me.P4.SuspendLayout()
        Me.panLegislazione.SuspendLayout()
        Me.P5.SuspendLayout()
        Me.panNorme.SuspendLayout()
        Me.P6.SuspendLayout()
        Me.panOrg.SuspendLayout()
        Me.panOrgInfo.SuspendLayout()
        CType(Me.bsComponenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsOrganismoDC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsStatoComponenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.panMain.Panel1.Controls.Add(Me.T1)
        Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.panPreview)
        Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P2b)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
        Me.T1.Controls.Add(Me.P5)
        Me.T1.Controls.Add(Me.P6)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panGenerale)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panGenerale
        '
        resources.ApplyResources(Me.panGenerale, "panGenerale")
        Me.panGenerale.Controls.Add(Me.txtFascicoloTecnicoDS, 1, 1)
        Me.panGenerale.Controls.Add(Me.labFascicoloTecnicoDS, 0, 1)
        Me.panGenerale.Controls.Add(Me.panFirma, 1, 2)
        Me.panGenerale.Controls.Add(Me.panDocCI, 1, 0)
        Me.panGenerale.Controls.Add(Me.labLuogo, 0, 2)
        Me.panGenerale.Controls.Add(Me.labFascicoloTecnicoCI, 0, 0)
        Me.panGenerale.Name = "panGenerale"
        '
        'txtFascicoloTecnicoDS
        '
        resources.ApplyResources(Me.txtFascicoloTecnicoDS, "txtFascicoloTecnicoDS")
        Me.txtFascicoloTecnicoDS.Name = "txtFascicoloTecnicoDS"
        Me.hlpProv.SetShowHelp(Me.txtFascicoloTecnicoDS, CType(resources.GetObject("txtFascicoloTecnicoDS.ShowHelp"), Boolean))
        Me.txtFascicoloTecnicoDS.Tag = ""
        '
        'labFascicoloTecnicoDS
        '
        resources.ApplyResources(Me.labFascicoloTecnicoDS, "labFascicoloTecnicoDS")
        Me.labFascicoloTecnicoDS.Name = "labFascicoloTecnicoDS"
        Me.hlpProv.SetShowHelp(Me.labFascicoloTecnicoDS, CType(resources.GetObject("labFascicoloTecnicoDS.ShowHelp"), Boolean))
        '
        'panFirma
        '
        resources.ApplyResources(Me.panFirma, "panFirma")
        Me.panFirma.Controls.Add(Me.txtFirma, 4, 0)
        Me.panFirma.Controls.Add(Me.labFirma, 3, 0)
        Me.panFirma.Controls.Add(Me.txtLuogo, 0, 0)
        Me.panFirma.Controls.Add(Me.labDtDoc, 1, 0)
        Me.panFirma.Controls.Add(Me.comDtDoc, 2, 0)
        Me.panFirma.Name = "panFirma"
        Me.hlpProv.SetShowHelp(Me.panFirma, CType(resources.GetObject("panFirma.ShowHelp"), Boolean))
        '
        'txtFirma
        '
        resources.ApplyResources(Me.txtFirma, "txtFirma")
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtFirma, CType(resources.GetObject("txtFirma.ShowHelp"), Boolean))
        Me.txtFirma.Tag = "Firma"
        '
        'labFirma
        '
        resources.ApplyResources(Me.labFirma, "labFirma")
        Me.labFirma.Name = "labFirma"
        Me.hlpProv.SetShowHelp(Me.labFirma, CType(resources.GetObject("labFirma.ShowHelp"), Boolean))
        '
        'txtLuogo
        '
        resources.ApplyResources(Me.txtLuogo, "txtLuogo")
        Me.txtLuogo.Name = "txtLuogo"
        Me.txtLuogo.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLuogo, CType(resources.GetObject("txtLuogo.ShowHelp"), Boolean))
        Me.txtLuogo.Tag = "Luogo"
        '
        'labDtDoc
        '
        resources.ApplyResources(Me.labDtDoc, "labDtDoc")
        Me.labDtDoc.Name = "labDtDoc"
        Me.hlpProv.SetShowHelp(Me.labDtDoc, CType(resources.GetObject("labDtDoc.ShowHelp"), Boolean))
        '
        'comDtDoc
        '
        resources.ApplyResources(Me.comDtDoc, "comDtDoc")
        Me.comDtDoc.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.comDtDoc.Name = "comDtDoc"
        Me.hlpProv.SetShowHelp(Me.comDtDoc, CType(resources.GetObject("comDtDoc.ShowHelp"), Boolean))
        Me.comDtDoc.Tag = "dtDoc"
        '
        'panDocCI
        '
        resources.ApplyResources(Me.panDocCI, "panDocCI")
        Me.panDocCI.Controls.Add(Me.labLocalizzazione, 4, 0)
        Me.panDocCI.Controls.Add(Me.txtFascicoloTecnicoCI, 0, 0)
        Me.panDocCI.Controls.Add(Me.labFascicoloTecnicoRevisione, 1, 0)
        Me.panDocCI.Controls.Add(Me.txtFascicoloTecnicoRevisione, 2, 0)
        Me.panDocCI.Controls.Add(Me.comFascicoloTecnicoLocalizzazione, 5, 0)
        Me.panDocCI.Name = "panDocCI"
        Me.hlpProv.SetShowHelp(Me.panDocCI, CType(resources.GetObject("panDocCI.ShowHelp"), Boolean))
        '
        'labLocalizzazione
        '
        resources.ApplyResources(Me.labLocalizzazione, "labLocalizzazione")
        Me.labLocalizzazione.Name = "labLocalizzazione"
        Me.hlpProv.SetShowHelp(Me.labLocalizzazione, CType(resources.GetObject("labLocalizzazione.ShowHelp"), Boolean))
        '
        'txtFascicoloTecnicoCI
        '
        resources.ApplyResources(Me.txtFascicoloTecnicoCI, "txtFascicoloTecnicoCI")
        Me.txtFascicoloTecnicoCI.Name = "txtFascicoloTecnicoCI"
        Me.hlpProv.SetShowHelp(Me.txtFascicoloTecnicoCI, CType(resources.GetObject("txtFascicoloTecnicoCI.ShowHelp"), Boolean))
        '
        'labFascicoloTecnicoRevisione
        '
        resources.ApplyResources(Me.labFascicoloTecnicoRevisione, "labFascicoloTecnicoRevisione")
        Me.labFascicoloTecnicoRevisione.Name = "labFascicoloTecnicoRevisione"
        Me.hlpProv.SetShowHelp(Me.labFascicoloTecnicoRevisione, CType(resources.GetObject("labFascicoloTecnicoRevisione.ShowHelp"), Boolean))
        '
        'txtFascicoloTecnicoRevisione
        '
        resources.ApplyResources(Me.txtFascicoloTecnicoRevisione, "txtFascicoloTecnicoRevisione")
        Me.txtFascicoloTecnicoRevisione.Name = "txtFascicoloTecnicoRevisione"
        Me.hlpProv.SetShowHelp(Me.txtFascicoloTecnicoRevisione, CType(resources.GetObject("txtFascicoloTecnicoRevisione.ShowHelp"), Boolean))
        '
        'comFascicoloTecnicoLocalizzazione
        '
        resources.ApplyResources(Me.comFascicoloTecnicoLocalizzazione, "comFascicoloTecnicoLocalizzazione")
        Me.comFascicoloTecnicoLocalizzazione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFascicoloTecnicoLocalizzazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFascicoloTecnicoLocalizzazione.FormattingEnabled = True
        Me.comFascicoloTecnicoLocalizzazione.ImageList = Nothing
        Me.comFascicoloTecnicoLocalizzazione.Indent = 0
        Me.comFascicoloTecnicoLocalizzazione.LocaleImageList = Nothing
        Me.comFascicoloTecnicoLocalizzazione.Name = "comFascicoloTecnicoLocalizzazione"
        Me.hlpProv.SetShowHelp(Me.comFascicoloTecnicoLocalizzazione, CType(resources.GetObject("comFascicoloTecnicoLocalizzazione.ShowHelp"), Boolean))
        '
        'labLuogo
        '
        resources.ApplyResources(Me.labLuogo, "labLuogo")
        Me.labLuogo.Name = "labLuogo"
        Me.hlpProv.SetShowHelp(Me.labLuogo, CType(resources.GetObject("labLuogo.ShowHelp"), Boolean))
        '
        'labFascicoloTecnicoCI
        '
        resources.ApplyResources(Me.labFascicoloTecnicoCI, "labFascicoloTecnicoCI")
        Me.labFascicoloTecnicoCI.Name = "labFascicoloTecnicoCI"
        Me.hlpProv.SetShowHelp(Me.labFascicoloTecnicoCI, CType(resources.GetObject("labFascicoloTecnicoCI.ShowHelp"), Boolean))
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panAzi)
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'panAzi
        '
        resources.ApplyResources(Me.panAzi, "panAzi")
        Me.panAzi.Controls.Add(Me.labRagioneSociale, 0, 0)
        Me.panAzi.Controls.Add(Me.panAziendaCI, 1, 0)
        Me.panAzi.Controls.Add(Me.labIndirizzo, 0, 1)
        Me.panAzi.Controls.Add(Me.txtIndirizzo, 1, 1)
        Me.panAzi.Controls.Add(Me.labCitta, 0, 2)
        Me.panAzi.Controls.Add(Me.panAziendaCitta, 1, 2)
        Me.panAzi.Controls.Add(Me.labNazione, 0, 3)
        Me.panAzi.Controls.Add(Me.txtNazione, 1, 3)
        Me.panAzi.Name = "panAzi"
        Me.hlpProv.SetShowHelp(Me.panAzi, CType(resources.GetObject("panAzi.ShowHelp"), Boolean))
        '
        'labRagioneSociale
        '
        resources.ApplyResources(Me.labRagioneSociale, "labRagioneSociale")
        Me.labRagioneSociale.Name = "labRagioneSociale"
        Me.hlpProv.SetShowHelp(Me.labRagioneSociale, CType(resources.GetObject("labRagioneSociale.ShowHelp"), Boolean))
        '
        'panAziendaCI
        '
        resources.ApplyResources(Me.panAziendaCI, "panAziendaCI")
        Me.panAziendaCI.Controls.Add(Me.txtRagioneSociale, 0, 0)
        Me.panAziendaCI.Controls.Add(Me.labPIVA, 1, 0)
        Me.panAziendaCI.Controls.Add(Me.txtPIVA, 2, 0)
        Me.panAziendaCI.Name = "panAziendaCI"
        Me.hlpProv.SetShowHelp(Me.panAziendaCI, CType(resources.GetObject("panAziendaCI.ShowHelp"), Boolean))
        '
        'txtRagioneSociale
        '
        resources.ApplyResources(Me.txtRagioneSociale, "txtRagioneSociale")
        Me.txtRagioneSociale.Name = "txtRagioneSociale"
        Me.txtRagioneSociale.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtRagioneSociale, CType(resources.GetObject("txtRagioneSociale.ShowHelp"), Boolean))
        '
        'labPIVA
        '
        resources.ApplyResources(Me.labPIVA, "labPIVA")
        Me.labPIVA.Name = "labPIVA"
        Me.hlpProv.SetShowHelp(Me.labPIVA, CType(resources.GetObject("labPIVA.ShowHelp"), Boolean))
        '
        'txtPIVA
        '
        resources.ApplyResources(Me.txtPIVA, "txtPIVA")
        Me.txtPIVA.Name = "txtPIVA"
        Me.txtPIVA.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtPIVA, CType(resources.GetObject("txtPIVA.ShowHelp"), Boolean))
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
        Me.txtIndirizzo.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtIndirizzo, CType(resources.GetObject("txtIndirizzo.ShowHelp"), Boolean))
        '
        'labCitta
        '
        resources.ApplyResources(Me.labCitta, "labCitta")
        Me.labCitta.Name = "labCitta"
        Me.hlpProv.SetShowHelp(Me.labCitta, CType(resources.GetObject("labCitta.ShowHelp"), Boolean))
        '
        'panAziendaCitta
        '
        resources.ApplyResources(Me.panAziendaCitta, "panAziendaCitta")
        Me.panAziendaCitta.Controls.Add(Me.txtCitta, 0, 0)
        Me.panAziendaCitta.Controls.Add(Me.labCap, 1, 0)
        Me.panAziendaCitta.Controls.Add(Me.txtCAP, 2, 0)
        Me.panAziendaCitta.Controls.Add(Me.labProvincia, 3, 0)
        Me.panAziendaCitta.Controls.Add(Me.txtProvincia, 4, 0)
        Me.panAziendaCitta.Name = "panAziendaCitta"
        Me.hlpProv.SetShowHelp(Me.panAziendaCitta, CType(resources.GetObject("panAziendaCitta.ShowHelp"), Boolean))
        '
        'txtCitta
        '
        resources.ApplyResources(Me.txtCitta, "txtCitta")
        Me.txtCitta.Name = "txtCitta"
        Me.txtCitta.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtCitta, CType(resources.GetObject("txtCitta.ShowHelp"), Boolean))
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
        Me.txtCAP.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtCAP, CType(resources.GetObject("txtCAP.ShowHelp"), Boolean))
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
        Me.txtProvincia.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtProvincia, CType(resources.GetObject("txtProvincia.ShowHelp"), Boolean))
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
        Me.txtNazione.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtNazione, CType(resources.GetObject("txtNazione.ShowHelp"), Boolean))
        '
        'P2b
        '
        Me.P2b.Controls.Add(Me.panMandatario)
        resources.ApplyResources(Me.P2b, "P2b")
        Me.P2b.Name = "P2b"
        Me.P2b.UseVisualStyleBackColor = True
        '
        'panMandatario
        '
        resources.ApplyResources(Me.panMandatario, "panMandatario")
        Me.panMandatario.Controls.Add(Me.cheFlNorma01, 0, 0)
        Me.panMandatario.Controls.Add(Me.labUteNome, 0, 2)
        Me.panMandatario.Controls.Add(Me.txtUteNome, 1, 2)
        Me.panMandatario.Controls.Add(Me.labUteIndirizzo, 0, 3)
        Me.panMandatario.Controls.Add(Me.txtUteIndirizzo, 1, 3)
        Me.panMandatario.Controls.Add(Me.labUteCitta, 0, 4)
        Me.panMandatario.Controls.Add(Me.panMandatarioUteCitta, 1, 4)
        Me.panMandatario.Controls.Add(Me.labUteNazione, 0, 5)
        Me.panMandatario.Controls.Add(Me.txtUteNazione, 1, 5)
        Me.panMandatario.Name = "panMandatario"
        Me.hlpProv.SetShowHelp(Me.panMandatario, CType(resources.GetObject("panMandatario.ShowHelp"), Boolean))
        '
        'cheFlNorma01
        '
        resources.ApplyResources(Me.cheFlNorma01, "cheFlNorma01")
        Me.panMandatario.SetColumnSpan(Me.cheFlNorma01, 2)
        Me.cheFlNorma01.Name = "cheFlNorma01"
        Me.hlpProv.SetShowHelp(Me.cheFlNorma01, CType(resources.GetObject("cheFlNorma01.ShowHelp"), Boolean))
        Me.cheFlNorma01.Tag = "flNorma01"
        Me.cheFlNorma01.UseVisualStyleBackColor = True
        '
        'labUteNome
        '
        resources.ApplyResources(Me.labUteNome, "labUteNome")
        Me.labUteNome.Name = "labUteNome"
        Me.hlpProv.SetShowHelp(Me.labUteNome, CType(resources.GetObject("labUteNome.ShowHelp"), Boolean))
        '
        'txtUteNome
        '
        resources.ApplyResources(Me.txtUteNome, "txtUteNome")
        Me.txtUteNome.Name = "txtUteNome"
        Me.txtUteNome.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUteNome, CType(resources.GetObject("txtUteNome.ShowHelp"), Boolean))
        Me.txtUteNome.Tag = "UteNome"
        '
        'labUteIndirizzo
        '
        resources.ApplyResources(Me.labUteIndirizzo, "labUteIndirizzo")
        Me.labUteIndirizzo.Name = "labUteIndirizzo"
        Me.hlpProv.SetShowHelp(Me.labUteIndirizzo, CType(resources.GetObject("labUteIndirizzo.ShowHelp"), Boolean))
        '
        'txtUteIndirizzo
        '
        resources.ApplyResources(Me.txtUteIndirizzo, "txtUteIndirizzo")
        Me.txtUteIndirizzo.Name = "txtUteIndirizzo"
        Me.txtUteIndirizzo.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUteIndirizzo, CType(resources.GetObject("txtUteIndirizzo.ShowHelp"), Boolean))
        Me.txtUteIndirizzo.Tag = "UteIndirizzo"
        '
        'labUteCitta
        '
        resources.ApplyResources(Me.labUteCitta, "labUteCitta")
        Me.labUteCitta.Name = "labUteCitta"
        Me.hlpProv.SetShowHelp(Me.labUteCitta, CType(resources.GetObject("labUteCitta.ShowHelp"), Boolean))
        '
        'panMandatarioUteCitta
        '
        resources.ApplyResources(Me.panMandatarioUteCitta, "panMandatarioUteCitta")
        Me.panMandatarioUteCitta.Controls.Add(Me.txtUteCitta, 0, 0)
        Me.panMandatarioUteCitta.Controls.Add(Me.labUteCap, 1, 0)
        Me.panMandatarioUteCitta.Controls.Add(Me.txtUteCap, 2, 0)
        Me.panMandatarioUteCitta.Controls.Add(Me.labUteProvincia, 3, 0)
        Me.panMandatarioUteCitta.Controls.Add(Me.txtUteProvincia, 4, 0)
        Me.panMandatarioUteCitta.Name = "panMandatarioUteCitta"
        Me.hlpProv.SetShowHelp(Me.panMandatarioUteCitta, CType(resources.GetObject("panMandatarioUteCitta.ShowHelp"), Boolean))
        '
        'txtUteCitta
        '
        resources.ApplyResources(Me.txtUteCitta, "txtUteCitta")
        Me.txtUteCitta.Name = "txtUteCitta"
        Me.txtUteCitta.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUteCitta, CType(resources.GetObject("txtUteCitta.ShowHelp"), Boolean))
        Me.txtUteCitta.Tag = "UteCitta"
        '
        'labUteCap
        '
        resources.ApplyResources(Me.labUteCap, "labUteCap")
        Me.labUteCap.Name = "labUteCap"
        Me.hlpProv.SetShowHelp(Me.labUteCap, CType(resources.GetObject("labUteCap.ShowHelp"), Boolean))
        '
        'txtUteCap
        '
        resources.ApplyResources(Me.txtUteCap, "txtUteCap")
        Me.txtUteCap.Name = "txtUteCap"
        Me.txtUteCap.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUteCap, CType(resources.GetObject("txtUteCap.ShowHelp"), Boolean))
        Me.txtUteCap.Tag = "UteCap"
        '
        'labUteProvincia
        '
        resources.ApplyResources(Me.labUteProvincia, "labUteProvincia")
        Me.labUteProvincia.Name = "labUteProvincia"
        Me.hlpProv.SetShowHelp(Me.labUteProvincia, CType(resources.GetObject("labUteProvincia.ShowHelp"), Boolean))
        '
        'txtUteProvincia
        '
        resources.ApplyResources(Me.txtUteProvincia, "txtUteProvincia")
        Me.txtUteProvincia.Name = "txtUteProvincia"
        Me.txtUteProvincia.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUteProvincia, CType(resources.GetObject("txtUteProvincia.ShowHelp"), Boolean))
        Me.txtUteProvincia.Tag = "UteProvincia"
        '
        'labUteNazione
        '
        resources.ApplyResources(Me.labUteNazione, "labUteNazione")
        Me.labUteNazione.Name = "labUteNazione"
        Me.hlpProv.SetShowHelp(Me.labUteNazione, CType(resources.GetObject("labUteNazione.ShowHelp"), Boolean))
        '
        'txtUteNazione
        '
        resources.ApplyResources(Me.txtUteNazione, "txtUteNazione")
        Me.txtUteNazione.Name = "txtUteNazione"
        Me.txtUteNazione.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUteNazione, CType(resources.GetObject("txtUteNazione.ShowHelp"), Boolean))
        Me.txtUteNazione.Tag = "UteNazione"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.panMac)
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'panMac
        '
        resources.ApplyResources(Me.panMac, "panMac")
        Me.panMac.Controls.Add(Me.cheflAllegaImmagine, 1, 6)
        Me.panMac.Controls.Add(Me.cheFlNorma02, 0, 0)
        Me.panMac.Controls.Add(Me.panModello, 0, 1)
        Me.panMac.Controls.Add(Me.labUso, 0, 2)
        Me.panMac.Controls.Add(Me.txtUso, 1, 2)
        Me.panMac.Controls.Add(Me.cheFlNorma03, 1, 3)
        Me.panMac.Controls.Add(Me.labMacchine, 0, 7)
        Me.panMac.Controls.Add(Me.comComponenti, 1, 7)
        Me.panMac.Controls.Add(Me.txtMacchine, 1, 8)
        Me.panMac.Controls.Add(Me.txtInstallazione, 1, 4)
        Me.panMac.Controls.Add(Me.labRintracciabilita, 0, 5)
        Me.panMac.Controls.Add(Me.txtRintracciabilita, 1, 5)
        Me.panMac.Name = "panMac"
        Me.hlpProv.SetShowHelp(Me.panMac, CType(resources.GetObject("panMac.ShowHelp"), Boolean))
        '
        'cheflAllegaImmagine
        '
        resources.ApplyResources(Me.cheflAllegaImmagine, "cheflAllegaImmagine")
        Me.cheflAllegaImmagine.Name = "cheflAllegaImmagine"
        Me.hlpProv.SetShowHelp(Me.cheflAllegaImmagine, CType(resources.GetObject("cheflAllegaImmagine.ShowHelp"), Boolean))
        Me.cheflAllegaImmagine.UseVisualStyleBackColor = True
        '
        'cheFlNorma02
        '
        resources.ApplyResources(Me.cheFlNorma02, "cheFlNorma02")
        Me.panMac.SetColumnSpan(Me.cheFlNorma02, 2)
        Me.cheFlNorma02.Name = "cheFlNorma02"
        Me.hlpProv.SetShowHelp(Me.cheFlNorma02, CType(resources.GetObject("cheFlNorma02.ShowHelp"), Boolean))
        Me.cheFlNorma02.Tag = "flNorma02"
        Me.cheFlNorma02.UseVisualStyleBackColor = True
        '
        'panModello
        '
        resources.ApplyResources(Me.panModello, "panModello")
        Me.panMac.SetColumnSpan(Me.panModello, 2)
        Me.panModello.Controls.Add(Me.labTipo, 0, 1)
        Me.panModello.Controls.Add(Me.labCI, 0, 0)
        Me.panModello.Controls.Add(Me.txtDenoCommerciale, 1, 2)
        Me.panModello.Controls.Add(Me.labDenoCommerciale, 0, 2)
        Me.panModello.Controls.Add(Me.txtCI, 1, 0)
        Me.panModello.Controls.Add(Me.labProdotto, 4, 0)
        Me.panModello.Controls.Add(Me.txtProdotto, 5, 0)
        Me.panModello.Controls.Add(Me.txtTipo, 1, 1)
        Me.panModello.Controls.Add(Me.labMatricola, 2, 1)
        Me.panModello.Controls.Add(Me.txtMatricola, 3, 1)
        Me.panModello.Controls.Add(Me.labdtRevisione, 4, 1)
        Me.panModello.Controls.Add(Me.txtdtRevisione, 5, 1)
        Me.panModello.Controls.Add(Me.txtRevisione, 6, 1)
        Me.panModello.Controls.Add(Me.txtAnno, 7, 1)
        Me.panModello.Name = "panModello"
        Me.hlpProv.SetShowHelp(Me.panModello, CType(resources.GetObject("panModello.ShowHelp"), Boolean))
        '
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, CType(resources.GetObject("labTipo.ShowHelp"), Boolean))
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        Me.hlpProv.SetShowHelp(Me.labCI, CType(resources.GetObject("labCI.ShowHelp"), Boolean))
        '
        'txtDenoCommerciale
        '
        Me.panModello.SetColumnSpan(Me.txtDenoCommerciale, 7)
        resources.ApplyResources(Me.txtDenoCommerciale, "txtDenoCommerciale")
        Me.txtDenoCommerciale.Name = "txtDenoCommerciale"
        Me.txtDenoCommerciale.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtDenoCommerciale, CType(resources.GetObject("txtDenoCommerciale.ShowHelp"), Boolean))
        Me.txtDenoCommerciale.Tag = "DenoCommerciale"
        '
        'labDenoCommerciale
        '
        resources.ApplyResources(Me.labDenoCommerciale, "labDenoCommerciale")
        Me.labDenoCommerciale.Name = "labDenoCommerciale"
        Me.hlpProv.SetShowHelp(Me.labDenoCommerciale, CType(resources.GetObject("labDenoCommerciale.ShowHelp"), Boolean))
        '
        'txtCI
        '
        Me.panModello.SetColumnSpan(Me.txtCI, 3)
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.txtCI.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtCI, CType(resources.GetObject("txtCI.ShowHelp"), Boolean))
        '
        'labProdotto
        '
        resources.ApplyResources(Me.labProdotto, "labProdotto")
        Me.labProdotto.Name = "labProdotto"
        Me.hlpProv.SetShowHelp(Me.labProdotto, CType(resources.GetObject("labProdotto.ShowHelp"), Boolean))
        '
        'txtProdotto
        '
        Me.panModello.SetColumnSpan(Me.txtProdotto, 3)
        resources.ApplyResources(Me.txtProdotto, "txtProdotto")
        Me.txtProdotto.Name = "txtProdotto"
        Me.txtProdotto.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtProdotto, CType(resources.GetObject("txtProdotto.ShowHelp"), Boolean))
        '
        'txtTipo
        '
        resources.ApplyResources(Me.txtTipo, "txtTipo")
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtTipo, CType(resources.GetObject("txtTipo.ShowHelp"), Boolean))
        '
        'labMatricola
        '
        resources.ApplyResources(Me.labMatricola, "labMatricola")
        Me.labMatricola.Name = "labMatricola"
        Me.hlpProv.SetShowHelp(Me.labMatricola, CType(resources.GetObject("labMatricola.ShowHelp"), Boolean))
        '
        'txtMatricola
        '
        resources.ApplyResources(Me.txtMatricola, "txtMatricola")
        Me.txtMatricola.Name = "txtMatricola"
        Me.txtMatricola.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtMatricola, CType(resources.GetObject("txtMatricola.ShowHelp"), Boolean))
        Me.txtMatricola.Tag = "Matricola"
        '
        'labdtRevisione
        '
        resources.ApplyResources(Me.labdtRevisione, "labdtRevisione")
        Me.labdtRevisione.Name = "labdtRevisione"
        Me.hlpProv.SetShowHelp(Me.labdtRevisione, CType(resources.GetObject("labdtRevisione.ShowHelp"), Boolean))
        '
        'txtdtRevisione
        '
        resources.ApplyResources(Me.txtdtRevisione, "txtdtRevisione")
        Me.txtdtRevisione.Name = "txtdtRevisione"
        Me.txtdtRevisione.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtdtRevisione, CType(resources.GetObject("txtdtRevisione.ShowHelp"), Boolean))
        '
        'txtRevisione
        '
        resources.ApplyResources(Me.txtRevisione, "txtRevisione")
        Me.txtRevisione.Name = "txtRevisione"
        Me.txtRevisione.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtRevisione, CType(resources.GetObject("txtRevisione.ShowHelp"), Boolean))
        '
        'txtAnno
        '
        resources.ApplyResources(Me.txtAnno, "txtAnno")
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtAnno, CType(resources.GetObject("txtAnno.ShowHelp"), Boolean))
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
        Me.txtUso.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUso, CType(resources.GetObject("txtUso.ShowHelp"), Boolean))
        Me.txtUso.Tag = "Uso"
        '
        'cheFlNorma03
        '
        resources.ApplyResources(Me.cheFlNorma03, "cheFlNorma03")
        Me.cheFlNorma03.Name = "cheFlNorma03"
        Me.hlpProv.SetShowHelp(Me.cheFlNorma03, CType(resources.GetObject("cheFlNorma03.ShowHelp"), Boolean))
        Me.cheFlNorma03.Tag = "flNorma03"
        Me.cheFlNorma03.UseVisualStyleBackColor = True
        '
        'labMacchine
        '
        resources.ApplyResources(Me.labMacchine, "labMacchine")
        Me.labMacchine.Name = "labMacchine"
        Me.hlpProv.SetShowHelp(Me.labMacchine, CType(resources.GetObject("labMacchine.ShowHelp"), Boolean))
        '
        'comComponenti
        '
        resources.ApplyResources(Me.comComponenti, "comComponenti")
        Me.comComponenti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comComponenti.FormattingEnabled = True
        Me.hlpProv.SetHelpKeyword(Me.comComponenti, resources.GetString("comComponenti.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.comComponenti, CType(resources.GetObject("comComponenti.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.comComponenti.Name = "comComponenti"
        Me.hlpProv.SetShowHelp(Me.comComponenti, CType(resources.GetObject("comComponenti.ShowHelp"), Boolean))
        '
        'txtMacchine
        '
        resources.ApplyResources(Me.txtMacchine, "txtMacchine")
        Me.hlpProv.SetHelpKeyword(Me.txtMacchine, resources.GetString("txtMacchine.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtMacchine, CType(resources.GetObject("txtMacchine.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.txtMacchine.Name = "txtMacchine"
        Me.txtMacchine.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtMacchine, CType(resources.GetObject("txtMacchine.ShowHelp"), Boolean))
        Me.txtMacchine.Tag = "Macchine"
        '
        'txtInstallazione
        '
        resources.ApplyResources(Me.txtInstallazione, "txtInstallazione")
        Me.txtInstallazione.Name = "txtInstallazione"
        Me.txtInstallazione.ReadOnly = True
        Me.txtInstallazione.Tag = "Installazione"
        '
        'labRintracciabilita
        '
        resources.ApplyResources(Me.labRintracciabilita, "labRintracciabilita")
        Me.labRintracciabilita.Name = "labRintracciabilita"
        '
        'txtRintracciabilita
        '
        resources.ApplyResources(Me.txtRintracciabilita, "txtRintracciabilita")
        Me.txtRintracciabilita.Name = "txtRintracciabilita"
        Me.txtRintracciabilita.ReadOnly = True
        Me.txtRintracciabilita.Tag = "Rintracciabilita"
        '
        'P4
        '
        Me.P4.Controls.Add(Me.panLegislazione)
        resources.ApplyResources(Me.P4, "P4")
        Me.P4.Name = "P4"
        Me.P4.UseVisualStyleBackColor = True
        '
        'panLegislazione
        '
        resources.ApplyResources(Me.panLegislazione, "panLegislazione")
        Me.panLegislazione.Controls.Add(Me.labLegislazione, 0, 0)
        Me.panLegislazione.Controls.Add(Me.buLegislazione, 0, 1)
        Me.panLegislazione.Controls.Add(Me.txtLegislazione, 1, 1)
        Me.panLegislazione.Name = "panLegislazione"
        Me.hlpProv.SetShowHelp(Me.panLegislazione, CType(resources.GetObject("panLegislazione.ShowHelp"), Boolean))
        '
        'labLegislazione
        '
        resources.ApplyResources(Me.labLegislazione, "labLegislazione")
        Me.panLegislazione.SetColumnSpan(Me.labLegislazione, 2)
        Me.labLegislazione.Name = "labLegislazione"
        Me.hlpProv.SetShowHelp(Me.labLegislazione, CType(resources.GetObject("labLegislazione.ShowHelp"), Boolean))
        '
        'buLegislazione
        '
        resources.ApplyResources(Me.buLegislazione, "buLegislazione")
        Me.buLegislazione.Name = "buLegislazione"
        Me.hlpProv.SetShowHelp(Me.buLegislazione, CType(resources.GetObject("buLegislazione.ShowHelp"), Boolean))
        Me.buLegislazione.UseVisualStyleBackColor = True
        '
        'txtLegislazione
        '
        resources.ApplyResources(Me.txtLegislazione, "txtLegislazione")
        Me.txtLegislazione.Name = "txtLegislazione"
        Me.txtLegislazione.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLegislazione, CType(resources.GetObject("txtLegislazione.ShowHelp"), Boolean))
        Me.txtLegislazione.Tag = "Legislazione"
        '
        'P5
        '
        Me.P5.Controls.Add(Me.panNorme)
        Me.hlpProv.SetHelpKeyword(Me.P5, resources.GetString("P5.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P5, CType(resources.GetObject("P5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P5, "P5")
        Me.P5.Name = "P5"
        Me.hlpProv.SetShowHelp(Me.P5, CType(resources.GetObject("P5.ShowHelp"), Boolean))
        Me.P5.UseVisualStyleBackColor = True
        '
        'panNorme
        '
        resources.ApplyResources(Me.panNorme, "panNorme")
        Me.panNorme.Controls.Add(Me.labNormeT, 0, 0)
        Me.panNorme.Controls.Add(Me.buNormeT, 0, 1)
        Me.panNorme.Controls.Add(Me.txtNormeTDS, 1, 1)
        Me.panNorme.Controls.Add(Me.labNormeN, 0, 2)
        Me.panNorme.Controls.Add(Me.buNormeN, 0, 3)
        Me.panNorme.Controls.Add(Me.txtNormeNDS, 1, 3)
        Me.panNorme.Name = "panNorme"
        Me.hlpProv.SetShowHelp(Me.panNorme, CType(resources.GetObject("panNorme.ShowHelp"), Boolean))
        '
        'labNormeT
        '
        resources.ApplyResources(Me.labNormeT, "labNormeT")
        Me.panNorme.SetColumnSpan(Me.labNormeT, 2)
        Me.labNormeT.Name = "labNormeT"
        Me.hlpProv.SetShowHelp(Me.labNormeT, CType(resources.GetObject("labNormeT.ShowHelp"), Boolean))
        '
        'buNormeT
        '
        resources.ApplyResources(Me.buNormeT, "buNormeT")
        Me.buNormeT.Name = "buNormeT"
        Me.hlpProv.SetShowHelp(Me.buNormeT, CType(resources.GetObject("buNormeT.ShowHelp"), Boolean))
        Me.buNormeT.UseVisualStyleBackColor = True
        '
        'txtNormeTDS
        '
        resources.ApplyResources(Me.txtNormeTDS, "txtNormeTDS")
        Me.txtNormeTDS.Name = "txtNormeTDS"
        Me.txtNormeTDS.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtNormeTDS, CType(resources.GetObject("txtNormeTDS.ShowHelp"), Boolean))
        Me.txtNormeTDS.Tag = "NormeTDS"
        '
        'labNormeN
        '
        resources.ApplyResources(Me.labNormeN, "labNormeN")
        Me.panNorme.SetColumnSpan(Me.labNormeN, 2)
        Me.labNormeN.Name = "labNormeN"
        Me.hlpProv.SetShowHelp(Me.labNormeN, CType(resources.GetObject("labNormeN.ShowHelp"), Boolean))
        '
        'buNormeN
        '
        resources.ApplyResources(Me.buNormeN, "buNormeN")
        Me.buNormeN.Name = "buNormeN"
        Me.hlpProv.SetShowHelp(Me.buNormeN, CType(resources.GetObject("buNormeN.ShowHelp"), Boolean))
        Me.buNormeN.UseVisualStyleBackColor = True
        '
        'txtNormeNDS
        '
        resources.ApplyResources(Me.txtNormeNDS, "txtNormeNDS")
        Me.txtNormeNDS.Name = "txtNormeNDS"
        Me.txtNormeNDS.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtNormeNDS, CType(resources.GetObject("txtNormeNDS.ShowHelp"), Boolean))
        Me.txtNormeNDS.Tag = "NormeNDS"
        '
        'P6
        '
        Me.P6.Controls.Add(Me.panOrg)
        Me.P6.Controls.Add(Me.labAllegatoIV)
        resources.ApplyResources(Me.P6, "P6")
        Me.P6.Name = "P6"
        Me.hlpProv.SetShowHelp(Me.P6, CType(resources.GetObject("P6.ShowHelp"), Boolean))
        Me.P6.UseVisualStyleBackColor = True
        '
        'panOrg
        '
        resources.ApplyResources(Me.panOrg, "panOrg")
        Me.panOrg.Controls.Add(Me.cheFlNorma04, 1, 1)
        Me.panOrg.Controls.Add(Me.labOrgScelta, 0, 0)
        Me.panOrg.Controls.Add(Me.comOrgScelta, 1, 0)
        Me.panOrg.Controls.Add(Me.labConsiglio, 1, 2)
        Me.panOrg.Controls.Add(Me.labOrgNome, 0, 3)
        Me.panOrg.Controls.Add(Me.labOrgIndirizzo, 0, 12)
        Me.panOrg.Controls.Add(Me.txtOrgIndirizzo, 1, 12)
        Me.panOrg.Controls.Add(Me.labOrgCE, 1, 4)
        Me.panOrg.Controls.Add(Me.txtOrgCE, 1, 5)
        Me.panOrg.Controls.Add(Me.panOrgInfo, 1, 3)
        Me.panOrg.Controls.Add(Me.labOrgFTTRasm, 1, 6)
        Me.panOrg.Controls.Add(Me.labOrgFTVerifica, 1, 8)
        Me.panOrg.Controls.Add(Me.labModuloH, 1, 10)
        Me.panOrg.Controls.Add(Me.txtOrgFTTRasm, 1, 7)
        Me.panOrg.Controls.Add(Me.txtOrgFTVerifica, 1, 9)
        Me.panOrg.Controls.Add(Me.txtModuloH, 1, 11)
        Me.panOrg.Controls.Add(Me.labModuloB, 0, 5)
        Me.panOrg.Controls.Add(Me.labModuloC, 0, 7)
        Me.panOrg.Controls.Add(Me.labModuloG, 0, 9)
        Me.panOrg.Controls.Add(Me.labModuloH2, 0, 11)
        Me.panOrg.Name = "panOrg"
        Me.hlpProv.SetShowHelp(Me.panOrg, CType(resources.GetObject("panOrg.ShowHelp"), Boolean))
        '
        'cheFlNorma04
        '
        resources.ApplyResources(Me.cheFlNorma04, "cheFlNorma04")
        Me.panOrg.SetColumnSpan(Me.cheFlNorma04, 3)
        Me.cheFlNorma04.Name = "cheFlNorma04"
        Me.hlpProv.SetShowHelp(Me.cheFlNorma04, CType(resources.GetObject("cheFlNorma04.ShowHelp"), Boolean))
        Me.cheFlNorma04.Tag = "flNorma04"
        Me.cheFlNorma04.UseVisualStyleBackColor = True
        '
        'labOrgScelta
        '
        resources.ApplyResources(Me.labOrgScelta, "labOrgScelta")
        Me.labOrgScelta.Name = "labOrgScelta"
        Me.hlpProv.SetShowHelp(Me.labOrgScelta, CType(resources.GetObject("labOrgScelta.ShowHelp"), Boolean))
        '
        'comOrgScelta
        '
        Me.panOrg.SetColumnSpan(Me.comOrgScelta, 3)
        resources.ApplyResources(Me.comOrgScelta, "comOrgScelta")
        Me.comOrgScelta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comOrgScelta.FormattingEnabled = True
        Me.comOrgScelta.Name = "comOrgScelta"
        Me.hlpProv.SetShowHelp(Me.comOrgScelta, CType(resources.GetObject("comOrgScelta.ShowHelp"), Boolean))
        '
        'labConsiglio
        '
        resources.ApplyResources(Me.labConsiglio, "labConsiglio")
        Me.panOrg.SetColumnSpan(Me.labConsiglio, 3)
        Me.labConsiglio.Name = "labConsiglio"
        Me.hlpProv.SetShowHelp(Me.labConsiglio, CType(resources.GetObject("labConsiglio.ShowHelp"), Boolean))
        '
        'labOrgNome
        '
        resources.ApplyResources(Me.labOrgNome, "labOrgNome")
        Me.labOrgNome.Name = "labOrgNome"
        Me.hlpProv.SetShowHelp(Me.labOrgNome, CType(resources.GetObject("labOrgNome.ShowHelp"), Boolean))
        '
        'labOrgIndirizzo
        '
        resources.ApplyResources(Me.labOrgIndirizzo, "labOrgIndirizzo")
        Me.labOrgIndirizzo.Name = "labOrgIndirizzo"
        Me.hlpProv.SetShowHelp(Me.labOrgIndirizzo, CType(resources.GetObject("labOrgIndirizzo.ShowHelp"), Boolean))
        '
        'txtOrgIndirizzo
        '
        Me.panOrg.SetColumnSpan(Me.txtOrgIndirizzo, 3)
        resources.ApplyResources(Me.txtOrgIndirizzo, "txtOrgIndirizzo")
        Me.txtOrgIndirizzo.Name = "txtOrgIndirizzo"
        Me.txtOrgIndirizzo.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtOrgIndirizzo, CType(resources.GetObject("txtOrgIndirizzo.ShowHelp"), Boolean))
        Me.txtOrgIndirizzo.Tag = "OrgIndirizzo"
        '
        'labOrgCE
        '
        resources.ApplyResources(Me.labOrgCE, "labOrgCE")
        Me.panOrg.SetColumnSpan(Me.labOrgCE, 3)
        Me.labOrgCE.Name = "labOrgCE"
        Me.hlpProv.SetShowHelp(Me.labOrgCE, CType(resources.GetObject("labOrgCE.ShowHelp"), Boolean))
        '
        'txtOrgCE
        '
        Me.panOrg.SetColumnSpan(Me.txtOrgCE, 3)
        resources.ApplyResources(Me.txtOrgCE, "txtOrgCE")
        Me.txtOrgCE.Name = "txtOrgCE"
        Me.txtOrgCE.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtOrgCE, CType(resources.GetObject("txtOrgCE.ShowHelp"), Boolean))
        Me.txtOrgCE.Tag = "OrgCE"
        '
        'panOrgInfo
        '
        resources.ApplyResources(Me.panOrgInfo, "panOrgInfo")
        Me.panOrg.SetColumnSpan(Me.panOrgInfo, 3)
        Me.panOrgInfo.Controls.Add(Me.txtOrgNome, 0, 0)
        Me.panOrgInfo.Controls.Add(Me.labOrgNumero, 1, 0)
        Me.panOrgInfo.Controls.Add(Me.txtOrgNumero, 2, 0)
        Me.panOrgInfo.Name = "panOrgInfo"
        Me.hlpProv.SetShowHelp(Me.panOrgInfo, CType(resources.GetObject("panOrgInfo.ShowHelp"), Boolean))
        '
        'txtOrgNome
        '
        resources.ApplyResources(Me.txtOrgNome, "txtOrgNome")
        Me.txtOrgNome.Name = "txtOrgNome"
        Me.txtOrgNome.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtOrgNome, CType(resources.GetObject("txtOrgNome.ShowHelp"), Boolean))
        Me.txtOrgNome.Tag = "OrgNome"
        '
        'labOrgNumero
        '
        resources.ApplyResources(Me.labOrgNumero, "labOrgNumero")
        Me.labOrgNumero.Name = "labOrgNumero"
        Me.hlpProv.SetShowHelp(Me.labOrgNumero, CType(resources.GetObject("labOrgNumero.ShowHelp"), Boolean))
        '
        'txtOrgNumero
        '
        resources.ApplyResources(Me.txtOrgNumero, "txtOrgNumero")
        Me.txtOrgNumero.Name = "txtOrgNumero"
        Me.txtOrgNumero.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtOrgNumero, CType(resources.GetObject("txtOrgNumero.ShowHelp"), Boolean))
        Me.txtOrgNumero.Tag = "OrgNumero"
        '
        'labOrgFTTRasm
        '
        resources.ApplyResources(Me.labOrgFTTRasm, "labOrgFTTRasm")
        Me.panOrg.SetColumnSpan(Me.labOrgFTTRasm, 3)
        Me.labOrgFTTRasm.Name = "labOrgFTTRasm"
        '
        'labOrgFTVerifica
        '
        resources.ApplyResources(Me.labOrgFTVerifica, "labOrgFTVerifica")
        Me.panOrg.SetColumnSpan(Me.labOrgFTVerifica, 3)
        Me.labOrgFTVerifica.Name = "labOrgFTVerifica"
        '
        'labModuloH
        '
        resources.ApplyResources(Me.labModuloH, "labModuloH")
        Me.panOrg.SetColumnSpan(Me.labModuloH, 3)
        Me.labModuloH.Name = "labModuloH"
        '
        'txtOrgFTTRasm
        '
        Me.panOrg.SetColumnSpan(Me.txtOrgFTTRasm, 3)
        resources.ApplyResources(Me.txtOrgFTTRasm, "txtOrgFTTRasm")
        Me.txtOrgFTTRasm.Name = "txtOrgFTTRasm"
        Me.txtOrgFTTRasm.ReadOnly = True
        Me.txtOrgFTTRasm.Tag = "OrgFTTRasm"
        '
        'txtOrgFTVerifica
        '
        Me.panOrg.SetColumnSpan(Me.txtOrgFTVerifica, 3)
        resources.ApplyResources(Me.txtOrgFTVerifica, "txtOrgFTVerifica")
        Me.txtOrgFTVerifica.Name = "txtOrgFTVerifica"
        Me.txtOrgFTVerifica.ReadOnly = True
        Me.txtOrgFTVerifica.Tag = "OrgFTVerifica"
        '
        'txtModuloH
        '
        Me.panOrg.SetColumnSpan(Me.txtModuloH, 3)
        resources.ApplyResources(Me.txtModuloH, "txtModuloH")
        Me.txtModuloH.Name = "txtModuloH"
        Me.txtModuloH.ReadOnly = True
        Me.txtModuloH.Tag = "ModuloH"
        '
        'labModuloB
        '
        resources.ApplyResources(Me.labModuloB, "labModuloB")
        Me.labModuloB.Name = "labModuloB"
        '
        'labModuloC
        '
        resources.ApplyResources(Me.labModuloC, "labModuloC")
        Me.labModuloC.Name = "labModuloC"
        '
        'labModuloG
        '
        resources.ApplyResources(Me.labModuloG, "labModuloG")
        Me.labModuloG.Name = "labModuloG"
        '
        'labModuloH2
        '
        resources.ApplyResources(Me.labModuloH2, "labModuloH2")
        Me.labModuloH2.Name = "labModuloH2"
        '
        'labAllegatoIV
        '
        resources.ApplyResources(Me.labAllegatoIV, "labAllegatoIV")
        Me.labAllegatoIV.Name = "labAllegatoIV"
        Me.hlpProv.SetShowHelp(Me.labAllegatoIV, CType(resources.GetObject("labAllegatoIV.ShowHelp"), Boolean))
        '
        'panPreview
        '
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Name = "panPreview"
        Me.hlpProv.SetShowHelp(Me.panPreview, CType(resources.GetObject("panPreview.ShowHelp"), Boolean))
        '
        'frmDocDCDC4
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Controls.Add(Me.panMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.EnableControls = False
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmDocDCDC4"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panGenerale.ResumeLayout(False)
        Me.panGenerale.PerformLayout()
        Me.panFirma.ResumeLayout(False)
        Me.panFirma.PerformLayout()
        Me.panDocCI.ResumeLayout(False)
        Me.panDocCI.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        Me.panAzi.ResumeLayout(False)
        Me.panAzi.PerformLayout()
        Me.panAziendaCI.ResumeLayout(False)
        Me.panAziendaCI.PerformLayout()
        Me.panAziendaCitta.ResumeLayout(False)
        Me.panAziendaCitta.PerformLayout()
        Me.P2b.ResumeLayout(False)
        Me.P2b.PerformLayout()
        Me.panMandatario.ResumeLayout(False)
        Me.panMandatario.PerformLayout()
        Me.panMandatarioUteCitta.ResumeLayout(False)
        Me.panMandatarioUteCitta.PerformLayout()
        Me.P3.ResumeLayout(False)
        Me.panMac.ResumeLayout(False)
        Me.panMac.PerformLayout()
        Me.panModello.ResumeLayout(False)
        Me.panModello.PerformLayout()
        Me.P4.ResumeLayout(False)
        Me.panLegislazione.ResumeLayout(False)
        Me.panLegislazione.PerformLayout()
        Me.P5.ResumeLayout(False)
        Me.panNorme.ResumeLayout(False)
        Me.panNorme.PerformLayout()
        Me.P6.ResumeLayout(False)
        Me.P6.PerformLayout()
        Me.panOrg.ResumeLayout(False)
        Me.panOrg.PerformLayout()
        Me.panOrgInfo.ResumeLayout(False)
        Me.panOrgInfo.PerformLayout()
        CType(Me.bsComponenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsOrganismoDC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsStatoComponenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents P5 As System.Windows.Forms.TabPage
    Friend WithEvents P6 As System.Windows.Forms.TabPage
    Friend WithEvents panAzi As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panAziendaCitta As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtCitta As System.Windows.Forms.TextBox
    Friend WithEvents labCap As System.Windows.Forms.Label
    Friend WithEvents txtCAP As System.Windows.Forms.TextBox
    Friend WithEvents labProvincia As System.Windows.Forms.Label
    Friend WithEvents txtProvincia As System.Windows.Forms.TextBox
    Friend WithEvents labRagioneSociale As System.Windows.Forms.Label
    Friend WithEvents labIndirizzo As System.Windows.Forms.Label
    Friend WithEvents labCitta As System.Windows.Forms.Label
    Friend WithEvents labNazione As System.Windows.Forms.Label
    Friend WithEvents panAziendaCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labPIVA As System.Windows.Forms.Label
    Friend WithEvents txtIndirizzo As System.Windows.Forms.TextBox
    Friend WithEvents txtNazione As System.Windows.Forms.TextBox
    Friend WithEvents txtPIVA As System.Windows.Forms.TextBox
    Friend WithEvents txtRagioneSociale As System.Windows.Forms.TextBox
    Friend WithEvents panMac As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labTipo As System.Windows.Forms.Label
    Friend WithEvents panModello As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtTipo As System.Windows.Forms.TextBox
    Friend WithEvents labMatricola As System.Windows.Forms.Label
    Friend WithEvents txtMatricola As System.Windows.Forms.TextBox
    Friend WithEvents txtRevisione As System.Windows.Forms.TextBox
    Friend WithEvents labdtRevisione As System.Windows.Forms.Label
    Friend WithEvents labProdotto As System.Windows.Forms.Label
    Friend WithEvents txtAnno As System.Windows.Forms.TextBox
    Friend WithEvents labUso As System.Windows.Forms.Label
    Friend WithEvents txtUso As System.Windows.Forms.TextBox
    Friend WithEvents labDenoCommerciale As System.Windows.Forms.Label
    Friend WithEvents txtDenoCommerciale As System.Windows.Forms.TextBox
    Friend WithEvents txtMacchine As System.Windows.Forms.TextBox
    Friend WithEvents labMacchine As System.Windows.Forms.Label
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents txtdtRevisione As System.Windows.Forms.TextBox
    Friend WithEvents comComponenti As System.Windows.Forms.ComboBox
    Friend WithEvents panMandatario As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panMandatarioUteCitta As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtUteCitta As System.Windows.Forms.TextBox
    Friend WithEvents labUteCap As System.Windows.Forms.Label
    Friend WithEvents txtUteCap As System.Windows.Forms.TextBox
    Friend WithEvents labUteProvincia As System.Windows.Forms.Label
    Friend WithEvents txtUteProvincia As System.Windows.Forms.TextBox
    Friend WithEvents labUteNome As System.Windows.Forms.Label
    Friend WithEvents labUteIndirizzo As System.Windows.Forms.Label
    Friend WithEvents labUteCitta As System.Windows.Forms.Label
    Friend WithEvents labUteNazione As System.Windows.Forms.Label
    Friend WithEvents txtUteIndirizzo As System.Windows.Forms.TextBox
    Friend WithEvents txtUteNazione As System.Windows.Forms.TextBox
    Friend WithEvents panDocCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtFascicoloTecnicoCI As System.Windows.Forms.TextBox
    Friend WithEvents labFascicoloTecnicoRevisione As System.Windows.Forms.Label
    Friend WithEvents txtFascicoloTecnicoRevisione As System.Windows.Forms.TextBox
    Friend WithEvents labLuogo As System.Windows.Forms.Label
    Friend WithEvents txtLuogo As System.Windows.Forms.TextBox
    Friend WithEvents labFascicoloTecnicoCI As System.Windows.Forms.Label
    Friend WithEvents labDtDoc As System.Windows.Forms.Label
    Friend WithEvents comDtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtUteNome As System.Windows.Forms.TextBox
    Friend WithEvents bsComponenti As System.Windows.Forms.BindingSource
    Friend WithEvents bsHeader As System.Windows.Forms.BindingSource
    Friend WithEvents cheFlNorma01 As System.Windows.Forms.CheckBox
    Friend WithEvents cheFlNorma02 As System.Windows.Forms.CheckBox
    Friend WithEvents panNorme As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labNormeT As System.Windows.Forms.Label
    Friend WithEvents buNormeT As System.Windows.Forms.Button
    Friend WithEvents txtNormeTDS As System.Windows.Forms.TextBox
    Friend WithEvents txtNormeNDS As System.Windows.Forms.TextBox
    Friend WithEvents buNormeN As System.Windows.Forms.Button
    Friend WithEvents labNormeN As System.Windows.Forms.Label
    Friend WithEvents panOrg As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labOrgScelta As System.Windows.Forms.Label
    Friend WithEvents labConsiglio As System.Windows.Forms.Label
    Friend WithEvents labOrgNome As System.Windows.Forms.Label
    Friend WithEvents labOrgIndirizzo As System.Windows.Forms.Label
    Friend WithEvents txtOrgIndirizzo As System.Windows.Forms.TextBox
    Friend WithEvents panOrgInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtOrgNome As System.Windows.Forms.TextBox
    Friend WithEvents labOrgNumero As System.Windows.Forms.Label
    Friend WithEvents txtOrgNumero As System.Windows.Forms.TextBox
    Friend WithEvents labOrgCE As System.Windows.Forms.Label
    Friend WithEvents txtOrgCE As System.Windows.Forms.TextBox
    Friend WithEvents comOrgScelta As System.Windows.Forms.ComboBox
    Friend WithEvents labAllegatoIV As System.Windows.Forms.Label
    Friend WithEvents bsOrganismoDC As System.Windows.Forms.BindingSource
    Friend WithEvents labFirma As System.Windows.Forms.Label
    Friend WithEvents panFirma As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents labFascicoloTecnicoDS As System.Windows.Forms.Label
    Friend WithEvents txtFascicoloTecnicoDS As System.Windows.Forms.TextBox
    Friend WithEvents bsStatoComponenti As System.Windows.Forms.BindingSource
    Friend WithEvents txtProdotto As System.Windows.Forms.TextBox
    Friend WithEvents panPreview As System.Windows.Forms.Panel
    Friend WithEvents cheFlNorma04 As System.Windows.Forms.CheckBox
    Friend WithEvents cheFlNorma03 As System.Windows.Forms.CheckBox
    Friend WithEvents labLocalizzazione As System.Windows.Forms.Label
    Friend WithEvents comFascicoloTecnicoLocalizzazione As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents panGenerale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents P2b As System.Windows.Forms.TabPage
    Friend WithEvents txtInstallazione As System.Windows.Forms.TextBox
    Friend WithEvents labRintracciabilita As System.Windows.Forms.Label
    Friend WithEvents txtRintracciabilita As System.Windows.Forms.TextBox
    Friend WithEvents labOrgFTTRasm As System.Windows.Forms.Label
    Friend WithEvents labOrgFTVerifica As System.Windows.Forms.Label
    Friend WithEvents labModuloH As System.Windows.Forms.Label
    Friend WithEvents txtOrgFTTRasm As System.Windows.Forms.TextBox
    Friend WithEvents txtOrgFTVerifica As System.Windows.Forms.TextBox
    Friend WithEvents txtModuloH As System.Windows.Forms.TextBox
    Friend WithEvents labModuloB As System.Windows.Forms.Label
    Friend WithEvents labModuloC As System.Windows.Forms.Label
    Friend WithEvents labModuloG As System.Windows.Forms.Label
    Friend WithEvents labModuloH2 As System.Windows.Forms.Label
    Friend WithEvents cheflAllegaImmagine As System.Windows.Forms.CheckBox
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents panLegislazione As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labLegislazione As System.Windows.Forms.Label
    Friend WithEvents buLegislazione As System.Windows.Forms.Button
    Friend WithEvents txtLegislazione As System.Windows.Forms.TextBox

End Class
End Namespace
