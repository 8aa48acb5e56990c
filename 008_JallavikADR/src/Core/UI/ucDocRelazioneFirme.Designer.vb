Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDocRelazioneFirme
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocRelazioneFirme))
        Me.panRiquadri = New System.Windows.Forms.TableLayoutPanel()
        Me.fraRiquadro1 = New System.Windows.Forms.GroupBox()
        Me.panRiquadro1 = New System.Windows.Forms.TableLayoutPanel()
        Me.labB_Nominativo = New System.Windows.Forms.Label()
        Me.txtB_Nominativo = New System.Windows.Forms.TextBox()
        Me.labB_dtInizioMandato = New System.Windows.Forms.Label()
        Me.comB_dtInizioMandato = New System.Windows.Forms.DateTimePicker()
        Me.labB_CFP = New System.Windows.Forms.Label()
        Me.txtB_CFP = New System.Windows.Forms.TextBox()
        Me.labB_CFPRilasciato = New System.Windows.Forms.Label()
        Me.txtB_CFPRilasciato = New System.Windows.Forms.TextBox()
        Me.labB_dtInizio = New System.Windows.Forms.Label()
        Me.comB_dtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labB_dtScadenza = New System.Windows.Forms.Label()
        Me.comB_dtScadenza = New System.Windows.Forms.DateTimePicker()
        Me.fraRiquadro2 = New System.Windows.Forms.GroupBox()
        Me.panRiquadro2 = New System.Windows.Forms.TableLayoutPanel()
        Me.labDoc_CI = New System.Windows.Forms.Label()
        Me.txtDoc_CI = New System.Windows.Forms.TextBox()
        Me.labDoc_Revisione = New System.Windows.Forms.Label()
        Me.txtDoc_Revisione = New System.Windows.Forms.TextBox()
        Me.labDoc_dtDoc = New System.Windows.Forms.Label()
        Me.comDoc_dtDoc = New System.Windows.Forms.DateTimePicker()
        Me.labC_dtInizio = New System.Windows.Forms.Label()
        Me.comC_dtInizio = New System.Windows.Forms.DateTimePicker()
        Me.comC_dtFine = New System.Windows.Forms.DateTimePicker()
        Me.labC_dtScadenza = New System.Windows.Forms.Label()
        Me.comC_dtScadenza = New System.Windows.Forms.DateTimePicker()
        Me.fraRiquadro3 = New System.Windows.Forms.GroupBox()
        Me.panRiquadro3 = New System.Windows.Forms.TableLayoutPanel()
        Me.labC_ConsegnaDirezione = New System.Windows.Forms.Label()
        Me.comC_dtConsegnaDirezione = New System.Windows.Forms.DateTimePicker()
        Me.labC_dtRicevuta = New System.Windows.Forms.Label()
        Me.comC_dtRicevuta = New System.Windows.Forms.DateTimePicker()
        Me.cheflagConsegnaImpresa = New System.Windows.Forms.CheckBox()
        Me.cheflagConsegnaAutorita = New System.Windows.Forms.CheckBox()
        Me.labMezzoConsegna = New System.Windows.Forms.Label()
        Me.txtMezzoConsegna = New System.Windows.Forms.TextBox()
        Me.labNoteConsegna = New System.Windows.Forms.Label()
        Me.txtNoteConsegna = New System.Windows.Forms.TextBox()
        Me.panRiquadri.SuspendLayout()
        Me.fraRiquadro1.SuspendLayout()
        Me.panRiquadro1.SuspendLayout()
        Me.fraRiquadro2.SuspendLayout()
        Me.panRiquadro2.SuspendLayout()
        Me.fraRiquadro3.SuspendLayout()
        Me.panRiquadro3.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRiquadri
        '
        resources.ApplyResources(Me.panRiquadri, "panRiquadri")
        Me.panRiquadri.Controls.Add(Me.fraRiquadro1, 0, 0)
        Me.panRiquadri.Controls.Add(Me.fraRiquadro2, 0, 1)
        Me.panRiquadri.Controls.Add(Me.fraRiquadro3, 0, 2)
        Me.panRiquadri.Name = "panRiquadri"
        '
        'fraRiquadro1
        '
        resources.ApplyResources(Me.fraRiquadro1, "fraRiquadro1")
        Me.fraRiquadro1.Controls.Add(Me.panRiquadro1)
        Me.fraRiquadro1.Name = "fraRiquadro1"
        Me.fraRiquadro1.TabStop = False
        '
        'panRiquadro1
        '
        resources.ApplyResources(Me.panRiquadro1, "panRiquadro1")
        Me.panRiquadro1.Controls.Add(Me.labB_Nominativo, 0, 0)
        Me.panRiquadro1.Controls.Add(Me.txtB_Nominativo, 1, 0)
        Me.panRiquadro1.Controls.Add(Me.labB_dtInizioMandato, 0, 1)
        Me.panRiquadro1.Controls.Add(Me.comB_dtInizioMandato, 1, 1)
        Me.panRiquadro1.Controls.Add(Me.labB_CFP, 0, 2)
        Me.panRiquadro1.Controls.Add(Me.txtB_CFP, 1, 2)
        Me.panRiquadro1.Controls.Add(Me.labB_CFPRilasciato, 0, 3)
        Me.panRiquadro1.Controls.Add(Me.txtB_CFPRilasciato, 1, 3)
        Me.panRiquadro1.Controls.Add(Me.labB_dtInizio, 0, 4)
        Me.panRiquadro1.Controls.Add(Me.comB_dtInizio, 1, 4)
        Me.panRiquadro1.Controls.Add(Me.labB_dtScadenza, 0, 5)
        Me.panRiquadro1.Controls.Add(Me.comB_dtScadenza, 1, 5)
        Me.panRiquadro1.Name = "panRiquadro1"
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
        'labB_dtInizioMandato
        '
        resources.ApplyResources(Me.labB_dtInizioMandato, "labB_dtInizioMandato")
        Me.labB_dtInizioMandato.Name = "labB_dtInizioMandato"
        '
        'comB_dtInizioMandato
        '
        resources.ApplyResources(Me.comB_dtInizioMandato, "comB_dtInizioMandato")
        Me.comB_dtInizioMandato.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comB_dtInizioMandato.Name = "comB_dtInizioMandato"
        Me.comB_dtInizioMandato.Tag = "B_dtInizioMandato"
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
        'labB_dtScadenza
        '
        resources.ApplyResources(Me.labB_dtScadenza, "labB_dtScadenza")
        Me.labB_dtScadenza.Name = "labB_dtScadenza"
        '
        'comB_dtScadenza
        '
        resources.ApplyResources(Me.comB_dtScadenza, "comB_dtScadenza")
        Me.comB_dtScadenza.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comB_dtScadenza.Name = "comB_dtScadenza"
        Me.comB_dtScadenza.Tag = "B_dtScadenza"
        '
        'fraRiquadro2
        '
        resources.ApplyResources(Me.fraRiquadro2, "fraRiquadro2")
        Me.fraRiquadro2.Controls.Add(Me.panRiquadro2)
        Me.fraRiquadro2.Name = "fraRiquadro2"
        Me.fraRiquadro2.TabStop = False
        '
        'panRiquadro2
        '
        resources.ApplyResources(Me.panRiquadro2, "panRiquadro2")
        Me.panRiquadro2.Controls.Add(Me.labDoc_CI, 0, 0)
        Me.panRiquadro2.Controls.Add(Me.txtDoc_CI, 1, 0)
        Me.panRiquadro2.Controls.Add(Me.labDoc_Revisione, 0, 1)
        Me.panRiquadro2.Controls.Add(Me.txtDoc_Revisione, 1, 1)
        Me.panRiquadro2.Controls.Add(Me.labDoc_dtDoc, 0, 2)
        Me.panRiquadro2.Controls.Add(Me.comDoc_dtDoc, 1, 2)
        Me.panRiquadro2.Controls.Add(Me.labC_dtInizio, 0, 3)
        Me.panRiquadro2.Controls.Add(Me.comC_dtInizio, 1, 3)
        Me.panRiquadro2.Controls.Add(Me.comC_dtFine, 2, 3)
        Me.panRiquadro2.Controls.Add(Me.labC_dtScadenza, 0, 4)
        Me.panRiquadro2.Controls.Add(Me.comC_dtScadenza, 2, 4)
        Me.panRiquadro2.Name = "panRiquadro2"
        '
        'labDoc_CI
        '
        resources.ApplyResources(Me.labDoc_CI, "labDoc_CI")
        Me.labDoc_CI.Name = "labDoc_CI"
        '
        'txtDoc_CI
        '
        Me.panRiquadro2.SetColumnSpan(Me.txtDoc_CI, 2)
        resources.ApplyResources(Me.txtDoc_CI, "txtDoc_CI")
        Me.txtDoc_CI.Name = "txtDoc_CI"
        Me.txtDoc_CI.Tag = "Doc.CI"
        '
        'labDoc_Revisione
        '
        resources.ApplyResources(Me.labDoc_Revisione, "labDoc_Revisione")
        Me.labDoc_Revisione.Name = "labDoc_Revisione"
        '
        'txtDoc_Revisione
        '
        Me.panRiquadro2.SetColumnSpan(Me.txtDoc_Revisione, 2)
        resources.ApplyResources(Me.txtDoc_Revisione, "txtDoc_Revisione")
        Me.txtDoc_Revisione.Name = "txtDoc_Revisione"
        Me.txtDoc_Revisione.Tag = "Doc.Revisione"
        '
        'labDoc_dtDoc
        '
        resources.ApplyResources(Me.labDoc_dtDoc, "labDoc_dtDoc")
        Me.labDoc_dtDoc.Name = "labDoc_dtDoc"
        '
        'comDoc_dtDoc
        '
        Me.panRiquadro2.SetColumnSpan(Me.comDoc_dtDoc, 2)
        resources.ApplyResources(Me.comDoc_dtDoc, "comDoc_dtDoc")
        Me.comDoc_dtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDoc_dtDoc.Name = "comDoc_dtDoc"
        Me.comDoc_dtDoc.Tag = "Doc.dtDoc"
        '
        'labC_dtInizio
        '
        resources.ApplyResources(Me.labC_dtInizio, "labC_dtInizio")
        Me.labC_dtInizio.Name = "labC_dtInizio"
        '
        'comC_dtInizio
        '
        resources.ApplyResources(Me.comC_dtInizio, "comC_dtInizio")
        Me.comC_dtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comC_dtInizio.Name = "comC_dtInizio"
        Me.comC_dtInizio.Tag = "C_dtInizio"
        '
        'comC_dtFine
        '
        resources.ApplyResources(Me.comC_dtFine, "comC_dtFine")
        Me.comC_dtFine.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comC_dtFine.Name = "comC_dtFine"
        Me.comC_dtFine.Tag = "C_dtFine"
        '
        'labC_dtScadenza
        '
        resources.ApplyResources(Me.labC_dtScadenza, "labC_dtScadenza")
        Me.panRiquadro2.SetColumnSpan(Me.labC_dtScadenza, 2)
        Me.labC_dtScadenza.Name = "labC_dtScadenza"
        '
        'comC_dtScadenza
        '
        resources.ApplyResources(Me.comC_dtScadenza, "comC_dtScadenza")
        Me.comC_dtScadenza.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comC_dtScadenza.Name = "comC_dtScadenza"
        Me.comC_dtScadenza.Tag = "C_dtScadenza"
        '
        'fraRiquadro3
        '
        Me.fraRiquadro3.Controls.Add(Me.panRiquadro3)
        resources.ApplyResources(Me.fraRiquadro3, "fraRiquadro3")
        Me.fraRiquadro3.Name = "fraRiquadro3"
        Me.fraRiquadro3.TabStop = False
        '
        'panRiquadro3
        '
        resources.ApplyResources(Me.panRiquadro3, "panRiquadro3")
        Me.panRiquadro3.Controls.Add(Me.labC_ConsegnaDirezione, 0, 0)
        Me.panRiquadro3.Controls.Add(Me.comC_dtConsegnaDirezione, 1, 0)
        Me.panRiquadro3.Controls.Add(Me.labC_dtRicevuta, 0, 1)
        Me.panRiquadro3.Controls.Add(Me.comC_dtRicevuta, 1, 1)
        Me.panRiquadro3.Controls.Add(Me.cheflagConsegnaImpresa, 1, 2)
        Me.panRiquadro3.Controls.Add(Me.cheflagConsegnaAutorita, 1, 3)
        Me.panRiquadro3.Controls.Add(Me.labMezzoConsegna, 0, 4)
        Me.panRiquadro3.Controls.Add(Me.txtMezzoConsegna, 1, 4)
        Me.panRiquadro3.Controls.Add(Me.labNoteConsegna, 0, 5)
        Me.panRiquadro3.Controls.Add(Me.txtNoteConsegna, 1, 5)
        Me.panRiquadro3.Name = "panRiquadro3"
        '
        'labC_ConsegnaDirezione
        '
        resources.ApplyResources(Me.labC_ConsegnaDirezione, "labC_ConsegnaDirezione")
        Me.labC_ConsegnaDirezione.Name = "labC_ConsegnaDirezione"
        '
        'comC_dtConsegnaDirezione
        '
        resources.ApplyResources(Me.comC_dtConsegnaDirezione, "comC_dtConsegnaDirezione")
        Me.comC_dtConsegnaDirezione.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comC_dtConsegnaDirezione.Name = "comC_dtConsegnaDirezione"
        Me.comC_dtConsegnaDirezione.Tag = "C_dtConsegnaDirezione"
        '
        'labC_dtRicevuta
        '
        resources.ApplyResources(Me.labC_dtRicevuta, "labC_dtRicevuta")
        Me.labC_dtRicevuta.Name = "labC_dtRicevuta"
        '
        'comC_dtRicevuta
        '
        resources.ApplyResources(Me.comC_dtRicevuta, "comC_dtRicevuta")
        Me.comC_dtRicevuta.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comC_dtRicevuta.Name = "comC_dtRicevuta"
        Me.comC_dtRicevuta.Tag = "C_dtRicevuta"
        '
        'cheflagConsegnaImpresa
        '
        resources.ApplyResources(Me.cheflagConsegnaImpresa, "cheflagConsegnaImpresa")
        Me.cheflagConsegnaImpresa.Name = "cheflagConsegnaImpresa"
        Me.cheflagConsegnaImpresa.Tag = "flagConsegnaImpresaNullable"
        Me.cheflagConsegnaImpresa.UseVisualStyleBackColor = True
        '
        'cheflagConsegnaAutorita
        '
        resources.ApplyResources(Me.cheflagConsegnaAutorita, "cheflagConsegnaAutorita")
        Me.cheflagConsegnaAutorita.Name = "cheflagConsegnaAutorita"
        Me.cheflagConsegnaAutorita.Tag = "flagConsegnaAutoritaNullable"
        Me.cheflagConsegnaAutorita.UseVisualStyleBackColor = True
        '
        'labMezzoConsegna
        '
        resources.ApplyResources(Me.labMezzoConsegna, "labMezzoConsegna")
        Me.labMezzoConsegna.Name = "labMezzoConsegna"
        '
        'txtMezzoConsegna
        '
        resources.ApplyResources(Me.txtMezzoConsegna, "txtMezzoConsegna")
        Me.txtMezzoConsegna.Name = "txtMezzoConsegna"
        Me.txtMezzoConsegna.Tag = "MezzoConsegna"
        '
        'labNoteConsegna
        '
        resources.ApplyResources(Me.labNoteConsegna, "labNoteConsegna")
        Me.labNoteConsegna.Name = "labNoteConsegna"
        '
        'txtNoteConsegna
        '
        resources.ApplyResources(Me.txtNoteConsegna, "txtNoteConsegna")
        Me.txtNoteConsegna.Name = "txtNoteConsegna"
        Me.txtNoteConsegna.Tag = "NoteConsegna"
        '
        'ucDocRelazioneFirme
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panRiquadri)
        Me.MinimumSize = New System.Drawing.Size(100, 105)
        Me.Name = "ucDocRelazioneFirme"
        Me.panRiquadri.ResumeLayout(False)
        Me.panRiquadri.PerformLayout()
        Me.fraRiquadro1.ResumeLayout(False)
        Me.fraRiquadro1.PerformLayout()
        Me.panRiquadro1.ResumeLayout(False)
        Me.panRiquadro1.PerformLayout()
        Me.fraRiquadro2.ResumeLayout(False)
        Me.fraRiquadro2.PerformLayout()
        Me.panRiquadro2.ResumeLayout(False)
        Me.panRiquadro2.PerformLayout()
        Me.fraRiquadro3.ResumeLayout(False)
        Me.panRiquadro3.ResumeLayout(False)
        Me.panRiquadro3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panRiquadri As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fraRiquadro1 As System.Windows.Forms.GroupBox
    Friend WithEvents panRiquadro1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labB_Nominativo As System.Windows.Forms.Label
    Friend WithEvents txtB_Nominativo As System.Windows.Forms.TextBox
    Friend WithEvents labB_dtInizioMandato As System.Windows.Forms.Label
    Friend WithEvents labB_CFP As System.Windows.Forms.Label
    Friend WithEvents txtB_CFP As System.Windows.Forms.TextBox
    Friend WithEvents labB_CFPRilasciato As System.Windows.Forms.Label
    Friend WithEvents txtB_CFPRilasciato As System.Windows.Forms.TextBox
    Friend WithEvents fraRiquadro2 As System.Windows.Forms.GroupBox
    Friend WithEvents labNoteConsegna As System.Windows.Forms.Label
    Friend WithEvents txtNoteConsegna As System.Windows.Forms.TextBox
    Friend WithEvents cheflagConsegnaImpresa As System.Windows.Forms.CheckBox
    Friend WithEvents fraRiquadro3 As System.Windows.Forms.GroupBox
    Friend WithEvents panRiquadro3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labC_dtRicevuta As System.Windows.Forms.Label
    Friend WithEvents comB_dtInizioMandato As System.Windows.Forms.DateTimePicker
    Friend WithEvents comC_dtRicevuta As System.Windows.Forms.DateTimePicker
    Friend WithEvents labB_dtScadenza As System.Windows.Forms.Label
    Friend WithEvents comB_dtScadenza As System.Windows.Forms.DateTimePicker
    Friend WithEvents labC_ConsegnaDirezione As System.Windows.Forms.Label
    Friend WithEvents labMezzoConsegna As System.Windows.Forms.Label
    Friend WithEvents txtMezzoConsegna As System.Windows.Forms.TextBox
    Friend WithEvents comC_dtConsegnaDirezione As System.Windows.Forms.DateTimePicker
    Friend WithEvents cheflagConsegnaAutorita As System.Windows.Forms.CheckBox
    Friend WithEvents labB_dtInizio As System.Windows.Forms.Label
    Friend WithEvents comB_dtInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents panRiquadro2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDoc_CI As System.Windows.Forms.Label
    Friend WithEvents txtDoc_CI As System.Windows.Forms.TextBox
    Friend WithEvents labDoc_Revisione As System.Windows.Forms.Label
    Friend WithEvents txtDoc_Revisione As System.Windows.Forms.TextBox
    Friend WithEvents labDoc_dtDoc As System.Windows.Forms.Label
    Friend WithEvents comDoc_dtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents labC_dtInizio As System.Windows.Forms.Label
    Friend WithEvents comC_dtInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents comC_dtFine As System.Windows.Forms.DateTimePicker
    Friend WithEvents labC_dtScadenza As System.Windows.Forms.Label
    Friend WithEvents comC_dtScadenza As System.Windows.Forms.DateTimePicker
End Class
End Namespace
