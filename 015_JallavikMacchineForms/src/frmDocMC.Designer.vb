<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocMC
                   Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocMC))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panDoc = New System.Windows.Forms.TableLayoutPanel()
        Me.labNote = New System.Windows.Forms.Label()
        Me.labFascicoloTecnicoCI = New System.Windows.Forms.Label()
        Me.panDocCI = New System.Windows.Forms.TableLayoutPanel()
        Me.comFascicoloTecnicoLocalizzazione = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.labLocalizzazione = New System.Windows.Forms.Label()
        Me.txtFascicoloTecnicoCI = New System.Windows.Forms.TextBox()
        Me.labFascicoloTecnicoRevisione = New System.Windows.Forms.Label()
        Me.txtFascicoloTecnicoRevisione = New System.Windows.Forms.TextBox()
        Me.labLuogo = New System.Windows.Forms.Label()
        Me.txtLuogo = New System.Windows.Forms.TextBox()
        Me.labDtDoc = New System.Windows.Forms.Label()
        Me.comDtDoc = New System.Windows.Forms.DateTimePicker()
        Me.txtFascicoloTecnicoDS = New System.Windows.Forms.TextBox()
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
        Me.labFirma = New System.Windows.Forms.Label()
        Me.panFirma = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFirma = New System.Windows.Forms.TextBox()
        Me.labMansione = New System.Windows.Forms.Label()
        Me.txtMansione = New System.Windows.Forms.TextBox()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.panMac = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.panModello = New System.Windows.Forms.TableLayoutPanel()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labAnno = New System.Windows.Forms.Label()
        Me.txtAnno = New System.Windows.Forms.TextBox()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.labMatricola = New System.Windows.Forms.Label()
        Me.txtMatricola = New System.Windows.Forms.TextBox()
        Me.labdtRevisione = New System.Windows.Forms.Label()
        Me.txtdtRevisione = New System.Windows.Forms.TextBox()
        Me.txtRevisione = New System.Windows.Forms.TextBox()
        Me.labUso = New System.Windows.Forms.Label()
        Me.txtUso = New System.Windows.Forms.TextBox()
        Me.labDenoCommerciale = New System.Windows.Forms.Label()
        Me.txtDenoCommerciale = New System.Windows.Forms.TextBox()
        Me.labMacchine = New System.Windows.Forms.Label()
        Me.comComponenti = New System.Windows.Forms.ComboBox()
        Me.txtMacchine = New System.Windows.Forms.TextBox()
        Me.barDatiTarga = New System.Windows.Forms.ToolStrip()
        Me.buAddDato = New System.Windows.Forms.ToolStripButton()
        Me.buProDato = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.buDelDato = New System.Windows.Forms.ToolStripButton()
        Me.bsComponenti = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsHeader = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsTarga = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsStatoComponenti = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panDoc.SuspendLayout()
        Me.panDocCI.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.panAzi.SuspendLayout()
        Me.panAziendaCI.SuspendLayout()
        Me.panAziendaCitta.SuspendLayout()
        Me.panFirma.SuspendLayout()
        Me.P3.SuspendLayout()
        Me.panMac.SuspendLayout()
        Me.panModello.SuspendLayout()
        Me.barDatiTarga.SuspendLayout()
        CType(Me.bsComponenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTarga, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.panMain.Panel2.Controls.Add(Me.barDatiTarga)
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel2, resources.GetString("panMain.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'T1
        '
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
        Me.P1.Controls.Add(Me.panDoc)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panDoc
        '
        resources.ApplyResources(Me.panDoc, "panDoc")
        Me.panDoc.Controls.Add(Me.labNote, 1, 1)
        Me.panDoc.Controls.Add(Me.labFascicoloTecnicoCI, 0, 0)
        Me.panDoc.Controls.Add(Me.panDocCI, 1, 0)
        Me.panDoc.Controls.Add(Me.txtFascicoloTecnicoDS, 1, 2)
        Me.panDoc.Name = "panDoc"
        Me.hlpProv.SetShowHelp(Me.panDoc, CType(resources.GetObject("panDoc.ShowHelp"), Boolean))
        '
        'labNote
        '
        resources.ApplyResources(Me.labNote, "labNote")
        Me.labNote.Name = "labNote"
        Me.hlpProv.SetShowHelp(Me.labNote, CType(resources.GetObject("labNote.ShowHelp"), Boolean))
        '
        'labFascicoloTecnicoCI
        '
        resources.ApplyResources(Me.labFascicoloTecnicoCI, "labFascicoloTecnicoCI")
        Me.labFascicoloTecnicoCI.Name = "labFascicoloTecnicoCI"
        Me.hlpProv.SetShowHelp(Me.labFascicoloTecnicoCI, CType(resources.GetObject("labFascicoloTecnicoCI.ShowHelp"), Boolean))
        '
        'panDocCI
        '
        resources.ApplyResources(Me.panDocCI, "panDocCI")
        Me.panDocCI.Controls.Add(Me.comFascicoloTecnicoLocalizzazione, 8, 0)
        Me.panDocCI.Controls.Add(Me.labLocalizzazione, 7, 0)
        Me.panDocCI.Controls.Add(Me.txtFascicoloTecnicoCI, 0, 0)
        Me.panDocCI.Controls.Add(Me.labFascicoloTecnicoRevisione, 1, 0)
        Me.panDocCI.Controls.Add(Me.txtFascicoloTecnicoRevisione, 2, 0)
        Me.panDocCI.Controls.Add(Me.labLuogo, 3, 0)
        Me.panDocCI.Controls.Add(Me.txtLuogo, 4, 0)
        Me.panDocCI.Controls.Add(Me.labDtDoc, 5, 0)
        Me.panDocCI.Controls.Add(Me.comDtDoc, 6, 0)
        Me.panDocCI.Name = "panDocCI"
        Me.hlpProv.SetShowHelp(Me.panDocCI, CType(resources.GetObject("panDocCI.ShowHelp"), Boolean))
        '
        'comFascicoloTecnicoLocalizzazione
        '
        resources.ApplyResources(Me.comFascicoloTecnicoLocalizzazione, "comFascicoloTecnicoLocalizzazione")
        Me.comFascicoloTecnicoLocalizzazione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFascicoloTecnicoLocalizzazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFascicoloTecnicoLocalizzazione.FormattingEnabled = True
        Me.comFascicoloTecnicoLocalizzazione.ImageList = Nothing
        Me.comFascicoloTecnicoLocalizzazione.Indent = 0
        Me.comFascicoloTecnicoLocalizzazione.Name = "comFascicoloTecnicoLocalizzazione"
        Me.hlpProv.SetShowHelp(Me.comFascicoloTecnicoLocalizzazione, CType(resources.GetObject("comFascicoloTecnicoLocalizzazione.ShowHelp"), Boolean))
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
        'labLuogo
        '
        resources.ApplyResources(Me.labLuogo, "labLuogo")
        Me.labLuogo.Name = "labLuogo"
        Me.hlpProv.SetShowHelp(Me.labLuogo, CType(resources.GetObject("labLuogo.ShowHelp"), Boolean))
        '
        'txtLuogo
        '
        resources.ApplyResources(Me.txtLuogo, "txtLuogo")
        Me.txtLuogo.Name = "txtLuogo"
        Me.txtLuogo.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLuogo, CType(resources.GetObject("txtLuogo.ShowHelp"), Boolean))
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
        Me.comDtDoc.Name = "comDtDoc"
        Me.hlpProv.SetShowHelp(Me.comDtDoc, CType(resources.GetObject("comDtDoc.ShowHelp"), Boolean))
        Me.comDtDoc.Tag = "dtDoc"
        '
        'txtFascicoloTecnicoDS
        '
        Me.txtFascicoloTecnicoDS.AcceptsReturn = True
        resources.ApplyResources(Me.txtFascicoloTecnicoDS, "txtFascicoloTecnicoDS")
        Me.txtFascicoloTecnicoDS.Name = "txtFascicoloTecnicoDS"
        Me.hlpProv.SetShowHelp(Me.txtFascicoloTecnicoDS, CType(resources.GetObject("txtFascicoloTecnicoDS.ShowHelp"), Boolean))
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
        Me.panAzi.Controls.Add(Me.labFirma, 0, 4)
        Me.panAzi.Controls.Add(Me.panFirma, 1, 4)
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
        'labFirma
        '
        resources.ApplyResources(Me.labFirma, "labFirma")
        Me.labFirma.Name = "labFirma"
        Me.hlpProv.SetShowHelp(Me.labFirma, CType(resources.GetObject("labFirma.ShowHelp"), Boolean))
        '
        'panFirma
        '
        resources.ApplyResources(Me.panFirma, "panFirma")
        Me.panFirma.Controls.Add(Me.txtFirma, 0, 0)
        Me.panFirma.Controls.Add(Me.labMansione, 1, 0)
        Me.panFirma.Controls.Add(Me.txtMansione, 2, 0)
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
        'labMansione
        '
        resources.ApplyResources(Me.labMansione, "labMansione")
        Me.labMansione.Name = "labMansione"
        Me.hlpProv.SetShowHelp(Me.labMansione, CType(resources.GetObject("labMansione.ShowHelp"), Boolean))
        '
        'txtMansione
        '
        resources.ApplyResources(Me.txtMansione, "txtMansione")
        Me.txtMansione.Name = "txtMansione"
        Me.txtMansione.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtMansione, CType(resources.GetObject("txtMansione.ShowHelp"), Boolean))
        Me.txtMansione.Tag = "Mansione"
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
        Me.panMac.Controls.Add(Me.labCI, 0, 0)
        Me.panMac.Controls.Add(Me.labTipo, 0, 1)
        Me.panMac.Controls.Add(Me.panModello, 1, 0)
        Me.panMac.Controls.Add(Me.labUso, 0, 2)
        Me.panMac.Controls.Add(Me.txtUso, 1, 2)
        Me.panMac.Controls.Add(Me.labDenoCommerciale, 0, 3)
        Me.panMac.Controls.Add(Me.txtDenoCommerciale, 1, 3)
        Me.panMac.Controls.Add(Me.labMacchine, 0, 4)
        Me.panMac.Controls.Add(Me.comComponenti, 1, 4)
        Me.panMac.Controls.Add(Me.txtMacchine, 1, 5)
        Me.hlpProv.SetHelpKeyword(Me.panMac, resources.GetString("panMac.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMac, CType(resources.GetObject("panMac.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.panMac.Name = "panMac"
        Me.hlpProv.SetShowHelp(Me.panMac, CType(resources.GetObject("panMac.ShowHelp"), Boolean))
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        Me.hlpProv.SetShowHelp(Me.labCI, CType(resources.GetObject("labCI.ShowHelp"), Boolean))
        '
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, CType(resources.GetObject("labTipo.ShowHelp"), Boolean))
        '
        'panModello
        '
        resources.ApplyResources(Me.panModello, "panModello")
        Me.panModello.Controls.Add(Me.txtCI, 0, 0)
        Me.panModello.Controls.Add(Me.labAnno, 3, 0)
        Me.panModello.Controls.Add(Me.txtAnno, 5, 0)
        Me.panModello.Controls.Add(Me.txtTipo, 0, 1)
        Me.panModello.Controls.Add(Me.labMatricola, 1, 1)
        Me.panModello.Controls.Add(Me.txtMatricola, 2, 1)
        Me.panModello.Controls.Add(Me.labdtRevisione, 3, 1)
        Me.panModello.Controls.Add(Me.txtdtRevisione, 4, 1)
        Me.panModello.Controls.Add(Me.txtRevisione, 5, 1)
        Me.panModello.Name = "panModello"
        Me.panMac.SetRowSpan(Me.panModello, 2)
        Me.hlpProv.SetShowHelp(Me.panModello, CType(resources.GetObject("panModello.ShowHelp"), Boolean))
        '
        'txtCI
        '
        Me.panModello.SetColumnSpan(Me.txtCI, 3)
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.txtCI.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtCI, CType(resources.GetObject("txtCI.ShowHelp"), Boolean))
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
        Me.txtAnno.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtAnno, CType(resources.GetObject("txtAnno.ShowHelp"), Boolean))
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
        Me.txtDenoCommerciale.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtDenoCommerciale, CType(resources.GetObject("txtDenoCommerciale.ShowHelp"), Boolean))
        Me.txtDenoCommerciale.Tag = "DenoCommerciale"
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
        Me.txtMacchine.Name = "txtMacchine"
        Me.txtMacchine.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtMacchine, CType(resources.GetObject("txtMacchine.ShowHelp"), Boolean))
        Me.txtMacchine.Tag = "Macchine"
        '
        'barDatiTarga
        '
        Me.barDatiTarga.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buAddDato, Me.buProDato, Me.ToolStripSeparator1, Me.buDelDato})
        resources.ApplyResources(Me.barDatiTarga, "barDatiTarga")
        Me.barDatiTarga.Name = "barDatiTarga"
        Me.hlpProv.SetShowHelp(Me.barDatiTarga, CType(resources.GetObject("barDatiTarga.ShowHelp"), Boolean))
        '
        'buAddDato
        '
        Me.buAddDato.Image = My.Resources.Resources.tbrAdds16
        resources.ApplyResources(Me.buAddDato, "buAddDato")
        Me.buAddDato.Name = "buAddDato"
        '
        'buProDato
        '
        resources.ApplyResources(Me.buProDato, "buProDato")
        Me.buProDato.Image = My.Resources.Resources.tbrPros16
        Me.buProDato.Name = "buProDato"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'buDelDato
        '
        resources.ApplyResources(Me.buDelDato, "buDelDato")
        Me.buDelDato.Image = My.Resources.Resources.tbrDels16
        Me.buDelDato.Name = "buDelDato"
        '
        'frmDocMC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.EnableControls = False
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmDocMC"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        Me.panMain.Panel2.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panDoc.ResumeLayout(False)
        Me.panDoc.PerformLayout()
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
        Me.panFirma.ResumeLayout(False)
        Me.panFirma.PerformLayout()
        Me.P3.ResumeLayout(False)
        Me.panMac.ResumeLayout(False)
        Me.panMac.PerformLayout()
        Me.panModello.ResumeLayout(False)
        Me.panModello.PerformLayout()
        Me.barDatiTarga.ResumeLayout(False)
        Me.barDatiTarga.PerformLayout()
        CType(Me.bsComponenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTarga, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsStatoComponenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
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
    Friend WithEvents labAnno As System.Windows.Forms.Label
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
    Friend WithEvents panDoc As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panDocCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtFascicoloTecnicoCI As System.Windows.Forms.TextBox
    Friend WithEvents labFascicoloTecnicoRevisione As System.Windows.Forms.Label
    Friend WithEvents txtFascicoloTecnicoRevisione As System.Windows.Forms.TextBox
    Friend WithEvents labLuogo As System.Windows.Forms.Label
    Friend WithEvents txtLuogo As System.Windows.Forms.TextBox
    Friend WithEvents labFascicoloTecnicoCI As System.Windows.Forms.Label
    Friend WithEvents labDtDoc As System.Windows.Forms.Label
    Friend WithEvents comDtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents bsComponenti As System.Windows.Forms.BindingSource
    Friend WithEvents bsHeader As System.Windows.Forms.BindingSource
    Friend WithEvents labFirma As System.Windows.Forms.Label
    Friend WithEvents panFirma As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents labMansione As System.Windows.Forms.Label
    Friend WithEvents txtMansione As System.Windows.Forms.TextBox
    Friend WithEvents bsTarga As System.Windows.Forms.BindingSource
    Friend WithEvents bsStatoComponenti As System.Windows.Forms.BindingSource
    Friend WithEvents barDatiTarga As System.Windows.Forms.ToolStrip
    Friend WithEvents buAddDato As System.Windows.Forms.ToolStripButton
    Friend WithEvents buDelDato As System.Windows.Forms.ToolStripButton
    Friend WithEvents buProDato As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents labNote As System.Windows.Forms.Label
    Friend WithEvents txtFascicoloTecnicoDS As TextBox
    Friend WithEvents labLocalizzazione As Label
    Friend WithEvents comFascicoloTecnicoLocalizzazione As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
End Class
