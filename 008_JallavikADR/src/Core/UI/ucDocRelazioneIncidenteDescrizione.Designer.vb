Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDocRelazioneIncidenteDescrizione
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocRelazioneIncidenteDescrizione))
        Me.panRiquadri = New System.Windows.Forms.TableLayoutPanel()
        Me.fraDescrizione = New System.Windows.Forms.GroupBox()
        Me.panDescrizione = New System.Windows.Forms.TableLayoutPanel()
        Me.cheflagEventoUscitaStrada = New System.Windows.Forms.CheckBox()
        Me.cheflagEventoCollisione = New System.Windows.Forms.CheckBox()
        Me.cheflagEventoCapovolgimento = New System.Windows.Forms.CheckBox()
        Me.cheflagEventoIncendio = New System.Windows.Forms.CheckBox()
        Me.cheflagEventoEsplosione = New System.Windows.Forms.CheckBox()
        Me.cheflagEventoPerdita = New System.Windows.Forms.CheckBox()
        Me.cheflagEventoDifettoTecnico = New System.Windows.Forms.CheckBox()
        Me.labEvento = New System.Windows.Forms.Label()
        Me.txtEvento = New System.Windows.Forms.TextBox()
        Me.panRiquadri.SuspendLayout()
        Me.fraDescrizione.SuspendLayout()
        Me.panDescrizione.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRiquadri
        '
        resources.ApplyResources(Me.panRiquadri, "panRiquadri")
        Me.panRiquadri.Controls.Add(Me.fraDescrizione, 0, 0)
        Me.panRiquadri.Name = "panRiquadri"
        '
        'fraDescrizione
        '
        Me.fraDescrizione.Controls.Add(Me.panDescrizione)
        resources.ApplyResources(Me.fraDescrizione, "fraDescrizione")
        Me.fraDescrizione.Name = "fraDescrizione"
        Me.fraDescrizione.TabStop = False
        '
        'panDescrizione
        '
        resources.ApplyResources(Me.panDescrizione, "panDescrizione")
        Me.panDescrizione.Controls.Add(Me.cheflagEventoUscitaStrada, 0, 0)
        Me.panDescrizione.Controls.Add(Me.cheflagEventoCollisione, 0, 1)
        Me.panDescrizione.Controls.Add(Me.cheflagEventoCapovolgimento, 0, 2)
        Me.panDescrizione.Controls.Add(Me.cheflagEventoIncendio, 0, 3)
        Me.panDescrizione.Controls.Add(Me.cheflagEventoEsplosione, 0, 4)
        Me.panDescrizione.Controls.Add(Me.cheflagEventoPerdita, 0, 5)
        Me.panDescrizione.Controls.Add(Me.cheflagEventoDifettoTecnico, 0, 6)
        Me.panDescrizione.Controls.Add(Me.labEvento, 0, 7)
        Me.panDescrizione.Controls.Add(Me.txtEvento, 0, 8)
        Me.panDescrizione.Name = "panDescrizione"
        '
        'cheflagEventoUscitaStrada
        '
        resources.ApplyResources(Me.cheflagEventoUscitaStrada, "cheflagEventoUscitaStrada")
        Me.cheflagEventoUscitaStrada.Name = "cheflagEventoUscitaStrada"
        Me.cheflagEventoUscitaStrada.Tag = "flagEventoUscitaStradaNullable"
        Me.cheflagEventoUscitaStrada.UseVisualStyleBackColor = True
        '
        'cheflagEventoCollisione
        '
        resources.ApplyResources(Me.cheflagEventoCollisione, "cheflagEventoCollisione")
        Me.cheflagEventoCollisione.Name = "cheflagEventoCollisione"
        Me.cheflagEventoCollisione.Tag = "flagEventoCollisioneNullable"
        Me.cheflagEventoCollisione.UseVisualStyleBackColor = True
        '
        'cheflagEventoCapovolgimento
        '
        resources.ApplyResources(Me.cheflagEventoCapovolgimento, "cheflagEventoCapovolgimento")
        Me.cheflagEventoCapovolgimento.Name = "cheflagEventoCapovolgimento"
        Me.cheflagEventoCapovolgimento.Tag = "flagEventoCapovolgimentoNullable"
        Me.cheflagEventoCapovolgimento.UseVisualStyleBackColor = True
        '
        'cheflagEventoIncendio
        '
        resources.ApplyResources(Me.cheflagEventoIncendio, "cheflagEventoIncendio")
        Me.cheflagEventoIncendio.Name = "cheflagEventoIncendio"
        Me.cheflagEventoIncendio.Tag = "flagEventoIncendioNullable"
        Me.cheflagEventoIncendio.UseVisualStyleBackColor = True
        '
        'cheflagEventoEsplosione
        '
        resources.ApplyResources(Me.cheflagEventoEsplosione, "cheflagEventoEsplosione")
        Me.cheflagEventoEsplosione.Name = "cheflagEventoEsplosione"
        Me.cheflagEventoEsplosione.Tag = "flagEventoEsplosioneNullable"
        Me.cheflagEventoEsplosione.UseVisualStyleBackColor = True
        '
        'cheflagEventoPerdita
        '
        resources.ApplyResources(Me.cheflagEventoPerdita, "cheflagEventoPerdita")
        Me.cheflagEventoPerdita.Name = "cheflagEventoPerdita"
        Me.cheflagEventoPerdita.Tag = "flagEventoPerditaNullable"
        Me.cheflagEventoPerdita.UseVisualStyleBackColor = True
        '
        'cheflagEventoDifettoTecnico
        '
        resources.ApplyResources(Me.cheflagEventoDifettoTecnico, "cheflagEventoDifettoTecnico")
        Me.cheflagEventoDifettoTecnico.Name = "cheflagEventoDifettoTecnico"
        Me.cheflagEventoDifettoTecnico.Tag = "flagEventoDifettoTecnicoNullable"
        Me.cheflagEventoDifettoTecnico.UseVisualStyleBackColor = True
        '
        'labEvento
        '
        resources.ApplyResources(Me.labEvento, "labEvento")
        Me.labEvento.Name = "labEvento"
        '
        'txtEvento
        '
        resources.ApplyResources(Me.txtEvento, "txtEvento")
        Me.txtEvento.Name = "txtEvento"
        Me.txtEvento.Tag = "Evento"
        '
        'ucDocRelazioneIncidenteDescrizione
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panRiquadri)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "ucDocRelazioneIncidenteDescrizione"
        Me.panRiquadri.ResumeLayout(False)
        Me.fraDescrizione.ResumeLayout(False)
        Me.panDescrizione.ResumeLayout(False)
        Me.panDescrizione.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panRiquadri As TableLayoutPanel
    Friend WithEvents fraDescrizione As GroupBox
    Friend WithEvents panDescrizione As TableLayoutPanel
    Friend WithEvents cheflagEventoUscitaStrada As CheckBox
    Friend WithEvents cheflagEventoCollisione As CheckBox
    Friend WithEvents cheflagEventoCapovolgimento As CheckBox
    Friend WithEvents cheflagEventoIncendio As CheckBox
    Friend WithEvents cheflagEventoEsplosione As CheckBox
    Friend WithEvents cheflagEventoPerdita As CheckBox
    Friend WithEvents cheflagEventoDifettoTecnico As CheckBox
    Friend WithEvents labEvento As Label
    Friend WithEvents txtEvento As TextBox
End Class
End Namespace
