Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Sharp

Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucDocRelazioneIncidenteCauseConseguenze
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.panRiquadri = New System.Windows.Forms.TableLayoutPanel()
        Me.fraCausa = New System.Windows.Forms.GroupBox()
        Me.panCausa = New System.Windows.Forms.TableLayoutPanel()
        Me.cheflagCausaDifettoTecnico = New System.Windows.Forms.CheckBox()
        Me.cheflagCausaStivaggio = New System.Windows.Forms.CheckBox()
        Me.cheflagCausaEsercizio = New System.Windows.Forms.CheckBox()
        Me.labCausa = New System.Windows.Forms.Label()
        Me.txtCausa = New System.Windows.Forms.TextBox()
        Me.fraConseguenze = New System.Windows.Forms.GroupBox()
        Me.panConseguenze = New System.Windows.Forms.TableLayoutPanel()
        Me.labConseguenze1 = New System.Windows.Forms.Label()
        Me.panConseguenze1 = New System.Windows.Forms.TableLayoutPanel()
        Me.labConseguenzeMorti = New System.Windows.Forms.Label()
        Me.txtConseguenzeMorti = New System.Windows.Forms.TextBox()
        Me.labConseguenzeFeriti = New System.Windows.Forms.Label()
        Me.txtConseguenzeFeriti = New System.Windows.Forms.TextBox()
        Me.labConseguenze2 = New System.Windows.Forms.Label()
        Me.panConseguenze2 = New System.Windows.Forms.TableLayoutPanel()
        Me.opiflagConseguenzePerditaSi = New System.Windows.Forms.RadioButton()
        Me.opiflagConseguenzePerditaNo = New System.Windows.Forms.RadioButton()
        Me.cheflagConseguenzePerditaImminente = New System.Windows.Forms.CheckBox()
        Me.labConseguenze3 = New System.Windows.Forms.Label()
        Me.panConseguenze3 = New System.Windows.Forms.TableLayoutPanel()
        Me.opiflagConseguenzeDanniMateriali1 = New System.Windows.Forms.RadioButton()
        Me.opiflagConseguenzeDanniMateriali2 = New System.Windows.Forms.RadioButton()
        Me.labConseguenze4 = New System.Windows.Forms.Label()
        Me.panConseguenze4 = New System.Windows.Forms.TableLayoutPanel()
        Me.opiflagConseguenzeAutoritaSi = New System.Windows.Forms.RadioButton()
        Me.opiflagConseguenzeAutoritaNo = New System.Windows.Forms.RadioButton()
        Me.cheflagConseguenzeEvacuazione = New System.Windows.Forms.CheckBox()
        Me.cheflagConseguenzeChiusura = New System.Windows.Forms.CheckBox()
        Me.panRiquadri.SuspendLayout()
        Me.fraCausa.SuspendLayout()
        Me.panCausa.SuspendLayout()
        Me.fraConseguenze.SuspendLayout()
        Me.panConseguenze.SuspendLayout()
        Me.panConseguenze1.SuspendLayout()
        Me.panConseguenze2.SuspendLayout()
        Me.panConseguenze3.SuspendLayout()
        Me.panConseguenze4.SuspendLayout()
        Me.SuspendLayout()
        '
        'panRiquadri
        '
        Me.panRiquadri.ColumnCount = 1
        Me.panRiquadri.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiquadri.Controls.Add(Me.fraCausa, 0, 0)
        Me.panRiquadri.Controls.Add(Me.fraConseguenze, 0, 1)
        Me.panRiquadri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRiquadri.Location = New System.Drawing.Point(0, 0)
        Me.panRiquadri.Name = "panRiquadri"
        Me.panRiquadri.RowCount = 2
        Me.panRiquadri.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiquadri.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiquadri.Size = New System.Drawing.Size(600, 600)
        Me.panRiquadri.TabIndex = 0
        '
        'fraCausa
        '
        Me.fraCausa.Controls.Add(Me.panCausa)
        Me.fraCausa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraCausa.Location = New System.Drawing.Point(3, 3)
        Me.fraCausa.Name = "fraCausa"
        Me.fraCausa.Size = New System.Drawing.Size(594, 277)
        Me.fraCausa.TabIndex = 0
        Me.fraCausa.TabStop = False
        Me.fraCausa.Text = " Causa dell'evento "
        '
        'panCausa
        '
        Me.panCausa.ColumnCount = 1
        Me.panCausa.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panCausa.Controls.Add(Me.cheflagCausaDifettoTecnico, 0, 0)
        Me.panCausa.Controls.Add(Me.cheflagCausaStivaggio, 0, 1)
        Me.panCausa.Controls.Add(Me.cheflagCausaEsercizio, 0, 2)
        Me.panCausa.Controls.Add(Me.labCausa, 0, 3)
        Me.panCausa.Controls.Add(Me.txtCausa, 0, 4)
        Me.panCausa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCausa.Location = New System.Drawing.Point(3, 17)
        Me.panCausa.Name = "panCausa"
        Me.panCausa.RowCount = 5
        Me.panCausa.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCausa.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCausa.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCausa.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCausa.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panCausa.Size = New System.Drawing.Size(588, 257)
        Me.panCausa.TabIndex = 0
        '
        'cheflagCausaDifettoTecnico
        '
        Me.cheflagCausaDifettoTecnico.AutoSize = True
        Me.cheflagCausaDifettoTecnico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheflagCausaDifettoTecnico.Location = New System.Drawing.Point(3, 3)
        Me.cheflagCausaDifettoTecnico.Name = "cheflagCausaDifettoTecnico"
        Me.cheflagCausaDifettoTecnico.Size = New System.Drawing.Size(582, 17)
        Me.cheflagCausaDifettoTecnico.TabIndex = 0
        Me.cheflagCausaDifettoTecnico.Tag = "flagCausaDifettoTecnicoNullable"
        Me.cheflagCausaDifettoTecnico.Text = "Difetto tecnico"
        Me.cheflagCausaDifettoTecnico.UseVisualStyleBackColor = True
        '
        'cheflagCausaStivaggio
        '
        Me.cheflagCausaStivaggio.AutoSize = True
        Me.cheflagCausaStivaggio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheflagCausaStivaggio.Location = New System.Drawing.Point(3, 26)
        Me.cheflagCausaStivaggio.Name = "cheflagCausaStivaggio"
        Me.cheflagCausaStivaggio.Size = New System.Drawing.Size(582, 17)
        Me.cheflagCausaStivaggio.TabIndex = 1
        Me.cheflagCausaStivaggio.Tag = "flagCausaStivaggioNullable"
        Me.cheflagCausaStivaggio.Text = "Stivaggio non conforme"
        Me.cheflagCausaStivaggio.UseVisualStyleBackColor = True
        '
        'cheflagCausaEsercizio
        '
        Me.cheflagCausaEsercizio.AutoSize = True
        Me.cheflagCausaEsercizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheflagCausaEsercizio.Location = New System.Drawing.Point(3, 49)
        Me.cheflagCausaEsercizio.Name = "cheflagCausaEsercizio"
        Me.cheflagCausaEsercizio.Size = New System.Drawing.Size(582, 17)
        Me.cheflagCausaEsercizio.TabIndex = 2
        Me.cheflagCausaEsercizio.Tag = "flagCausaEsercizioNullable"
        Me.cheflagCausaEsercizio.Text = "Cause di esercizio"
        Me.cheflagCausaEsercizio.UseVisualStyleBackColor = True
        '
        'labCausa
        '
        Me.labCausa.AutoSize = True
        Me.labCausa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCausa.Location = New System.Drawing.Point(3, 69)
        Me.labCausa.Name = "labCausa"
        Me.labCausa.Size = New System.Drawing.Size(582, 13)
        Me.labCausa.TabIndex = 3
        Me.labCausa.Text = "Altre:"
        Me.labCausa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCausa
        '
        Me.txtCausa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCausa.Location = New System.Drawing.Point(3, 85)
        Me.txtCausa.Multiline = True
        Me.txtCausa.Name = "txtCausa"
        Me.txtCausa.Size = New System.Drawing.Size(582, 169)
        Me.txtCausa.TabIndex = 4
        Me.txtCausa.Tag = "Causa"
        '
        'fraConseguenze
        '
        Me.fraConseguenze.AutoSize = True
        Me.fraConseguenze.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fraConseguenze.Controls.Add(Me.panConseguenze)
        Me.fraConseguenze.Dock = System.Windows.Forms.DockStyle.Top
        Me.fraConseguenze.Location = New System.Drawing.Point(3, 286)
        Me.fraConseguenze.Name = "fraConseguenze"
        Me.fraConseguenze.Size = New System.Drawing.Size(594, 311)
        Me.fraConseguenze.TabIndex = 1
        Me.fraConseguenze.TabStop = False
        Me.fraConseguenze.Text = " Conseguenze dell'evento "
        '
        'panConseguenze
        '
        Me.panConseguenze.AutoSize = True
        Me.panConseguenze.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConseguenze.ColumnCount = 1
        Me.panConseguenze.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConseguenze.Controls.Add(Me.labConseguenze1, 0, 0)
        Me.panConseguenze.Controls.Add(Me.panConseguenze1, 0, 1)
        Me.panConseguenze.Controls.Add(Me.labConseguenze2, 0, 2)
        Me.panConseguenze.Controls.Add(Me.panConseguenze2, 0, 3)
        Me.panConseguenze.Controls.Add(Me.labConseguenze3, 0, 4)
        Me.panConseguenze.Controls.Add(Me.panConseguenze3, 0, 5)
        Me.panConseguenze.Controls.Add(Me.labConseguenze4, 0, 6)
        Me.panConseguenze.Controls.Add(Me.panConseguenze4, 0, 7)
        Me.panConseguenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panConseguenze.Location = New System.Drawing.Point(3, 17)
        Me.panConseguenze.Name = "panConseguenze"
        Me.panConseguenze.RowCount = 8
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze.Size = New System.Drawing.Size(588, 291)
        Me.panConseguenze.TabIndex = 0
        '
        'labConseguenze1
        '
        Me.labConseguenze1.AutoSize = True
        Me.labConseguenze1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenze1.Location = New System.Drawing.Point(3, 0)
        Me.labConseguenze1.Name = "labConseguenze1"
        Me.labConseguenze1.Size = New System.Drawing.Size(582, 13)
        Me.labConseguenze1.TabIndex = 0
        Me.labConseguenze1.Text = "Danni fisici alle persone dovuti alle merci pericolose coinvolte:"
        Me.labConseguenze1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panConseguenze1
        '
        Me.panConseguenze1.AutoSize = True
        Me.panConseguenze1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConseguenze1.ColumnCount = 3
        Me.panConseguenze1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConseguenze1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.panConseguenze1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConseguenze1.Controls.Add(Me.labConseguenzeMorti, 0, 0)
        Me.panConseguenze1.Controls.Add(Me.txtConseguenzeMorti, 1, 0)
        Me.panConseguenze1.Controls.Add(Me.labConseguenzeFeriti, 0, 1)
        Me.panConseguenze1.Controls.Add(Me.txtConseguenzeFeriti, 1, 1)
        Me.panConseguenze1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panConseguenze1.Location = New System.Drawing.Point(3, 16)
        Me.panConseguenze1.Name = "panConseguenze1"
        Me.panConseguenze1.RowCount = 2
        Me.panConseguenze1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze1.Size = New System.Drawing.Size(582, 54)
        Me.panConseguenze1.TabIndex = 1
        '
        'labConseguenzeMorti
        '
        Me.labConseguenzeMorti.AutoSize = True
        Me.labConseguenzeMorti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenzeMorti.Location = New System.Drawing.Point(3, 0)
        Me.labConseguenzeMorti.Name = "labConseguenzeMorti"
        Me.labConseguenzeMorti.Size = New System.Drawing.Size(136, 27)
        Me.labConseguenzeMorti.TabIndex = 0
        Me.labConseguenzeMorti.Text = "Eventuale numero di morti:"
        Me.labConseguenzeMorti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtConseguenzeMorti
        '
        Me.txtConseguenzeMorti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConseguenzeMorti.Location = New System.Drawing.Point(145, 3)
        Me.txtConseguenzeMorti.MaxLength = 4
        Me.txtConseguenzeMorti.Name = "txtConseguenzeMorti"
        Me.txtConseguenzeMorti.Size = New System.Drawing.Size(44, 21)
        Me.txtConseguenzeMorti.TabIndex = 1
        Me.txtConseguenzeMorti.Tag = "ConseguenzeMorti"
        '
        'labConseguenzeFeriti
        '
        Me.labConseguenzeFeriti.AutoSize = True
        Me.labConseguenzeFeriti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenzeFeriti.Location = New System.Drawing.Point(3, 27)
        Me.labConseguenzeFeriti.Name = "labConseguenzeFeriti"
        Me.labConseguenzeFeriti.Size = New System.Drawing.Size(136, 27)
        Me.labConseguenzeFeriti.TabIndex = 2
        Me.labConseguenzeFeriti.Tag = ""
        Me.labConseguenzeFeriti.Text = "Eventuale numero di feriti:"
        Me.labConseguenzeFeriti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtConseguenzeFeriti
        '
        Me.txtConseguenzeFeriti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConseguenzeFeriti.Location = New System.Drawing.Point(145, 30)
        Me.txtConseguenzeFeriti.MaxLength = 4
        Me.txtConseguenzeFeriti.Name = "txtConseguenzeFeriti"
        Me.txtConseguenzeFeriti.Size = New System.Drawing.Size(44, 21)
        Me.txtConseguenzeFeriti.TabIndex = 3
        Me.txtConseguenzeFeriti.Tag = "ConseguenzeFeriti"
        '
        'labConseguenze2
        '
        Me.labConseguenze2.AutoSize = True
        Me.labConseguenze2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenze2.Location = New System.Drawing.Point(3, 73)
        Me.labConseguenze2.Name = "labConseguenze2"
        Me.labConseguenze2.Size = New System.Drawing.Size(582, 13)
        Me.labConseguenze2.TabIndex = 1
        Me.labConseguenze2.Text = "Perdita di prodotto:"
        Me.labConseguenze2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panConseguenze2
        '
        Me.panConseguenze2.AutoSize = True
        Me.panConseguenze2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConseguenze2.ColumnCount = 1
        Me.panConseguenze2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConseguenze2.Controls.Add(Me.opiflagConseguenzePerditaSi, 0, 0)
        Me.panConseguenze2.Controls.Add(Me.opiflagConseguenzePerditaNo, 0, 1)
        Me.panConseguenze2.Controls.Add(Me.cheflagConseguenzePerditaImminente, 0, 2)
        Me.panConseguenze2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panConseguenze2.Location = New System.Drawing.Point(3, 89)
        Me.panConseguenze2.Name = "panConseguenze2"
        Me.panConseguenze2.RowCount = 3
        Me.panConseguenze2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze2.Size = New System.Drawing.Size(582, 69)
        Me.panConseguenze2.TabIndex = 3
        '
        'opiflagConseguenzePerditaSi
        '
        Me.opiflagConseguenzePerditaSi.AutoSize = True
        Me.opiflagConseguenzePerditaSi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiflagConseguenzePerditaSi.Location = New System.Drawing.Point(3, 3)
        Me.opiflagConseguenzePerditaSi.Name = "opiflagConseguenzePerditaSi"
        Me.opiflagConseguenzePerditaSi.Size = New System.Drawing.Size(576, 17)
        Me.opiflagConseguenzePerditaSi.TabIndex = 0
        Me.opiflagConseguenzePerditaSi.Tag = "flagConseguenzePerditaSi"
        Me.opiflagConseguenzePerditaSi.Text = "Sì"
        Me.opiflagConseguenzePerditaSi.UseVisualStyleBackColor = True
        '
        'opiflagConseguenzePerditaNo
        '
        Me.opiflagConseguenzePerditaNo.AutoSize = True
        Me.opiflagConseguenzePerditaNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiflagConseguenzePerditaNo.Location = New System.Drawing.Point(3, 26)
        Me.opiflagConseguenzePerditaNo.Name = "opiflagConseguenzePerditaNo"
        Me.opiflagConseguenzePerditaNo.Size = New System.Drawing.Size(576, 17)
        Me.opiflagConseguenzePerditaNo.TabIndex = 1
        Me.opiflagConseguenzePerditaNo.Tag = "flagConseguenzePerditaNo"
        Me.opiflagConseguenzePerditaNo.Text = "No"
        Me.opiflagConseguenzePerditaNo.UseVisualStyleBackColor = True
        '
        'cheflagConseguenzePerditaImminente
        '
        Me.cheflagConseguenzePerditaImminente.AutoSize = True
        Me.cheflagConseguenzePerditaImminente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheflagConseguenzePerditaImminente.Location = New System.Drawing.Point(3, 49)
        Me.cheflagConseguenzePerditaImminente.Name = "cheflagConseguenzePerditaImminente"
        Me.cheflagConseguenzePerditaImminente.Size = New System.Drawing.Size(576, 17)
        Me.cheflagConseguenzePerditaImminente.TabIndex = 2
        Me.cheflagConseguenzePerditaImminente.Tag = "flagConseguenzePerditaImminenteNullable"
        Me.cheflagConseguenzePerditaImminente.Text = "Rischio imminente di perdita di prodotto"
        Me.cheflagConseguenzePerditaImminente.UseVisualStyleBackColor = True
        '
        'labConseguenze3
        '
        Me.labConseguenze3.AutoSize = True
        Me.labConseguenze3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenze3.Location = New System.Drawing.Point(3, 161)
        Me.labConseguenze3.Name = "labConseguenze3"
        Me.labConseguenze3.Size = New System.Drawing.Size(582, 13)
        Me.labConseguenze3.TabIndex = 2
        Me.labConseguenze3.Text = "Danni materiali all'ambiente:"
        Me.labConseguenze3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panConseguenze3
        '
        Me.panConseguenze3.AutoSize = True
        Me.panConseguenze3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConseguenze3.ColumnCount = 1
        Me.panConseguenze3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConseguenze3.Controls.Add(Me.opiflagConseguenzeDanniMateriali1, 0, 0)
        Me.panConseguenze3.Controls.Add(Me.opiflagConseguenzeDanniMateriali2, 0, 1)
        Me.panConseguenze3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panConseguenze3.Location = New System.Drawing.Point(3, 177)
        Me.panConseguenze3.Name = "panConseguenze3"
        Me.panConseguenze3.RowCount = 2
        Me.panConseguenze3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze3.Size = New System.Drawing.Size(582, 46)
        Me.panConseguenze3.TabIndex = 5
        '
        'opiflagConseguenzeDanniMateriali1
        '
        Me.opiflagConseguenzeDanniMateriali1.AutoSize = True
        Me.opiflagConseguenzeDanniMateriali1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiflagConseguenzeDanniMateriali1.Location = New System.Drawing.Point(3, 3)
        Me.opiflagConseguenzeDanniMateriali1.Name = "opiflagConseguenzeDanniMateriali1"
        Me.opiflagConseguenzeDanniMateriali1.Size = New System.Drawing.Size(576, 17)
        Me.opiflagConseguenzeDanniMateriali1.TabIndex = 0
        Me.opiflagConseguenzeDanniMateriali1.Tag = "flagConseguenzeDanniMateriali49999"
        Me.opiflagConseguenzeDanniMateriali1.Text = "Importo stimato del danno entro i 50.000 euro"
        Me.opiflagConseguenzeDanniMateriali1.UseVisualStyleBackColor = True
        '
        'opiflagConseguenzeDanniMateriali2
        '
        Me.opiflagConseguenzeDanniMateriali2.AutoSize = True
        Me.opiflagConseguenzeDanniMateriali2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiflagConseguenzeDanniMateriali2.Location = New System.Drawing.Point(3, 26)
        Me.opiflagConseguenzeDanniMateriali2.Name = "opiflagConseguenzeDanniMateriali2"
        Me.opiflagConseguenzeDanniMateriali2.Size = New System.Drawing.Size(576, 17)
        Me.opiflagConseguenzeDanniMateriali2.TabIndex = 1
        Me.opiflagConseguenzeDanniMateriali2.Tag = "flagConseguenzeDanniMateriali50001"
        Me.opiflagConseguenzeDanniMateriali2.Text = "Importo stimato del danno superiore a 50.000 euro"
        Me.opiflagConseguenzeDanniMateriali2.UseVisualStyleBackColor = True
        '
        'labConseguenze4
        '
        Me.labConseguenze4.AutoSize = True
        Me.labConseguenze4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenze4.Location = New System.Drawing.Point(3, 226)
        Me.labConseguenze4.Name = "labConseguenze4"
        Me.labConseguenze4.Size = New System.Drawing.Size(582, 13)
        Me.labConseguenze4.TabIndex = 3
        Me.labConseguenze4.Text = "Intervento delle autorità:"
        Me.labConseguenze4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panConseguenze4
        '
        Me.panConseguenze4.AutoSize = True
        Me.panConseguenze4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConseguenze4.ColumnCount = 2
        Me.panConseguenze4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConseguenze4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConseguenze4.Controls.Add(Me.opiflagConseguenzeAutoritaSi, 0, 0)
        Me.panConseguenze4.Controls.Add(Me.opiflagConseguenzeAutoritaNo, 0, 1)
        Me.panConseguenze4.Controls.Add(Me.cheflagConseguenzeEvacuazione, 1, 0)
        Me.panConseguenze4.Controls.Add(Me.cheflagConseguenzeChiusura, 1, 1)
        Me.panConseguenze4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panConseguenze4.Location = New System.Drawing.Point(3, 242)
        Me.panConseguenze4.Name = "panConseguenze4"
        Me.panConseguenze4.RowCount = 2
        Me.panConseguenze4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConseguenze4.Size = New System.Drawing.Size(582, 46)
        Me.panConseguenze4.TabIndex = 7
        '
        'opiflagConseguenzeAutoritaSi
        '
        Me.opiflagConseguenzeAutoritaSi.AutoSize = True
        Me.opiflagConseguenzeAutoritaSi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiflagConseguenzeAutoritaSi.Location = New System.Drawing.Point(3, 3)
        Me.opiflagConseguenzeAutoritaSi.Name = "opiflagConseguenzeAutoritaSi"
        Me.opiflagConseguenzeAutoritaSi.Size = New System.Drawing.Size(38, 17)
        Me.opiflagConseguenzeAutoritaSi.TabIndex = 0
        Me.opiflagConseguenzeAutoritaSi.Tag = "flagConseguenzeAutoritaSi"
        Me.opiflagConseguenzeAutoritaSi.Text = "Sì"
        Me.opiflagConseguenzeAutoritaSi.UseVisualStyleBackColor = True
        '
        'opiflagConseguenzeAutoritaNo
        '
        Me.opiflagConseguenzeAutoritaNo.AutoSize = True
        Me.opiflagConseguenzeAutoritaNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.opiflagConseguenzeAutoritaNo.Location = New System.Drawing.Point(3, 26)
        Me.opiflagConseguenzeAutoritaNo.Name = "opiflagConseguenzeAutoritaNo"
        Me.opiflagConseguenzeAutoritaNo.Size = New System.Drawing.Size(38, 17)
        Me.opiflagConseguenzeAutoritaNo.TabIndex = 1
        Me.opiflagConseguenzeAutoritaNo.Tag = "flagConseguenzeAutoritaNo"
        Me.opiflagConseguenzeAutoritaNo.Text = "No"
        Me.opiflagConseguenzeAutoritaNo.UseVisualStyleBackColor = True
        '
        'cheflagConseguenzeEvacuazione
        '
        Me.cheflagConseguenzeEvacuazione.AutoSize = True
        Me.cheflagConseguenzeEvacuazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheflagConseguenzeEvacuazione.Location = New System.Drawing.Point(47, 3)
        Me.cheflagConseguenzeEvacuazione.Name = "cheflagConseguenzeEvacuazione"
        Me.cheflagConseguenzeEvacuazione.Size = New System.Drawing.Size(532, 17)
        Me.cheflagConseguenzeEvacuazione.TabIndex = 2
        Me.cheflagConseguenzeEvacuazione.Tag = "flagConseguenzeEvacuazioneNullable"
        Me.cheflagConseguenzeEvacuazione.Text = "Evacuazione di persone per almeno tre ore a causa delle merci pericolose coinvolte"
        Me.cheflagConseguenzeEvacuazione.UseVisualStyleBackColor = True
        '
        'cheflagConseguenzeChiusura
        '
        Me.cheflagConseguenzeChiusura.AutoSize = True
        Me.cheflagConseguenzeChiusura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheflagConseguenzeChiusura.Location = New System.Drawing.Point(47, 26)
        Me.cheflagConseguenzeChiusura.Name = "cheflagConseguenzeChiusura"
        Me.cheflagConseguenzeChiusura.Size = New System.Drawing.Size(532, 17)
        Me.cheflagConseguenzeChiusura.TabIndex = 3
        Me.cheflagConseguenzeChiusura.Tag = "flagConseguenzeChiusuraNullable"
        Me.cheflagConseguenzeChiusura.Text = "Chiusura di percorsi di pubblica circolazione minimo tre ore a causa delle merci p" &
    "ericolose coinvolte"
        Me.cheflagConseguenzeChiusura.UseVisualStyleBackColor = True
        '
        'ucDocRelazioneIncidenteCauseConseguenze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(400, 580)
        Me.Controls.Add(Me.panRiquadri)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "ucDocRelazioneIncidenteCauseConseguenze"
        Me.Size = New System.Drawing.Size(600, 600)
        Me.panRiquadri.ResumeLayout(False)
        Me.panRiquadri.PerformLayout()
        Me.fraCausa.ResumeLayout(False)
        Me.panCausa.ResumeLayout(False)
        Me.panCausa.PerformLayout()
        Me.fraConseguenze.ResumeLayout(False)
        Me.fraConseguenze.PerformLayout()
        Me.panConseguenze.ResumeLayout(False)
        Me.panConseguenze.PerformLayout()
        Me.panConseguenze1.ResumeLayout(False)
        Me.panConseguenze1.PerformLayout()
        Me.panConseguenze2.ResumeLayout(False)
        Me.panConseguenze2.PerformLayout()
        Me.panConseguenze3.ResumeLayout(False)
        Me.panConseguenze3.PerformLayout()
        Me.panConseguenze4.ResumeLayout(False)
        Me.panConseguenze4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panRiquadri As TableLayoutPanel
    Friend WithEvents fraCausa As GroupBox
    Friend WithEvents fraConseguenze As GroupBox
    Friend WithEvents panCausa As TableLayoutPanel
    Friend WithEvents cheflagCausaDifettoTecnico As CheckBox
    Friend WithEvents cheflagCausaStivaggio As CheckBox
    Friend WithEvents cheflagCausaEsercizio As CheckBox
    Friend WithEvents txtCausa As TextBox
    Friend WithEvents labCausa As Label
    Friend WithEvents panConseguenze As TableLayoutPanel
    Friend WithEvents labConseguenze1 As Label
    Friend WithEvents labConseguenze2 As Label
    Friend WithEvents labConseguenze4 As Label
    Friend WithEvents panConseguenze1 As TableLayoutPanel
    Friend WithEvents panConseguenze2 As TableLayoutPanel
    Friend WithEvents panConseguenze4 As TableLayoutPanel
    Friend WithEvents labConseguenzeMorti As Label
    Friend WithEvents txtConseguenzeMorti As TextBox
    Friend WithEvents labConseguenzeFeriti As Label
    Friend WithEvents txtConseguenzeFeriti As TextBox
    Friend WithEvents cheflagConseguenzePerditaImminente As CheckBox
    Friend WithEvents cheflagConseguenzeEvacuazione As CheckBox
    Friend WithEvents cheflagConseguenzeChiusura As CheckBox
    Friend WithEvents opiflagConseguenzePerditaSi As RadioButton
    Friend WithEvents opiflagConseguenzePerditaNo As RadioButton
    Friend WithEvents opiflagConseguenzeAutoritaSi As RadioButton
    Friend WithEvents opiflagConseguenzeAutoritaNo As RadioButton
    Friend WithEvents labConseguenze3 As Label
    Friend WithEvents panConseguenze3 As TableLayoutPanel
    Friend WithEvents opiflagConseguenzeDanniMateriali1 As RadioButton
    Friend WithEvents opiflagConseguenzeDanniMateriali2 As RadioButton
End Class
End Namespace
