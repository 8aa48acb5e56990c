<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProUtente
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmPro

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProUtente))
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panAvatar = New System.Windows.Forms.TableLayoutPanel()
        Me.picAvatar = New System.Windows.Forms.PictureBox()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.buPassword = New System.Windows.Forms.Button()
        Me.labNominativo = New System.Windows.Forms.Label()
        Me.txtNominativo = New System.Windows.Forms.TextBox()
        Me.panDS = New System.Windows.Forms.GroupBox()
        Me.panAna = New System.Windows.Forms.TableLayoutPanel()
        Me.labFirma = New System.Windows.Forms.Label()
        Me.txtFirma = New System.Windows.Forms.TextBox()
        Me.labMansione = New System.Windows.Forms.Label()
        Me.txtMansione = New System.Windows.Forms.TextBox()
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
        Me.barAvatar = New System.Windows.Forms.ToolStrip()
        Me.buStato = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.buOpenAvatar = New System.Windows.Forms.ToolStripButton()
        Me.buDelAvatar = New System.Windows.Forms.ToolStripButton()
        Me.sep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.buLockAvatar = New System.Windows.Forms.ToolStripButton()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.panAut = New System.Windows.Forms.GroupBox()
        Me.barAut = New System.Windows.Forms.ToolStrip()
        Me.buPrivilegio = New System.Windows.Forms.ToolStripDropDownButton()
        Me.sep11 = New System.Windows.Forms.ToolStripSeparator()
        Me.buAutUtente = New System.Windows.Forms.ToolStripButton()
        Me.buAutSistema = New System.Windows.Forms.ToolStripButton()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.panAvatar.SuspendLayout()
        CType(Me.picAvatar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panDS.SuspendLayout()
        Me.panAna.SuspendLayout()
        Me.panCitta.SuspendLayout()
        Me.panTel.SuspendLayout()
        Me.barAvatar.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.barAut.SuspendLayout()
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
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Controls.Add(Me.barAvatar)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        resources.ApplyResources(Me.panP1, "panP1")
        Me.panP1.Controls.Add(Me.panAvatar, 0, 0)
        Me.panP1.Controls.Add(Me.panDS, 0, 1)
        Me.panP1.Name = "panP1"
        Me.hlpProv.SetShowHelp(Me.panP1, CType(resources.GetObject("panP1.ShowHelp"), Boolean))
        '
        'panAvatar
        '
        resources.ApplyResources(Me.panAvatar, "panAvatar")
        Me.panAvatar.Controls.Add(Me.picAvatar, 0, 0)
        Me.panAvatar.Controls.Add(Me.labCI, 1, 0)
        Me.panAvatar.Controls.Add(Me.txtCI, 2, 0)
        Me.panAvatar.Controls.Add(Me.buPassword, 3, 0)
        Me.panAvatar.Controls.Add(Me.labNominativo, 1, 1)
        Me.panAvatar.Controls.Add(Me.txtNominativo, 2, 1)
        Me.panAvatar.Name = "panAvatar"
        Me.hlpProv.SetShowHelp(Me.panAvatar, CType(resources.GetObject("panAvatar.ShowHelp"), Boolean))
        '
        'picAvatar
        '
        Me.picAvatar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAvatar.Image = My.Resources.Resources.lockavatars64
        resources.ApplyResources(Me.picAvatar, "picAvatar")
        Me.picAvatar.Name = "picAvatar"
        Me.panAvatar.SetRowSpan(Me.picAvatar, 3)
        Me.hlpProv.SetShowHelp(Me.picAvatar, CType(resources.GetObject("picAvatar.ShowHelp"), Boolean))
        Me.picAvatar.TabStop = False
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
        'buPassword
        '
        resources.ApplyResources(Me.buPassword, "buPassword")
        Me.buPassword.Name = "buPassword"
        Me.hlpProv.SetShowHelp(Me.buPassword, CType(resources.GetObject("buPassword.ShowHelp"), Boolean))
        Me.buPassword.UseVisualStyleBackColor = True
        '
        'labNominativo
        '
        resources.ApplyResources(Me.labNominativo, "labNominativo")
        Me.labNominativo.Name = "labNominativo"
        Me.hlpProv.SetShowHelp(Me.labNominativo, CType(resources.GetObject("labNominativo.ShowHelp"), Boolean))
        '
        'txtNominativo
        '
        Me.panAvatar.SetColumnSpan(Me.txtNominativo, 2)
        resources.ApplyResources(Me.txtNominativo, "txtNominativo")
        Me.txtNominativo.Name = "txtNominativo"
        Me.hlpProv.SetShowHelp(Me.txtNominativo, CType(resources.GetObject("txtNominativo.ShowHelp"), Boolean))
        Me.txtNominativo.Tag = "Nominativo"
        '
        'panDS
        '
        Me.panDS.Controls.Add(Me.panAna)
        resources.ApplyResources(Me.panDS, "panDS")
        Me.panDS.Name = "panDS"
        Me.hlpProv.SetShowHelp(Me.panDS, CType(resources.GetObject("panDS.ShowHelp"), Boolean))
        Me.panDS.TabStop = False
        '
        'panAna
        '
        resources.ApplyResources(Me.panAna, "panAna")
        Me.panAna.Controls.Add(Me.labFirma, 0, 0)
        Me.panAna.Controls.Add(Me.txtFirma, 1, 0)
        Me.panAna.Controls.Add(Me.labMansione, 0, 1)
        Me.panAna.Controls.Add(Me.txtMansione, 1, 1)
        Me.panAna.Controls.Add(Me.labIndirizzo, 0, 2)
        Me.panAna.Controls.Add(Me.txtIndirizzo, 1, 2)
        Me.panAna.Controls.Add(Me.labCitta, 0, 3)
        Me.panAna.Controls.Add(Me.panCitta, 1, 3)
        Me.panAna.Controls.Add(Me.labNazione, 0, 4)
        Me.panAna.Controls.Add(Me.txtNazione, 1, 4)
        Me.panAna.Controls.Add(Me.labTel, 0, 5)
        Me.panAna.Controls.Add(Me.panTel, 1, 5)
        Me.panAna.Controls.Add(Me.labEmail, 0, 6)
        Me.panAna.Controls.Add(Me.txtEmail, 1, 6)
        Me.panAna.Controls.Add(Me.labSito, 0, 7)
        Me.panAna.Controls.Add(Me.txtSito, 1, 7)
        Me.panAna.Name = "panAna"
        Me.hlpProv.SetShowHelp(Me.panAna, CType(resources.GetObject("panAna.ShowHelp"), Boolean))
        Me.panAna.TabStop = True
        '
        'labFirma
        '
        resources.ApplyResources(Me.labFirma, "labFirma")
        Me.labFirma.Name = "labFirma"
        Me.hlpProv.SetShowHelp(Me.labFirma, CType(resources.GetObject("labFirma.ShowHelp"), Boolean))
        '
        'txtFirma
        '
        resources.ApplyResources(Me.txtFirma, "txtFirma")
        Me.txtFirma.Name = "txtFirma"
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
        Me.hlpProv.SetShowHelp(Me.txtMansione, CType(resources.GetObject("txtMansione.ShowHelp"), Boolean))
        Me.txtMansione.Tag = "Mansione"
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
        Me.panCitta.TabStop = True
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
        Me.panTel.TabStop = True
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
        'barAvatar
        '
        Me.barAvatar.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barAvatar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buStato, Me.ToolStripSeparator1, Me.buOpenAvatar, Me.buDelAvatar, Me.sep01, Me.buLockAvatar})
        Me.barAvatar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barAvatar, "barAvatar")
        Me.barAvatar.Name = "barAvatar"
        Me.hlpProv.SetShowHelp(Me.barAvatar, CType(resources.GetObject("barAvatar.ShowHelp"), Boolean))
        '
        'buStato
        '
        Me.buStato.Image = My.Resources.Resources.StatoTERs24
        resources.ApplyResources(Me.buStato, "buStato")
        Me.buStato.Name = "buStato"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'buOpenAvatar
        '
        Me.buOpenAvatar.Image = My.Resources.Resources.tbrOpenFs24
        resources.ApplyResources(Me.buOpenAvatar, "buOpenAvatar")
        Me.buOpenAvatar.Name = "buOpenAvatar"
        '
        'buDelAvatar
        '
        resources.ApplyResources(Me.buDelAvatar, "buDelAvatar")
        Me.buDelAvatar.Image = My.Resources.Resources.tbrDels24
        Me.buDelAvatar.Name = "buDelAvatar"
        '
        'sep01
        '
        Me.sep01.Name = "sep01"
        resources.ApplyResources(Me.sep01, "sep01")
        '
        'buLockAvatar
        '
        Me.buLockAvatar.Image = My.Resources.Resources.tbrLocks24
        resources.ApplyResources(Me.buLockAvatar, "buLockAvatar")
        Me.buLockAvatar.Name = "buLockAvatar"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panAut)
        Me.P2.Controls.Add(Me.barAut)
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'panAut
        '
        resources.ApplyResources(Me.panAut, "panAut")
        Me.panAut.Name = "panAut"
        Me.hlpProv.SetShowHelp(Me.panAut, CType(resources.GetObject("panAut.ShowHelp"), Boolean))
        Me.panAut.TabStop = False
        '
        'barAut
        '
        Me.barAut.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barAut.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buPrivilegio, Me.sep11, Me.buAutUtente, Me.buAutSistema})
        Me.barAut.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barAut, "barAut")
        Me.barAut.Name = "barAut"
        Me.hlpProv.SetShowHelp(Me.barAut, CType(resources.GetObject("barAut.ShowHelp"), Boolean))
        '
        'buPrivilegio
        '
        Me.buPrivilegio.Image = My.Resources.Resources.Up000ZZZs24
        resources.ApplyResources(Me.buPrivilegio, "buPrivilegio")
        Me.buPrivilegio.Name = "buPrivilegio"
        '
        'sep11
        '
        Me.sep11.Name = "sep11"
        resources.ApplyResources(Me.sep11, "sep11")
        '
        'buAutUtente
        '
        Me.buAutUtente.Image = My.Resources.Resources.tbrLocks24
        resources.ApplyResources(Me.buAutUtente, "buAutUtente")
        Me.buAutUtente.Name = "buAutUtente"
        '
        'buAutSistema
        '
        Me.buAutSistema.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buAutSistema.Image = My.Resources.Resources.autSistemas24
        resources.ApplyResources(Me.buAutSistema, "buAutSistema")
        Me.buAutSistema.Name = "buAutSistema"
        '
        'P3
        '
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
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
        '
        'frmProUtente
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "frmProUtente"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.panAvatar.ResumeLayout(False)
        Me.panAvatar.PerformLayout()
        CType(Me.picAvatar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panDS.ResumeLayout(False)
        Me.panDS.PerformLayout()
        Me.panAna.ResumeLayout(False)
        Me.panAna.PerformLayout()
        Me.panCitta.ResumeLayout(False)
        Me.panCitta.PerformLayout()
        Me.panTel.ResumeLayout(False)
        Me.panTel.PerformLayout()
        Me.barAvatar.ResumeLayout(False)
        Me.barAvatar.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        Me.barAut.ResumeLayout(False)
        Me.barAut.PerformLayout()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents barAvatar As System.Windows.Forms.ToolStrip
    Friend WithEvents buOpenAvatar As System.Windows.Forms.ToolStripButton
    Friend WithEvents buDelAvatar As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buLockAvatar As System.Windows.Forms.ToolStripButton
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents barAut As System.Windows.Forms.ToolStrip
    Friend WithEvents sep11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buAutUtente As System.Windows.Forms.ToolStripButton
    Friend WithEvents buAutSistema As System.Windows.Forms.ToolStripButton
    Friend WithEvents panAvatar As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picAvatar As System.Windows.Forms.PictureBox
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents buPassword As System.Windows.Forms.Button
    Friend WithEvents labNominativo As System.Windows.Forms.Label
    Friend WithEvents txtNominativo As System.Windows.Forms.TextBox
    Friend WithEvents panDS As System.Windows.Forms.GroupBox
    Friend WithEvents panAna As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtMansione As System.Windows.Forms.TextBox
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents labFirma As System.Windows.Forms.Label
    Friend WithEvents labMansione As System.Windows.Forms.Label
    Friend WithEvents labIndirizzo As System.Windows.Forms.Label
    Friend WithEvents txtIndirizzo As System.Windows.Forms.TextBox
    Friend WithEvents labCitta As System.Windows.Forms.Label
    Friend WithEvents panCitta As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtCitta As System.Windows.Forms.TextBox
    Friend WithEvents labCap As System.Windows.Forms.Label
    Friend WithEvents txtCAP As System.Windows.Forms.TextBox
    Friend WithEvents labProvincia As System.Windows.Forms.Label
    Friend WithEvents txtProvincia As System.Windows.Forms.TextBox
    Friend WithEvents labNazione As System.Windows.Forms.Label
    Friend WithEvents txtNazione As System.Windows.Forms.TextBox
    Friend WithEvents labTel As System.Windows.Forms.Label
    Friend WithEvents panTel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents labFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents labEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents labSito As System.Windows.Forms.Label
    Friend WithEvents txtSito As System.Windows.Forms.TextBox
    Friend WithEvents panAut As System.Windows.Forms.GroupBox
    Friend WithEvents buPrivilegio As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents buStato As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
End Class
