Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDatiScheda
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDatiScheda))
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panRiferimento = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labdtDoc = New System.Windows.Forms.Label()
        Me.txtdtDoc = New System.Windows.Forms.DateTimePicker()
        Me.fraCALVIVAN = New System.Windows.Forms.GroupBox()
        Me.panCALVIVAN = New System.Windows.Forms.TableLayoutPanel()
        Me.panCALVIVANEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.labCERDS = New System.Windows.Forms.Label()
        Me.txtCALVIVAN = New System.Windows.Forms.TextBox()
        Me.txtCERDS = New System.Windows.Forms.TextBox()
        Me.buClass = New System.Windows.Forms.Button()
        Me.fraCarico = New System.Windows.Forms.GroupBox()
        Me.panCarico = New System.Windows.Forms.TableLayoutPanel()
        Me.labONUDS = New System.Windows.Forms.Label()
        Me.txtONUDS = New System.Windows.Forms.TextBox()
        Me.labNomeTecnico = New System.Windows.Forms.Label()
        Me.panNomeTecnico = New System.Windows.Forms.TableLayoutPanel()
        Me.txtNomeTecnico = New System.Windows.Forms.TextBox()
        Me.labClasse = New System.Windows.Forms.Label()
        Me.txtClasse = New System.Windows.Forms.TextBox()
        Me.labONU = New System.Windows.Forms.Label()
        Me.txtONU = New System.Windows.Forms.TextBox()
        Me.labGI = New System.Windows.Forms.Label()
        Me.txtGI = New System.Windows.Forms.TextBox()
        Me.labKemler = New System.Windows.Forms.Label()
        Me.txtKemler = New System.Windows.Forms.TextBox()
        Me.labGalleria = New System.Windows.Forms.Label()
        Me.panCodici = New System.Windows.Forms.TableLayoutPanel()
        Me.txtGalleria = New System.Windows.Forms.TextBox()
        Me.labClassificazione = New System.Windows.Forms.Label()
        Me.txtClassificazione = New System.Windows.Forms.TextBox()
        Me.labDisposizioni = New System.Windows.Forms.Label()
        Me.txtDisposizioni = New System.Windows.Forms.TextBox()
        Me.labStatoFisico = New System.Windows.Forms.Label()
        Me.panStatoFisico = New System.Windows.Forms.TableLayoutPanel()
        Me.comStatoFisico = New System.Windows.Forms.ComboBox()
        Me.labColoreOdore = New System.Windows.Forms.Label()
        Me.comColore = New System.Windows.Forms.ComboBox()
        Me.comOdore = New System.Windows.Forms.ComboBox()
        Me.fraDDT = New System.Windows.Forms.GroupBox()
        Me.panDDT = New System.Windows.Forms.TableLayoutPanel()
        Me.labDDTWarning = New System.Windows.Forms.Label()
        Me.txtDDT = New System.Windows.Forms.TextBox()
        Me.labDDT = New System.Windows.Forms.Label()
        Me.buDDTDefault = New System.Windows.Forms.Button()
        Me.labDDTWarningONU = New System.Windows.Forms.LinkLabel()
        Me.buDDTCustom = New System.Windows.Forms.Button()
        Me.fraScheda = New System.Windows.Forms.GroupBox()
        Me.panScheda = New System.Windows.Forms.TableLayoutPanel()
        Me.labUltIstruzioni = New System.Windows.Forms.Label()
        Me.txtScheda = New System.Windows.Forms.TextBox()
        Me.labTrasportatore = New System.Windows.Forms.Label()
        Me.txtTrasportatore = New System.Windows.Forms.TextBox()
        Me.labLingua = New System.Windows.Forms.Label()
        Me.txtLingua = New System.Windows.Forms.TextBox()
        Me.labUltInformazioni = New System.Windows.Forms.Label()
        Me.txtUltInformazioni = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panRiferimento.SuspendLayout()
        Me.fraCALVIVAN.SuspendLayout()
        Me.panCALVIVAN.SuspendLayout()
        Me.panCALVIVANEdit.SuspendLayout()
        Me.fraCarico.SuspendLayout()
        Me.panCarico.SuspendLayout()
        Me.panNomeTecnico.SuspendLayout()
        Me.panCodici.SuspendLayout()
        Me.panStatoFisico.SuspendLayout()
        Me.fraDDT.SuspendLayout()
        Me.panDDT.SuspendLayout()
        Me.fraScheda.SuspendLayout()
        Me.panScheda.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel9
        '
        resources.ApplyResources(Me.TableLayoutPanel9, "TableLayoutPanel9")
        Me.TableLayoutPanel9.Controls.Add(Me.ComboBox1, 0, 0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Name = "ComboBox1"
        '
        'ComboBox2
        '
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Name = "ComboBox2"
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panRiferimento, 0, 0)
        Me.panMain.Controls.Add(Me.fraCALVIVAN, 0, 1)
        Me.panMain.Controls.Add(Me.fraCarico, 0, 2)
        Me.panMain.Controls.Add(Me.fraDDT, 0, 3)
        Me.panMain.Controls.Add(Me.fraScheda, 0, 4)
        Me.panMain.Name = "panMain"
        '
        'panRiferimento
        '
        resources.ApplyResources(Me.panRiferimento, "panRiferimento")
        Me.panRiferimento.Controls.Add(Me.labCI, 0, 0)
        Me.panRiferimento.Controls.Add(Me.txtCI, 1, 0)
        Me.panRiferimento.Controls.Add(Me.labdtDoc, 2, 0)
        Me.panRiferimento.Controls.Add(Me.txtdtDoc, 3, 0)
        Me.panRiferimento.Name = "panRiferimento"
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        '
        'txtCI
        '
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Tag = "Doc.CI"
        '
        'labdtDoc
        '
        resources.ApplyResources(Me.labdtDoc, "labdtDoc")
        Me.labdtDoc.Name = "labdtDoc"
        '
        'txtdtDoc
        '
        resources.ApplyResources(Me.txtdtDoc, "txtdtDoc")
        Me.txtdtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtdtDoc.Name = "txtdtDoc"
        Me.txtdtDoc.Tag = "Doc.dtDoc"
        '
        'fraCALVIVAN
        '
        resources.ApplyResources(Me.fraCALVIVAN, "fraCALVIVAN")
        Me.fraCALVIVAN.Controls.Add(Me.panCALVIVAN)
        Me.fraCALVIVAN.Name = "fraCALVIVAN"
        Me.fraCALVIVAN.TabStop = False
        '
        'panCALVIVAN
        '
        resources.ApplyResources(Me.panCALVIVAN, "panCALVIVAN")
        Me.panCALVIVAN.Controls.Add(Me.panCALVIVANEdit, 0, 0)
        Me.panCALVIVAN.Controls.Add(Me.txtCERDS, 1, 0)
        Me.panCALVIVAN.Controls.Add(Me.buClass, 2, 0)
        Me.panCALVIVAN.Name = "panCALVIVAN"
        '
        'panCALVIVANEdit
        '
        resources.ApplyResources(Me.panCALVIVANEdit, "panCALVIVANEdit")
        Me.panCALVIVANEdit.Controls.Add(Me.labCERDS, 0, 0)
        Me.panCALVIVANEdit.Controls.Add(Me.txtCALVIVAN, 0, 1)
        Me.panCALVIVANEdit.Name = "panCALVIVANEdit"
        '
        'labCERDS
        '
        resources.ApplyResources(Me.labCERDS, "labCERDS")
        Me.labCERDS.Name = "labCERDS"
        '
        'txtCALVIVAN
        '
        resources.ApplyResources(Me.txtCALVIVAN, "txtCALVIVAN")
        Me.txtCALVIVAN.Name = "txtCALVIVAN"
        Me.txtCALVIVAN.Tag = "CALVIVAN"
        '
        'txtCERDS
        '
        Me.txtCERDS.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.txtCERDS, "txtCERDS")
        Me.txtCERDS.Name = "txtCERDS"
        Me.txtCERDS.ReadOnly = True
        Me.txtCERDS.Tag = "CERDS"
        '
        'buClass
        '
        resources.ApplyResources(Me.buClass, "buClass")
        Me.buClass.Image = My.Resources.Resources.docCLAs24
        Me.buClass.Name = "buClass"
        Me.buClass.UseVisualStyleBackColor = True
        '
        'fraCarico
        '
        resources.ApplyResources(Me.fraCarico, "fraCarico")
        Me.fraCarico.Controls.Add(Me.panCarico)
        Me.fraCarico.Name = "fraCarico"
        Me.fraCarico.TabStop = False
        '
        'panCarico
        '
        resources.ApplyResources(Me.panCarico, "panCarico")
        Me.panCarico.Controls.Add(Me.labONUDS, 0, 0)
        Me.panCarico.Controls.Add(Me.txtONUDS, 1, 0)
        Me.panCarico.Controls.Add(Me.labNomeTecnico, 0, 1)
        Me.panCarico.Controls.Add(Me.panNomeTecnico, 1, 1)
        Me.panCarico.Controls.Add(Me.labGalleria, 0, 2)
        Me.panCarico.Controls.Add(Me.panCodici, 1, 2)
        Me.panCarico.Controls.Add(Me.labStatoFisico, 0, 3)
        Me.panCarico.Controls.Add(Me.panStatoFisico, 1, 3)
        Me.panCarico.Name = "panCarico"
        '
        'labONUDS
        '
        resources.ApplyResources(Me.labONUDS, "labONUDS")
        Me.labONUDS.Name = "labONUDS"
        '
        'txtONUDS
        '
        Me.txtONUDS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtONUDS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.txtONUDS, "txtONUDS")
        Me.txtONUDS.Name = "txtONUDS"
        Me.txtONUDS.ReadOnly = True
        Me.txtONUDS.Tag = "ONUDS"
        '
        'labNomeTecnico
        '
        resources.ApplyResources(Me.labNomeTecnico, "labNomeTecnico")
        Me.labNomeTecnico.Name = "labNomeTecnico"
        '
        'panNomeTecnico
        '
        resources.ApplyResources(Me.panNomeTecnico, "panNomeTecnico")
        Me.panNomeTecnico.Controls.Add(Me.txtNomeTecnico, 0, 0)
        Me.panNomeTecnico.Controls.Add(Me.labClasse, 1, 0)
        Me.panNomeTecnico.Controls.Add(Me.txtClasse, 2, 0)
        Me.panNomeTecnico.Controls.Add(Me.labONU, 3, 0)
        Me.panNomeTecnico.Controls.Add(Me.txtONU, 4, 0)
        Me.panNomeTecnico.Controls.Add(Me.labGI, 5, 0)
        Me.panNomeTecnico.Controls.Add(Me.txtGI, 6, 0)
        Me.panNomeTecnico.Controls.Add(Me.labKemler, 7, 0)
        Me.panNomeTecnico.Controls.Add(Me.txtKemler, 8, 0)
        Me.panNomeTecnico.Name = "panNomeTecnico"
        '
        'txtNomeTecnico
        '
        resources.ApplyResources(Me.txtNomeTecnico, "txtNomeTecnico")
        Me.txtNomeTecnico.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNomeTecnico.Name = "txtNomeTecnico"
        Me.txtNomeTecnico.Tag = "NomeTecnico"
        '
        'labClasse
        '
        resources.ApplyResources(Me.labClasse, "labClasse")
        Me.labClasse.Name = "labClasse"
        '
        'txtClasse
        '
        resources.ApplyResources(Me.txtClasse, "txtClasse")
        Me.txtClasse.Name = "txtClasse"
        Me.txtClasse.Tag = "Classe"
        '
        'labONU
        '
        resources.ApplyResources(Me.labONU, "labONU")
        Me.labONU.Name = "labONU"
        '
        'txtONU
        '
        resources.ApplyResources(Me.txtONU, "txtONU")
        Me.txtONU.Name = "txtONU"
        Me.txtONU.Tag = "ONU"
        '
        'labGI
        '
        resources.ApplyResources(Me.labGI, "labGI")
        Me.labGI.Name = "labGI"
        '
        'txtGI
        '
        resources.ApplyResources(Me.txtGI, "txtGI")
        Me.txtGI.Name = "txtGI"
        Me.txtGI.Tag = "GI"
        '
        'labKemler
        '
        resources.ApplyResources(Me.labKemler, "labKemler")
        Me.labKemler.Name = "labKemler"
        '
        'txtKemler
        '
        resources.ApplyResources(Me.txtKemler, "txtKemler")
        Me.txtKemler.Name = "txtKemler"
        Me.txtKemler.Tag = "Kemler"
        '
        'labGalleria
        '
        resources.ApplyResources(Me.labGalleria, "labGalleria")
        Me.labGalleria.Name = "labGalleria"
        '
        'panCodici
        '
        resources.ApplyResources(Me.panCodici, "panCodici")
        Me.panCodici.Controls.Add(Me.txtGalleria, 0, 0)
        Me.panCodici.Controls.Add(Me.labClassificazione, 1, 0)
        Me.panCodici.Controls.Add(Me.txtClassificazione, 2, 0)
        Me.panCodici.Controls.Add(Me.labDisposizioni, 3, 0)
        Me.panCodici.Controls.Add(Me.txtDisposizioni, 4, 0)
        Me.panCodici.Name = "panCodici"
        '
        'txtGalleria
        '
        resources.ApplyResources(Me.txtGalleria, "txtGalleria")
        Me.txtGalleria.Name = "txtGalleria"
        Me.txtGalleria.Tag = "CodiceRestrizioneGalleria"
        '
        'labClassificazione
        '
        resources.ApplyResources(Me.labClassificazione, "labClassificazione")
        Me.labClassificazione.Name = "labClassificazione"
        '
        'txtClassificazione
        '
        resources.ApplyResources(Me.txtClassificazione, "txtClassificazione")
        Me.txtClassificazione.Name = "txtClassificazione"
        Me.txtClassificazione.Tag = "CodiceClassificazione"
        '
        'labDisposizioni
        '
        resources.ApplyResources(Me.labDisposizioni, "labDisposizioni")
        Me.labDisposizioni.Name = "labDisposizioni"
        '
        'txtDisposizioni
        '
        resources.ApplyResources(Me.txtDisposizioni, "txtDisposizioni")
        Me.txtDisposizioni.Name = "txtDisposizioni"
        Me.txtDisposizioni.Tag = "DisposizioniSpeciali"
        '
        'labStatoFisico
        '
        resources.ApplyResources(Me.labStatoFisico, "labStatoFisico")
        Me.labStatoFisico.Name = "labStatoFisico"
        '
        'panStatoFisico
        '
        resources.ApplyResources(Me.panStatoFisico, "panStatoFisico")
        Me.panStatoFisico.Controls.Add(Me.comStatoFisico, 0, 0)
        Me.panStatoFisico.Controls.Add(Me.labColoreOdore, 1, 0)
        Me.panStatoFisico.Controls.Add(Me.comColore, 2, 0)
        Me.panStatoFisico.Controls.Add(Me.comOdore, 3, 0)
        Me.panStatoFisico.Name = "panStatoFisico"
        '
        'comStatoFisico
        '
        Me.comStatoFisico.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.comStatoFisico.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.comStatoFisico, "comStatoFisico")
        Me.comStatoFisico.FormattingEnabled = True
        Me.comStatoFisico.Name = "comStatoFisico"
        Me.comStatoFisico.Tag = "StatoFisico"
        '
        'labColoreOdore
        '
        resources.ApplyResources(Me.labColoreOdore, "labColoreOdore")
        Me.labColoreOdore.Name = "labColoreOdore"
        '
        'comColore
        '
        Me.comColore.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.comColore.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comColore.DisplayMember = "adrColore.CI"
        resources.ApplyResources(Me.comColore, "comColore")
        Me.comColore.FormattingEnabled = True
        Me.comColore.Name = "comColore"
        Me.comColore.Tag = "Colore"
        Me.comColore.ValueMember = "adrColore.CI"
        '
        'comOdore
        '
        Me.comOdore.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.comOdore.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comOdore.DisplayMember = "adrOdore.CI"
        resources.ApplyResources(Me.comOdore, "comOdore")
        Me.comOdore.FormattingEnabled = True
        Me.comOdore.Name = "comOdore"
        Me.comOdore.Tag = "Odore"
        Me.comOdore.ValueMember = "adrOdore.CI"
        '
        'fraDDT
        '
        resources.ApplyResources(Me.fraDDT, "fraDDT")
        Me.fraDDT.Controls.Add(Me.panDDT)
        Me.fraDDT.Name = "fraDDT"
        Me.fraDDT.TabStop = False
        '
        'panDDT
        '
        resources.ApplyResources(Me.panDDT, "panDDT")
        Me.panDDT.Controls.Add(Me.labDDTWarning, 0, 1)
        Me.panDDT.Controls.Add(Me.txtDDT, 1, 0)
        Me.panDDT.Controls.Add(Me.labDDT, 0, 0)
        Me.panDDT.Controls.Add(Me.buDDTDefault, 3, 0)
        Me.panDDT.Controls.Add(Me.labDDTWarningONU, 2, 1)
        Me.panDDT.Controls.Add(Me.buDDTCustom, 4, 0)
        Me.panDDT.Name = "panDDT"
        '
        'labDDTWarning
        '
        resources.ApplyResources(Me.labDDTWarning, "labDDTWarning")
        Me.panDDT.SetColumnSpan(Me.labDDTWarning, 2)
        Me.labDDTWarning.Name = "labDDTWarning"
        '
        'txtDDT
        '
        Me.panDDT.SetColumnSpan(Me.txtDDT, 2)
        resources.ApplyResources(Me.txtDDT, "txtDDT")
        Me.txtDDT.Name = "txtDDT"
        Me.txtDDT.Tag = "DDT"
        '
        'labDDT
        '
        resources.ApplyResources(Me.labDDT, "labDDT")
        Me.labDDT.Name = "labDDT"
        '
        'buDDTDefault
        '
        resources.ApplyResources(Me.buDDTDefault, "buDDTDefault")
        Me.buDDTDefault.Name = "buDDTDefault"
        Me.buDDTDefault.UseVisualStyleBackColor = True
        '
        'labDDTWarningONU
        '
        resources.ApplyResources(Me.labDDTWarningONU, "labDDTWarningONU")
        Me.panDDT.SetColumnSpan(Me.labDDTWarningONU, 3)
        Me.labDDTWarningONU.Name = "labDDTWarningONU"
        Me.labDDTWarningONU.TabStop = True
        '
        'buDDTCustom
        '
        resources.ApplyResources(Me.buDDTCustom, "buDDTCustom")
        Me.buDDTCustom.Name = "buDDTCustom"
        Me.buDDTCustom.UseVisualStyleBackColor = True
        '
        'fraScheda
        '
        Me.fraScheda.Controls.Add(Me.panScheda)
        resources.ApplyResources(Me.fraScheda, "fraScheda")
        Me.fraScheda.Name = "fraScheda"
        Me.fraScheda.TabStop = False
        '
        'panScheda
        '
        resources.ApplyResources(Me.panScheda, "panScheda")
        Me.panScheda.Controls.Add(Me.labUltIstruzioni, 0, 0)
        Me.panScheda.Controls.Add(Me.txtScheda, 0, 1)
        Me.panScheda.Controls.Add(Me.labTrasportatore, 0, 2)
        Me.panScheda.Controls.Add(Me.txtTrasportatore, 1, 2)
        Me.panScheda.Controls.Add(Me.labLingua, 0, 3)
        Me.panScheda.Controls.Add(Me.txtLingua, 1, 3)
        Me.panScheda.Controls.Add(Me.labUltInformazioni, 0, 4)
        Me.panScheda.Controls.Add(Me.txtUltInformazioni, 1, 4)
        Me.panScheda.Name = "panScheda"
        '
        'labUltIstruzioni
        '
        resources.ApplyResources(Me.labUltIstruzioni, "labUltIstruzioni")
        Me.panScheda.SetColumnSpan(Me.labUltIstruzioni, 2)
        Me.labUltIstruzioni.Name = "labUltIstruzioni"
        '
        'txtScheda
        '
        Me.panScheda.SetColumnSpan(Me.txtScheda, 2)
        resources.ApplyResources(Me.txtScheda, "txtScheda")
        Me.txtScheda.Name = "txtScheda"
        Me.txtScheda.Tag = "UltIstruzioni"
        '
        'labTrasportatore
        '
        resources.ApplyResources(Me.labTrasportatore, "labTrasportatore")
        Me.labTrasportatore.Name = "labTrasportatore"
        '
        'txtTrasportatore
        '
        resources.ApplyResources(Me.txtTrasportatore, "txtTrasportatore")
        Me.txtTrasportatore.Name = "txtTrasportatore"
        Me.txtTrasportatore.Tag = "Trasportatore"
        '
        'labLingua
        '
        resources.ApplyResources(Me.labLingua, "labLingua")
        Me.labLingua.Name = "labLingua"
        '
        'txtLingua
        '
        resources.ApplyResources(Me.txtLingua, "txtLingua")
        Me.txtLingua.Name = "txtLingua"
        Me.txtLingua.Tag = "Lingua"
        '
        'labUltInformazioni
        '
        resources.ApplyResources(Me.labUltInformazioni, "labUltInformazioni")
        Me.labUltInformazioni.Name = "labUltInformazioni"
        '
        'txtUltInformazioni
        '
        resources.ApplyResources(Me.txtUltInformazioni, "txtUltInformazioni")
        Me.txtUltInformazioni.Name = "txtUltInformazioni"
        Me.txtUltInformazioni.Tag = "InfoEmergenza"
        '
        'ucDatiScheda
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "ucDatiScheda"
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panRiferimento.ResumeLayout(False)
        Me.panRiferimento.PerformLayout()
        Me.fraCALVIVAN.ResumeLayout(False)
        Me.panCALVIVAN.ResumeLayout(False)
        Me.panCALVIVAN.PerformLayout()
        Me.panCALVIVANEdit.ResumeLayout(False)
        Me.panCALVIVANEdit.PerformLayout()
        Me.fraCarico.ResumeLayout(False)
        Me.fraCarico.PerformLayout()
        Me.panCarico.ResumeLayout(False)
        Me.panCarico.PerformLayout()
        Me.panNomeTecnico.ResumeLayout(False)
        Me.panNomeTecnico.PerformLayout()
        Me.panCodici.ResumeLayout(False)
        Me.panCodici.PerformLayout()
        Me.panStatoFisico.ResumeLayout(False)
        Me.panStatoFisico.PerformLayout()
        Me.fraDDT.ResumeLayout(False)
        Me.fraDDT.PerformLayout()
        Me.panDDT.ResumeLayout(False)
        Me.panDDT.PerformLayout()
        Me.fraScheda.ResumeLayout(False)
        Me.panScheda.ResumeLayout(False)
        Me.panScheda.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fraScheda As System.Windows.Forms.GroupBox
    Friend WithEvents panScheda As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labUltInformazioni As System.Windows.Forms.Label
    Friend WithEvents txtUltInformazioni As System.Windows.Forms.TextBox
    Friend WithEvents panRiferimento As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents labdtDoc As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents txtdtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraCarico As System.Windows.Forms.GroupBox
    Friend WithEvents panCarico As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panStatoFisico As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labColoreOdore As System.Windows.Forms.Label
    Friend WithEvents comColore As System.Windows.Forms.ComboBox
    Friend WithEvents comOdore As System.Windows.Forms.ComboBox
    Friend WithEvents comStatoFisico As System.Windows.Forms.ComboBox
    Friend WithEvents labStatoFisico As System.Windows.Forms.Label
    Friend WithEvents panNomeTecnico As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labONU As System.Windows.Forms.Label
    Friend WithEvents txtONU As System.Windows.Forms.TextBox
    Friend WithEvents txtNomeTecnico As System.Windows.Forms.TextBox
    Friend WithEvents labClasse As System.Windows.Forms.Label
    Friend WithEvents txtClasse As System.Windows.Forms.TextBox
    Friend WithEvents labGI As System.Windows.Forms.Label
    Friend WithEvents txtGI As System.Windows.Forms.TextBox
    Friend WithEvents labKemler As System.Windows.Forms.Label
    Friend WithEvents txtKemler As System.Windows.Forms.TextBox
    Friend WithEvents labNomeTecnico As System.Windows.Forms.Label
    Friend WithEvents txtONUDS As System.Windows.Forms.TextBox
    Friend WithEvents labONUDS As System.Windows.Forms.Label
    Friend WithEvents fraCALVIVAN As System.Windows.Forms.GroupBox
    Friend WithEvents panCALVIVAN As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtCERDS As System.Windows.Forms.TextBox
    Friend WithEvents buClass As System.Windows.Forms.Button
    Friend WithEvents panCALVIVANEdit As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCERDS As System.Windows.Forms.Label
    Friend WithEvents txtCALVIVAN As System.Windows.Forms.TextBox
    Friend WithEvents txtScheda As System.Windows.Forms.TextBox
    Friend WithEvents labUltIstruzioni As System.Windows.Forms.Label
    Friend WithEvents labGalleria As System.Windows.Forms.Label
    Friend WithEvents panCodici As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labClassificazione As System.Windows.Forms.Label
    Friend WithEvents labDisposizioni As System.Windows.Forms.Label
    Friend WithEvents txtGalleria As System.Windows.Forms.TextBox
    Friend WithEvents txtClassificazione As System.Windows.Forms.TextBox
    Friend WithEvents txtDisposizioni As System.Windows.Forms.TextBox
    Friend WithEvents fraDDT As System.Windows.Forms.GroupBox
    Friend WithEvents panDDT As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtDDT As System.Windows.Forms.TextBox
    Friend WithEvents labDDT As System.Windows.Forms.Label
    Friend WithEvents labDDTWarning As System.Windows.Forms.Label
    Public WithEvents buDDTDefault As System.Windows.Forms.Button
    Friend WithEvents labTrasportatore As System.Windows.Forms.Label
    Friend WithEvents txtTrasportatore As System.Windows.Forms.TextBox
    Friend WithEvents labLingua As System.Windows.Forms.Label
    Friend WithEvents txtLingua As System.Windows.Forms.TextBox
    Friend WithEvents labDDTWarningONU As System.Windows.Forms.LinkLabel
    Public WithEvents buDDTCustom As System.Windows.Forms.Button
End Class
End Namespace
