Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDocRelazioneRiquadri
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocRelazioneRiquadri))
        Me.panRiquadri = New System.Windows.Forms.TableLayoutPanel()
        Me.fraRiquadroA = New System.Windows.Forms.GroupBox()
        Me.panRiquadroA = New System.Windows.Forms.TableLayoutPanel()
        Me.labA_NomeImpresa = New System.Windows.Forms.Label()
        Me.txtA_NomeImpresa = New System.Windows.Forms.TextBox()
        Me.labA_Indirizzo = New System.Windows.Forms.Label()
        Me.txtA_Indirizzo = New System.Windows.Forms.TextBox()
        Me.labA_CapoImpresa = New System.Windows.Forms.Label()
        Me.txtA_CapoImpresa = New System.Windows.Forms.TextBox()
        Me.labC_ConoscenzaDirezione = New System.Windows.Forms.Label()
        Me.txtC_ConoscenzaDirezione = New System.Windows.Forms.TextBox()
        Me.labA_MCMT = New System.Windows.Forms.Label()
        Me.txtA_MCMT = New System.Windows.Forms.TextBox()
        Me.cheA_FlagSecurity = New System.Windows.Forms.CheckBox()
        Me.fraRiquadroB = New System.Windows.Forms.GroupBox()
        Me.panRiquadroB = New System.Windows.Forms.TableLayoutPanel()
        Me.labB_Nominativo = New System.Windows.Forms.Label()
        Me.txtB_Nominativo = New System.Windows.Forms.TextBox()
        Me.labB_Indirizzo = New System.Windows.Forms.Label()
        Me.txtB_Indirizzo = New System.Windows.Forms.TextBox()
        Me.opiB_FlagInterno0 = New System.Windows.Forms.RadioButton()
        Me.opiB_FlagInterno1 = New System.Windows.Forms.RadioButton()
        Me.labB_CFP = New System.Windows.Forms.Label()
        Me.txtB_CFP = New System.Windows.Forms.TextBox()
        Me.labB_CFPRilasciato = New System.Windows.Forms.Label()
        Me.txtB_CFPRilasciato = New System.Windows.Forms.TextBox()
        Me.labB_dtInizio = New System.Windows.Forms.Label()
        Me.comB_dtInizio = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.panRiquadri.SuspendLayout()
        Me.fraRiquadroA.SuspendLayout()
        Me.panRiquadroA.SuspendLayout()
        Me.fraRiquadroB.SuspendLayout()
        Me.panRiquadroB.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRiquadri
        '
        resources.ApplyResources(Me.panRiquadri, "panRiquadri")
        Me.panRiquadri.Controls.Add(Me.fraRiquadroA, 0, 0)
        Me.panRiquadri.Controls.Add(Me.fraRiquadroB, 0, 1)
        Me.panRiquadri.Name = "panRiquadri"
        '
        'fraRiquadroA
        '
        Me.fraRiquadroA.Controls.Add(Me.panRiquadroA)
        resources.ApplyResources(Me.fraRiquadroA, "fraRiquadroA")
        Me.fraRiquadroA.Name = "fraRiquadroA"
        Me.fraRiquadroA.TabStop = False
        '
        'panRiquadroA
        '
        resources.ApplyResources(Me.panRiquadroA, "panRiquadroA")
        Me.panRiquadroA.Controls.Add(Me.labA_NomeImpresa, 0, 0)
        Me.panRiquadroA.Controls.Add(Me.txtA_NomeImpresa, 1, 0)
        Me.panRiquadroA.Controls.Add(Me.labA_Indirizzo, 0, 1)
        Me.panRiquadroA.Controls.Add(Me.txtA_Indirizzo, 1, 1)
        Me.panRiquadroA.Controls.Add(Me.labA_CapoImpresa, 0, 2)
        Me.panRiquadroA.Controls.Add(Me.txtA_CapoImpresa, 1, 2)
        Me.panRiquadroA.Controls.Add(Me.labC_ConoscenzaDirezione, 0, 3)
        Me.panRiquadroA.Controls.Add(Me.txtC_ConoscenzaDirezione, 1, 3)
        Me.panRiquadroA.Controls.Add(Me.labA_MCMT, 0, 4)
        Me.panRiquadroA.Controls.Add(Me.txtA_MCMT, 1, 4)
        Me.panRiquadroA.Controls.Add(Me.cheA_FlagSecurity, 1, 5)
        Me.panRiquadroA.Name = "panRiquadroA"
        '
        'labA_NomeImpresa
        '
        resources.ApplyResources(Me.labA_NomeImpresa, "labA_NomeImpresa")
        Me.labA_NomeImpresa.Name = "labA_NomeImpresa"
        '
        'txtA_NomeImpresa
        '
        resources.ApplyResources(Me.txtA_NomeImpresa, "txtA_NomeImpresa")
        Me.txtA_NomeImpresa.Name = "txtA_NomeImpresa"
        Me.txtA_NomeImpresa.Tag = "A_NomeImpresa"
        '
        'labA_Indirizzo
        '
        resources.ApplyResources(Me.labA_Indirizzo, "labA_Indirizzo")
        Me.labA_Indirizzo.Name = "labA_Indirizzo"
        '
        'txtA_Indirizzo
        '
        resources.ApplyResources(Me.txtA_Indirizzo, "txtA_Indirizzo")
        Me.txtA_Indirizzo.Name = "txtA_Indirizzo"
        Me.txtA_Indirizzo.Tag = "A_Indirizzo"
        '
        'labA_CapoImpresa
        '
        resources.ApplyResources(Me.labA_CapoImpresa, "labA_CapoImpresa")
        Me.labA_CapoImpresa.Name = "labA_CapoImpresa"
        '
        'txtA_CapoImpresa
        '
        resources.ApplyResources(Me.txtA_CapoImpresa, "txtA_CapoImpresa")
        Me.txtA_CapoImpresa.Name = "txtA_CapoImpresa"
        Me.txtA_CapoImpresa.Tag = "A_CapoImpresa"
        '
        'labC_ConoscenzaDirezione
        '
        resources.ApplyResources(Me.labC_ConoscenzaDirezione, "labC_ConoscenzaDirezione")
        Me.labC_ConoscenzaDirezione.Name = "labC_ConoscenzaDirezione"
        '
        'txtC_ConoscenzaDirezione
        '
        resources.ApplyResources(Me.txtC_ConoscenzaDirezione, "txtC_ConoscenzaDirezione")
        Me.txtC_ConoscenzaDirezione.Name = "txtC_ConoscenzaDirezione"
        Me.txtC_ConoscenzaDirezione.Tag = "C_ConoscenzaDirezione"
        '
        'labA_MCMT
        '
        resources.ApplyResources(Me.labA_MCMT, "labA_MCMT")
        Me.labA_MCMT.Name = "labA_MCMT"
        '
        'txtA_MCMT
        '
        resources.ApplyResources(Me.txtA_MCMT, "txtA_MCMT")
        Me.txtA_MCMT.Name = "txtA_MCMT"
        Me.txtA_MCMT.Tag = "A_MCMT"
        '
        'cheA_FlagSecurity
        '
        resources.ApplyResources(Me.cheA_FlagSecurity, "cheA_FlagSecurity")
        Me.cheA_FlagSecurity.Name = "cheA_FlagSecurity"
        Me.cheA_FlagSecurity.Tag = "A_FlagSecurity"
        Me.cheA_FlagSecurity.UseVisualStyleBackColor = True
        '
        'fraRiquadroB
        '
        Me.fraRiquadroB.Controls.Add(Me.panRiquadroB)
        resources.ApplyResources(Me.fraRiquadroB, "fraRiquadroB")
        Me.fraRiquadroB.Name = "fraRiquadroB"
        Me.fraRiquadroB.TabStop = False
        '
        'panRiquadroB
        '
        resources.ApplyResources(Me.panRiquadroB, "panRiquadroB")
        Me.panRiquadroB.Controls.Add(Me.labB_Nominativo, 0, 0)
        Me.panRiquadroB.Controls.Add(Me.txtB_Nominativo, 1, 0)
        Me.panRiquadroB.Controls.Add(Me.labB_Indirizzo, 0, 1)
        Me.panRiquadroB.Controls.Add(Me.txtB_Indirizzo, 1, 1)
        Me.panRiquadroB.Controls.Add(Me.opiB_FlagInterno0, 1, 2)
        Me.panRiquadroB.Controls.Add(Me.opiB_FlagInterno1, 1, 3)
        Me.panRiquadroB.Controls.Add(Me.labB_CFP, 0, 4)
        Me.panRiquadroB.Controls.Add(Me.txtB_CFP, 1, 4)
        Me.panRiquadroB.Controls.Add(Me.labB_CFPRilasciato, 0, 5)
        Me.panRiquadroB.Controls.Add(Me.txtB_CFPRilasciato, 1, 5)
        Me.panRiquadroB.Controls.Add(Me.labB_dtInizio, 0, 6)
        Me.panRiquadroB.Controls.Add(Me.comB_dtInizio, 1, 6)
        Me.panRiquadroB.Name = "panRiquadroB"
        '
        'labB_Nominativo
        '
        resources.ApplyResources(Me.labB_Nominativo, "labB_Nominativo")
        Me.labB_Nominativo.Name = "labB_Nominativo"
        '
        'txtB_Nominativo
        '
        resources.ApplyResources(Me.txtB_Nominativo, "txtB_Nominativo")
        Me.txtB_Nominativo.Name = "txtB_Nominativo"
        Me.txtB_Nominativo.Tag = "B_Nominativo"
        '
        'labB_Indirizzo
        '
        resources.ApplyResources(Me.labB_Indirizzo, "labB_Indirizzo")
        Me.labB_Indirizzo.Name = "labB_Indirizzo"
        '
        'txtB_Indirizzo
        '
        resources.ApplyResources(Me.txtB_Indirizzo, "txtB_Indirizzo")
        Me.txtB_Indirizzo.Name = "txtB_Indirizzo"
        Me.txtB_Indirizzo.Tag = "B_Indirizzo"
        '
        'opiB_FlagInterno0
        '
        resources.ApplyResources(Me.opiB_FlagInterno0, "opiB_FlagInterno0")
        Me.opiB_FlagInterno0.Name = "opiB_FlagInterno0"
        Me.opiB_FlagInterno0.TabStop = True
        Me.opiB_FlagInterno0.Tag = "B_FlagInternoNo"
        Me.opiB_FlagInterno0.UseVisualStyleBackColor = True
        '
        'opiB_FlagInterno1
        '
        resources.ApplyResources(Me.opiB_FlagInterno1, "opiB_FlagInterno1")
        Me.opiB_FlagInterno1.Name = "opiB_FlagInterno1"
        Me.opiB_FlagInterno1.TabStop = True
        Me.opiB_FlagInterno1.Tag = "B_FlagInternoSi"
        Me.opiB_FlagInterno1.UseVisualStyleBackColor = True
        '
        'labB_CFP
        '
        resources.ApplyResources(Me.labB_CFP, "labB_CFP")
        Me.labB_CFP.Name = "labB_CFP"
        '
        'txtB_CFP
        '
        resources.ApplyResources(Me.txtB_CFP, "txtB_CFP")
        Me.txtB_CFP.Name = "txtB_CFP"
        Me.txtB_CFP.Tag = "B_CFP"
        '
        'labB_CFPRilasciato
        '
        resources.ApplyResources(Me.labB_CFPRilasciato, "labB_CFPRilasciato")
        Me.labB_CFPRilasciato.Name = "labB_CFPRilasciato"
        '
        'txtB_CFPRilasciato
        '
        resources.ApplyResources(Me.txtB_CFPRilasciato, "txtB_CFPRilasciato")
        Me.txtB_CFPRilasciato.Name = "txtB_CFPRilasciato"
        Me.txtB_CFPRilasciato.Tag = "B_CFPRilasciato"
        '
        'labB_dtInizio
        '
        resources.ApplyResources(Me.labB_dtInizio, "labB_dtInizio")
        Me.labB_dtInizio.Name = "labB_dtInizio"
        '
        'comB_dtInizio
        '
        resources.ApplyResources(Me.comB_dtInizio, "comB_dtInizio")
        Me.comB_dtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comB_dtInizio.Name = "comB_dtInizio"
        Me.comB_dtInizio.Tag = "B_dtInizio"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'DateTimePicker1
        '
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Tag = "C_dtInizio"
        '
        'DateTimePicker2
        '
        resources.ApplyResources(Me.DateTimePicker2, "DateTimePicker2")
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Tag = "C_dtFine"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DateTimePicker3
        '
        resources.ApplyResources(Me.DateTimePicker3, "DateTimePicker3")
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Tag = "C_dtScadenza"
        '
        'ucDocRelazioneRiquadri
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panRiquadri)
        Me.MinimumSize = New System.Drawing.Size(150, 162)
        Me.Name = "ucDocRelazioneRiquadri"
        Me.panRiquadri.ResumeLayout(False)
        Me.fraRiquadroA.ResumeLayout(False)
        Me.panRiquadroA.ResumeLayout(False)
        Me.panRiquadroA.PerformLayout()
        Me.fraRiquadroB.ResumeLayout(False)
        Me.panRiquadroB.ResumeLayout(False)
        Me.panRiquadroB.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panRiquadri As Windows.Forms.TableLayoutPanel
    Friend WithEvents fraRiquadroA As Windows.Forms.GroupBox
    Friend WithEvents fraRiquadroB As Windows.Forms.GroupBox
    Friend WithEvents panRiquadroA As Windows.Forms.TableLayoutPanel
    Friend WithEvents panRiquadroB As Windows.Forms.TableLayoutPanel
    Friend WithEvents labA_NomeImpresa As Windows.Forms.Label
    Friend WithEvents txtA_NomeImpresa As Windows.Forms.TextBox
    Friend WithEvents labA_Indirizzo As Windows.Forms.Label
    Friend WithEvents txtA_Indirizzo As Windows.Forms.TextBox
    Friend WithEvents labA_CapoImpresa As Windows.Forms.Label
    Friend WithEvents txtA_CapoImpresa As Windows.Forms.TextBox
    Friend WithEvents labA_MCMT As Windows.Forms.Label
    Friend WithEvents txtA_MCMT As Windows.Forms.TextBox
    Friend WithEvents labB_Nominativo As Windows.Forms.Label
    Friend WithEvents txtB_Nominativo As Windows.Forms.TextBox
    Friend WithEvents labB_Indirizzo As Windows.Forms.Label
    Friend WithEvents txtB_Indirizzo As Windows.Forms.TextBox
    Friend WithEvents opiB_FlagInterno0 As Windows.Forms.RadioButton
    Friend WithEvents opiB_FlagInterno1 As Windows.Forms.RadioButton
    Friend WithEvents labB_CFP As Windows.Forms.Label
    Friend WithEvents txtB_CFP As Windows.Forms.TextBox
    Friend WithEvents labB_CFPRilasciato As Windows.Forms.Label
    Friend WithEvents txtB_CFPRilasciato As Windows.Forms.TextBox
    Friend WithEvents labC_ConoscenzaDirezione As Windows.Forms.Label
    Friend WithEvents txtC_ConoscenzaDirezione As Windows.Forms.TextBox
    Friend WithEvents cheA_FlagSecurity As Windows.Forms.CheckBox
    Friend WithEvents labB_dtInizio As Windows.Forms.Label
    Friend WithEvents comB_dtInizio As Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As Windows.Forms.DateTimePicker
End Class
End Namespace
