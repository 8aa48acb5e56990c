Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDocRelazioneIncidenteTrasportatore
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla in nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocRelazioneIncidenteTrasportatore))
        Me.panRiquadri = New System.Windows.Forms.TableLayoutPanel()
        Me.fraTrasportatore = New System.Windows.Forms.GroupBox()
        Me.panTrasportatore = New System.Windows.Forms.TableLayoutPanel()
        Me.labIndirizzoTrasportatore = New System.Windows.Forms.Label()
        Me.txtIndirizzoTrasportatore = New System.Windows.Forms.TextBox()
        Me.labNominativoTrasportatore = New System.Windows.Forms.Label()
        Me.txtNominativoTrasportatore = New System.Windows.Forms.TextBox()
        Me.labTel = New System.Windows.Forms.Label()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.labEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.labTarga = New System.Windows.Forms.Label()
        Me.txtTarga = New System.Windows.Forms.TextBox()
        Me.panRiquadri.SuspendLayout()
        Me.fraTrasportatore.SuspendLayout()
        Me.panTrasportatore.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRiquadri
        '
        resources.ApplyResources(Me.panRiquadri, "panRiquadri")
        Me.panRiquadri.Controls.Add(Me.fraTrasportatore, 0, 0)
        Me.panRiquadri.Name = "panRiquadri"
        '
        'fraTrasportatore
        '
        Me.fraTrasportatore.Controls.Add(Me.panTrasportatore)
        resources.ApplyResources(Me.fraTrasportatore, "fraTrasportatore")
        Me.fraTrasportatore.Name = "fraTrasportatore"
        Me.fraTrasportatore.TabStop = False
        '
        'panTrasportatore
        '
        resources.ApplyResources(Me.panTrasportatore, "panTrasportatore")
        Me.panTrasportatore.Controls.Add(Me.labIndirizzoTrasportatore, 0, 0)
        Me.panTrasportatore.Controls.Add(Me.txtIndirizzoTrasportatore, 1, 0)
        Me.panTrasportatore.Controls.Add(Me.labNominativoTrasportatore, 0, 1)
        Me.panTrasportatore.Controls.Add(Me.txtNominativoTrasportatore, 1, 1)
        Me.panTrasportatore.Controls.Add(Me.labTel, 0, 2)
        Me.panTrasportatore.Controls.Add(Me.txtTel, 1, 2)
        Me.panTrasportatore.Controls.Add(Me.labEmail, 0, 3)
        Me.panTrasportatore.Controls.Add(Me.txtEmail, 1, 3)
        Me.panTrasportatore.Controls.Add(Me.labTarga, 0, 4)
        Me.panTrasportatore.Controls.Add(Me.txtTarga, 1, 4)
        Me.panTrasportatore.Name = "panTrasportatore"
        '
        'labIndirizzoTrasportatore
        '
        resources.ApplyResources(Me.labIndirizzoTrasportatore, "labIndirizzoTrasportatore")
        Me.labIndirizzoTrasportatore.Name = "labIndirizzoTrasportatore"
        '
        'txtIndirizzoTrasportatore
        '
        resources.ApplyResources(Me.txtIndirizzoTrasportatore, "txtIndirizzoTrasportatore")
        Me.txtIndirizzoTrasportatore.Name = "txtIndirizzoTrasportatore"
        Me.txtIndirizzoTrasportatore.Tag = "IndirizzoTrasportatore"
        '
        'labNominativoTrasportatore
        '
        resources.ApplyResources(Me.labNominativoTrasportatore, "labNominativoTrasportatore")
        Me.labNominativoTrasportatore.Name = "labNominativoTrasportatore"
        '
        'txtNominativoTrasportatore
        '
        resources.ApplyResources(Me.txtNominativoTrasportatore, "txtNominativoTrasportatore")
        Me.txtNominativoTrasportatore.Name = "txtNominativoTrasportatore"
        Me.txtNominativoTrasportatore.Tag = "NominativoTrasportatore"
        '
        'labTel
        '
        resources.ApplyResources(Me.labTel, "labTel")
        Me.labTel.Name = "labTel"
        '
        'txtTel
        '
        resources.ApplyResources(Me.txtTel, "txtTel")
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Tag = "Tel"
        '
        'labEmail
        '
        resources.ApplyResources(Me.labEmail, "labEmail")
        Me.labEmail.Name = "labEmail"
        '
        'txtEmail
        '
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Tag = "Email"
        '
        'labTarga
        '
        resources.ApplyResources(Me.labTarga, "labTarga")
        Me.labTarga.Name = "labTarga"
        '
        'txtTarga
        '
        resources.ApplyResources(Me.txtTarga, "txtTarga")
        Me.txtTarga.Name = "txtTarga"
        Me.txtTarga.Tag = "Targa"
        '
        'ucDocRelazioneIncidenteTrasportatore
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panRiquadri)
        Me.Name = "ucDocRelazioneIncidenteTrasportatore"
        Me.panRiquadri.ResumeLayout(False)
        Me.fraTrasportatore.ResumeLayout(False)
        Me.panTrasportatore.ResumeLayout(False)
        Me.panTrasportatore.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panRiquadri As TableLayoutPanel
    Friend WithEvents fraTrasportatore As GroupBox
    Friend WithEvents panTrasportatore As TableLayoutPanel
    Friend WithEvents labIndirizzoTrasportatore As Label
    Friend WithEvents txtIndirizzoTrasportatore As TextBox
    Friend WithEvents labNominativoTrasportatore As Label
    Friend WithEvents txtNominativoTrasportatore As TextBox
    Friend WithEvents labTel As Label
    Friend WithEvents txtTel As TextBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents labEmail As Label
    Friend WithEvents labTarga As Label
    Friend WithEvents txtTarga As TextBox
End Class
End Namespace
