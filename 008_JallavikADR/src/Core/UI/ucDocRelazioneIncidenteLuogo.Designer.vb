Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDocRelazioneIncidenteLuogo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocRelazioneIncidenteLuogo))
        Me.panRiquadri = New System.Windows.Forms.TableLayoutPanel()
        Me.fraRiquadro2 = New System.Windows.Forms.GroupBox()
        Me.panRiquadro2 = New System.Windows.Forms.TableLayoutPanel()
        Me.labdtEvento = New System.Windows.Forms.Label()
        Me.comdtEvento = New System.Windows.Forms.DateTimePicker()
        Me.comdtEventoOrario = New System.Windows.Forms.DateTimePicker()
        Me.labStrada = New System.Windows.Forms.Label()
        Me.cheflagLuogoAreaAbitata = New System.Windows.Forms.CheckBox()
        Me.cheflagLuogoCaricoScarico = New System.Windows.Forms.CheckBox()
        Me.cheflagLuogoStrada = New System.Windows.Forms.CheckBox()
        Me.labLuogo = New System.Windows.Forms.Label()
        Me.txtLuogo = New System.Windows.Forms.TextBox()
        Me.fraRiquadro3 = New System.Windows.Forms.GroupBox()
        Me.panRiquadro3 = New System.Windows.Forms.TableLayoutPanel()
        Me.cheflagTopografiaPendenza = New System.Windows.Forms.CheckBox()
        Me.cheflagTopografiaGalleria = New System.Windows.Forms.CheckBox()
        Me.cheflagTopografiaPonte = New System.Windows.Forms.CheckBox()
        Me.cheflagTopografiaIncrocio = New System.Windows.Forms.CheckBox()
        Me.fraRiquadro4 = New System.Windows.Forms.GroupBox()
        Me.panRiquadro4 = New System.Windows.Forms.TableLayoutPanel()
        Me.cheflagMeteoPioggia = New System.Windows.Forms.CheckBox()
        Me.cheflagMeteoNeve = New System.Windows.Forms.CheckBox()
        Me.cheflagMeteoGhiaccio = New System.Windows.Forms.CheckBox()
        Me.cheflagMeteoNebbia = New System.Windows.Forms.CheckBox()
        Me.cheflagMeteoTemporale = New System.Windows.Forms.CheckBox()
        Me.flagMeteoTempesta = New System.Windows.Forms.CheckBox()
        Me.labMeteoTemperatura = New System.Windows.Forms.Label()
        Me.txtMeteoTemperatura = New System.Windows.Forms.TextBox()
        Me.labMeteoTemperaturaC = New System.Windows.Forms.Label()
        Me.panRiquadri.SuspendLayout()
        Me.fraRiquadro2.SuspendLayout()
        Me.panRiquadro2.SuspendLayout()
        Me.fraRiquadro3.SuspendLayout()
        Me.panRiquadro3.SuspendLayout()
        Me.fraRiquadro4.SuspendLayout()
        Me.panRiquadro4.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRiquadri
        '
        resources.ApplyResources(Me.panRiquadri, "panRiquadri")
        Me.panRiquadri.Controls.Add(Me.fraRiquadro2, 0, 0)
        Me.panRiquadri.Controls.Add(Me.fraRiquadro3, 0, 1)
        Me.panRiquadri.Controls.Add(Me.fraRiquadro4, 0, 2)
        Me.panRiquadri.Name = "panRiquadri"
        '
        'fraRiquadro2
        '
        Me.fraRiquadro2.Controls.Add(Me.panRiquadro2)
        resources.ApplyResources(Me.fraRiquadro2, "fraRiquadro2")
        Me.fraRiquadro2.Name = "fraRiquadro2"
        Me.fraRiquadro2.TabStop = False
        '
        'panRiquadro2
        '
        resources.ApplyResources(Me.panRiquadro2, "panRiquadro2")
        Me.panRiquadro2.Controls.Add(Me.labdtEvento, 0, 0)
        Me.panRiquadro2.Controls.Add(Me.comdtEvento, 1, 0)
        Me.panRiquadro2.Controls.Add(Me.comdtEventoOrario, 2, 0)
        Me.panRiquadro2.Controls.Add(Me.labStrada, 0, 1)
        Me.panRiquadro2.Controls.Add(Me.cheflagLuogoAreaAbitata, 1, 1)
        Me.panRiquadro2.Controls.Add(Me.cheflagLuogoCaricoScarico, 1, 2)
        Me.panRiquadro2.Controls.Add(Me.cheflagLuogoStrada, 1, 3)
        Me.panRiquadro2.Controls.Add(Me.labLuogo, 0, 4)
        Me.panRiquadro2.Controls.Add(Me.txtLuogo, 1, 4)
        Me.panRiquadro2.Name = "panRiquadro2"
        '
        'labdtEvento
        '
        resources.ApplyResources(Me.labdtEvento, "labdtEvento")
        Me.labdtEvento.Name = "labdtEvento"
        '
        'comdtEvento
        '
        resources.ApplyResources(Me.comdtEvento, "comdtEvento")
        Me.comdtEvento.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comdtEvento.Name = "comdtEvento"
        Me.comdtEvento.Tag = "dtEvento"
        '
        'comdtEventoOrario
        '
        resources.ApplyResources(Me.comdtEventoOrario, "comdtEventoOrario")
        Me.comdtEventoOrario.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.comdtEventoOrario.Name = "comdtEventoOrario"
        Me.comdtEventoOrario.ShowUpDown = True
        Me.comdtEventoOrario.Tag = "dtEvento"
        '
        'labStrada
        '
        resources.ApplyResources(Me.labStrada, "labStrada")
        Me.labStrada.Name = "labStrada"
        Me.panRiquadro2.SetRowSpan(Me.labStrada, 3)
        '
        'cheflagLuogoAreaAbitata
        '
        resources.ApplyResources(Me.cheflagLuogoAreaAbitata, "cheflagLuogoAreaAbitata")
        Me.panRiquadro2.SetColumnSpan(Me.cheflagLuogoAreaAbitata, 2)
        Me.cheflagLuogoAreaAbitata.Name = "cheflagLuogoAreaAbitata"
        Me.cheflagLuogoAreaAbitata.Tag = "flagLuogoAreaAbitataNullable"
        Me.cheflagLuogoAreaAbitata.UseVisualStyleBackColor = True
        '
        'cheflagLuogoCaricoScarico
        '
        resources.ApplyResources(Me.cheflagLuogoCaricoScarico, "cheflagLuogoCaricoScarico")
        Me.panRiquadro2.SetColumnSpan(Me.cheflagLuogoCaricoScarico, 2)
        Me.cheflagLuogoCaricoScarico.Name = "cheflagLuogoCaricoScarico"
        Me.cheflagLuogoCaricoScarico.Tag = "flagLuogoCaricoScaricoNullable"
        Me.cheflagLuogoCaricoScarico.UseVisualStyleBackColor = True
        '
        'cheflagLuogoStrada
        '
        resources.ApplyResources(Me.cheflagLuogoStrada, "cheflagLuogoStrada")
        Me.panRiquadro2.SetColumnSpan(Me.cheflagLuogoStrada, 2)
        Me.cheflagLuogoStrada.Name = "cheflagLuogoStrada"
        Me.cheflagLuogoStrada.Tag = "flagLuogoStradaNullable"
        Me.cheflagLuogoStrada.UseVisualStyleBackColor = True
        '
        'labLuogo
        '
        resources.ApplyResources(Me.labLuogo, "labLuogo")
        Me.labLuogo.Name = "labLuogo"
        '
        'txtLuogo
        '
        Me.panRiquadro2.SetColumnSpan(Me.txtLuogo, 2)
        resources.ApplyResources(Me.txtLuogo, "txtLuogo")
        Me.txtLuogo.Name = "txtLuogo"
        Me.txtLuogo.Tag = "Luogo"
        '
        'fraRiquadro3
        '
        resources.ApplyResources(Me.fraRiquadro3, "fraRiquadro3")
        Me.fraRiquadro3.Controls.Add(Me.panRiquadro3)
        Me.fraRiquadro3.Name = "fraRiquadro3"
        Me.fraRiquadro3.TabStop = False
        '
        'panRiquadro3
        '
        resources.ApplyResources(Me.panRiquadro3, "panRiquadro3")
        Me.panRiquadro3.Controls.Add(Me.cheflagTopografiaPendenza, 0, 0)
        Me.panRiquadro3.Controls.Add(Me.cheflagTopografiaGalleria, 0, 1)
        Me.panRiquadro3.Controls.Add(Me.cheflagTopografiaPonte, 0, 2)
        Me.panRiquadro3.Controls.Add(Me.cheflagTopografiaIncrocio, 0, 3)
        Me.panRiquadro3.Name = "panRiquadro3"
        '
        'cheflagTopografiaPendenza
        '
        resources.ApplyResources(Me.cheflagTopografiaPendenza, "cheflagTopografiaPendenza")
        Me.cheflagTopografiaPendenza.Name = "cheflagTopografiaPendenza"
        Me.cheflagTopografiaPendenza.Tag = "flagTopografiaPendenzaNullable"
        Me.cheflagTopografiaPendenza.UseVisualStyleBackColor = True
        '
        'cheflagTopografiaGalleria
        '
        resources.ApplyResources(Me.cheflagTopografiaGalleria, "cheflagTopografiaGalleria")
        Me.cheflagTopografiaGalleria.Name = "cheflagTopografiaGalleria"
        Me.cheflagTopografiaGalleria.Tag = "flagTopografiaGalleriaNullable"
        Me.cheflagTopografiaGalleria.UseVisualStyleBackColor = True
        '
        'cheflagTopografiaPonte
        '
        resources.ApplyResources(Me.cheflagTopografiaPonte, "cheflagTopografiaPonte")
        Me.cheflagTopografiaPonte.Name = "cheflagTopografiaPonte"
        Me.cheflagTopografiaPonte.Tag = "flagTopografiaPonteNullable"
        Me.cheflagTopografiaPonte.UseVisualStyleBackColor = True
        '
        'cheflagTopografiaIncrocio
        '
        resources.ApplyResources(Me.cheflagTopografiaIncrocio, "cheflagTopografiaIncrocio")
        Me.cheflagTopografiaIncrocio.Name = "cheflagTopografiaIncrocio"
        Me.cheflagTopografiaIncrocio.Tag = "flagTopografiaIncrocioNullable"
        Me.cheflagTopografiaIncrocio.UseVisualStyleBackColor = True
        '
        'fraRiquadro4
        '
        resources.ApplyResources(Me.fraRiquadro4, "fraRiquadro4")
        Me.fraRiquadro4.Controls.Add(Me.panRiquadro4)
        Me.fraRiquadro4.Name = "fraRiquadro4"
        Me.fraRiquadro4.TabStop = False
        '
        'panRiquadro4
        '
        resources.ApplyResources(Me.panRiquadro4, "panRiquadro4")
        Me.panRiquadro4.Controls.Add(Me.cheflagMeteoPioggia, 0, 0)
        Me.panRiquadro4.Controls.Add(Me.cheflagMeteoNeve, 0, 1)
        Me.panRiquadro4.Controls.Add(Me.cheflagMeteoGhiaccio, 0, 2)
        Me.panRiquadro4.Controls.Add(Me.cheflagMeteoNebbia, 0, 3)
        Me.panRiquadro4.Controls.Add(Me.cheflagMeteoTemporale, 0, 4)
        Me.panRiquadro4.Controls.Add(Me.flagMeteoTempesta, 0, 5)
        Me.panRiquadro4.Controls.Add(Me.labMeteoTemperatura, 0, 6)
        Me.panRiquadro4.Controls.Add(Me.txtMeteoTemperatura, 1, 6)
        Me.panRiquadro4.Controls.Add(Me.labMeteoTemperaturaC, 2, 6)
        Me.panRiquadro4.Name = "panRiquadro4"
        '
        'cheflagMeteoPioggia
        '
        resources.ApplyResources(Me.cheflagMeteoPioggia, "cheflagMeteoPioggia")
        Me.panRiquadro4.SetColumnSpan(Me.cheflagMeteoPioggia, 3)
        Me.cheflagMeteoPioggia.Name = "cheflagMeteoPioggia"
        Me.cheflagMeteoPioggia.Tag = "flagMeteoPioggiaNullable"
        Me.cheflagMeteoPioggia.UseVisualStyleBackColor = True
        '
        'cheflagMeteoNeve
        '
        resources.ApplyResources(Me.cheflagMeteoNeve, "cheflagMeteoNeve")
        Me.panRiquadro4.SetColumnSpan(Me.cheflagMeteoNeve, 3)
        Me.cheflagMeteoNeve.Name = "cheflagMeteoNeve"
        Me.cheflagMeteoNeve.Tag = "flagMeteoNeveNullable"
        Me.cheflagMeteoNeve.UseVisualStyleBackColor = True
        '
        'cheflagMeteoGhiaccio
        '
        resources.ApplyResources(Me.cheflagMeteoGhiaccio, "cheflagMeteoGhiaccio")
        Me.panRiquadro4.SetColumnSpan(Me.cheflagMeteoGhiaccio, 3)
        Me.cheflagMeteoGhiaccio.Name = "cheflagMeteoGhiaccio"
        Me.cheflagMeteoGhiaccio.Tag = "flagMeteoGhiaccioNullable"
        Me.cheflagMeteoGhiaccio.UseVisualStyleBackColor = True
        '
        'cheflagMeteoNebbia
        '
        resources.ApplyResources(Me.cheflagMeteoNebbia, "cheflagMeteoNebbia")
        Me.panRiquadro4.SetColumnSpan(Me.cheflagMeteoNebbia, 3)
        Me.cheflagMeteoNebbia.Name = "cheflagMeteoNebbia"
        Me.cheflagMeteoNebbia.Tag = "flagMeteoNebbiaNullable"
        Me.cheflagMeteoNebbia.UseVisualStyleBackColor = True
        '
        'cheflagMeteoTemporale
        '
        resources.ApplyResources(Me.cheflagMeteoTemporale, "cheflagMeteoTemporale")
        Me.panRiquadro4.SetColumnSpan(Me.cheflagMeteoTemporale, 3)
        Me.cheflagMeteoTemporale.Name = "cheflagMeteoTemporale"
        Me.cheflagMeteoTemporale.Tag = "flagMeteoTemporaleNullable"
        Me.cheflagMeteoTemporale.UseVisualStyleBackColor = True
        '
        'flagMeteoTempesta
        '
        resources.ApplyResources(Me.flagMeteoTempesta, "flagMeteoTempesta")
        Me.panRiquadro4.SetColumnSpan(Me.flagMeteoTempesta, 3)
        Me.flagMeteoTempesta.Name = "flagMeteoTempesta"
        Me.flagMeteoTempesta.Tag = "flagMeteoTempestaNullable"
        Me.flagMeteoTempesta.UseVisualStyleBackColor = True
        '
        'labMeteoTemperatura
        '
        resources.ApplyResources(Me.labMeteoTemperatura, "labMeteoTemperatura")
        Me.labMeteoTemperatura.Name = "labMeteoTemperatura"
        '
        'txtMeteoTemperatura
        '
        resources.ApplyResources(Me.txtMeteoTemperatura, "txtMeteoTemperatura")
        Me.txtMeteoTemperatura.Name = "txtMeteoTemperatura"
        Me.txtMeteoTemperatura.Tag = "MeteoTemperatura"
        '
        'labMeteoTemperaturaC
        '
        resources.ApplyResources(Me.labMeteoTemperaturaC, "labMeteoTemperaturaC")
        Me.labMeteoTemperaturaC.Name = "labMeteoTemperaturaC"
        '
        'ucDocRelazioneIncidenteLuogo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panRiquadri)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "ucDocRelazioneIncidenteLuogo"
        Me.panRiquadri.ResumeLayout(False)
        Me.panRiquadri.PerformLayout()
        Me.fraRiquadro2.ResumeLayout(False)
        Me.panRiquadro2.ResumeLayout(False)
        Me.panRiquadro2.PerformLayout()
        Me.fraRiquadro3.ResumeLayout(False)
        Me.fraRiquadro3.PerformLayout()
        Me.panRiquadro3.ResumeLayout(False)
        Me.panRiquadro3.PerformLayout()
        Me.fraRiquadro4.ResumeLayout(False)
        Me.fraRiquadro4.PerformLayout()
        Me.panRiquadro4.ResumeLayout(False)
        Me.panRiquadro4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panRiquadri As TableLayoutPanel
    Friend WithEvents fraRiquadro2 As GroupBox
    Friend WithEvents fraRiquadro3 As GroupBox
    Friend WithEvents fraRiquadro4 As GroupBox
    Friend WithEvents panRiquadro2 As TableLayoutPanel
    Friend WithEvents labdtEvento As Label
    Friend WithEvents comdtEvento As DateTimePicker
    Friend WithEvents labStrada As Label
    Friend WithEvents cheflagLuogoAreaAbitata As CheckBox
    Friend WithEvents cheflagLuogoCaricoScarico As CheckBox
    Friend WithEvents cheflagLuogoStrada As CheckBox
    Friend WithEvents labLuogo As Label
    Friend WithEvents txtLuogo As TextBox
    Friend WithEvents panRiquadro3 As TableLayoutPanel
    Friend WithEvents cheflagTopografiaPendenza As CheckBox
    Friend WithEvents cheflagTopografiaGalleria As CheckBox
    Friend WithEvents cheflagTopografiaPonte As CheckBox
    Friend WithEvents cheflagTopografiaIncrocio As CheckBox
    Friend WithEvents panRiquadro4 As TableLayoutPanel
    Friend WithEvents cheflagMeteoPioggia As CheckBox
    Friend WithEvents cheflagMeteoNeve As CheckBox
    Friend WithEvents cheflagMeteoGhiaccio As CheckBox
    Friend WithEvents cheflagMeteoNebbia As CheckBox
    Friend WithEvents cheflagMeteoTemporale As CheckBox
    Friend WithEvents labMeteoTemperatura As Label
    Friend WithEvents txtMeteoTemperatura As TextBox
    Friend WithEvents flagMeteoTempesta As CheckBox
    Friend WithEvents labMeteoTemperaturaC As Label
    Friend WithEvents comdtEventoOrario As DateTimePicker
End Class
End Namespace
