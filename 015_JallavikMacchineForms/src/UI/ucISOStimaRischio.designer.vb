Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucISOStimaRischio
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
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucISOStimaRischio))
        Me.barStima = New System.Windows.Forms.ToolStrip()
        Me.buCalcolo = New System.Windows.Forms.ToolStripDropDownButton()
        Me.buNote = New System.Windows.Forms.ToolStripButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buNull = New System.Windows.Forms.ToolStripButton()
        Me.buHelp = New System.Windows.Forms.ToolStripButton()
        Me.labRischioDS = New System.Windows.Forms.Label()
        Me.cheP99 = New System.Windows.Forms.CheckBox()
        Me.cheP01 = New System.Windows.Forms.CheckBox()
        Me.labJunk001 = New System.Windows.Forms.Label()
        Me.panPrestazione = New System.Windows.Forms.TableLayoutPanel()
        Me.chePL = New System.Windows.Forms.CheckBox()
        Me.cheSIL = New System.Windows.Forms.CheckBox()
        Me.buHelpPrestazione = New System.Windows.Forms.Button()
        Me.txtPL = New System.Windows.Forms.TextBox()
        Me.txtSIL = New System.Windows.Forms.TextBox()
        Me.buPLDefault = New System.Windows.Forms.Button()
        Me.buSILDefault = New System.Windows.Forms.Button()
        Me.chePrestazione = New System.Windows.Forms.CheckBox()
        Me.picSelection = New System.Windows.Forms.PictureBox()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.PanWho = New System.Windows.Forms.TableLayoutPanel()
        Me.barStima.SuspendLayout()
        Me.panPrestazione.SuspendLayout()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.PanWho.SuspendLayout()
        Me.SuspendLayout()
        '
        'barStima
        '
        Me.barStima.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.barStima.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buCalcolo, Me.buNote, Me.sep001, Me.buNull, Me.buHelp})
        Me.barStima.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barStima, "barStima")
        Me.barStima.Name = "barStima"
        '
        'buCalcolo
        '
        Me.buCalcolo.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrCalcola16
        resources.ApplyResources(Me.buCalcolo, "buCalcolo")
        Me.buCalcolo.Name = "buCalcolo"
        '
        'buNote
        '
        Me.buNote.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.mnuResTXTs16
        resources.ApplyResources(Me.buNote, "buNote")
        Me.buNote.Name = "buNote"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buNull
        '
        Me.buNull.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrDels16
        resources.ApplyResources(Me.buNull, "buNull")
        Me.buNull.Name = "buNull"
        '
        'buHelp
        '
        Me.buHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buHelp.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrHelps16
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        '
        'labRischioDS
        '
        resources.ApplyResources(Me.labRischioDS, "labRischioDS")
        Me.labRischioDS.Name = "labRischioDS"
        '
        'cheP99
        '
        resources.ApplyResources(Me.cheP99, "cheP99")
        Me.cheP99.Name = "cheP99"
        Me.cheP99.UseVisualStyleBackColor = True
        '
        'cheP01
        '
        resources.ApplyResources(Me.cheP01, "cheP01")
        Me.cheP01.Name = "cheP01"
        Me.cheP01.UseVisualStyleBackColor = True
        '
        'labJunk001
        '
        resources.ApplyResources(Me.labJunk001, "labJunk001")
        Me.labJunk001.Name = "labJunk001"
        '
        'panPrestazione
        '
        resources.ApplyResources(Me.panPrestazione, "panPrestazione")
        Me.panPrestazione.Controls.Add(Me.chePL, 1, 1)
        Me.panPrestazione.Controls.Add(Me.cheSIL, 1, 2)
        Me.panPrestazione.Controls.Add(Me.buHelpPrestazione, 0, 1)
        Me.panPrestazione.Controls.Add(Me.txtPL, 2, 1)
        Me.panPrestazione.Controls.Add(Me.txtSIL, 2, 2)
        Me.panPrestazione.Controls.Add(Me.buPLDefault, 3, 1)
        Me.panPrestazione.Controls.Add(Me.buSILDefault, 3, 2)
        Me.panPrestazione.Name = "panPrestazione"
        '
        'chePL
        '
        resources.ApplyResources(Me.chePL, "chePL")
        Me.chePL.Name = "chePL"
        Me.chePL.UseVisualStyleBackColor = True
        '
        'cheSIL
        '
        resources.ApplyResources(Me.cheSIL, "cheSIL")
        Me.cheSIL.Name = "cheSIL"
        Me.cheSIL.UseVisualStyleBackColor = True
        '
        'buHelpPrestazione
        '
        resources.ApplyResources(Me.buHelpPrestazione, "buHelpPrestazione")
        Me.buHelpPrestazione.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrHelps16
        Me.buHelpPrestazione.Name = "buHelpPrestazione"
        Me.buHelpPrestazione.UseVisualStyleBackColor = True
        '
        'txtPL
        '
        resources.ApplyResources(Me.txtPL, "txtPL")
        Me.txtPL.Name = "txtPL"
        Me.txtPL.ReadOnly = True
        '
        'txtSIL
        '
        resources.ApplyResources(Me.txtSIL, "txtSIL")
        Me.txtSIL.Name = "txtSIL"
        Me.txtSIL.ReadOnly = True
        '
        'buPLDefault
        '
        resources.ApplyResources(Me.buPLDefault, "buPLDefault")
        Me.buPLDefault.Name = "buPLDefault"
        Me.buPLDefault.UseVisualStyleBackColor = True
        '
        'buSILDefault
        '
        resources.ApplyResources(Me.buSILDefault, "buSILDefault")
        Me.buSILDefault.Name = "buSILDefault"
        Me.buSILDefault.UseVisualStyleBackColor = True
        '
        'chePrestazione
        '
        resources.ApplyResources(Me.chePrestazione, "chePrestazione")
        Me.chePrestazione.Name = "chePrestazione"
        Me.chePrestazione.UseVisualStyleBackColor = True
        '
        'picSelection
        '
        resources.ApplyResources(Me.picSelection, "picSelection")
        Me.picSelection.Name = "picSelection"
        Me.picSelection.TabStop = False
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.PanWho, 0, 0)
        Me.panMain.Controls.Add(Me.picSelection, 0, 1)
        Me.panMain.Controls.Add(Me.labRischioDS, 0, 2)
        Me.panMain.Controls.Add(Me.chePrestazione, 0, 3)
        Me.panMain.Controls.Add(Me.panPrestazione, 0, 4)
        Me.panMain.Name = "panMain"
        '
        'PanWho
        '
        resources.ApplyResources(Me.PanWho, "PanWho")
        Me.PanWho.Controls.Add(Me.cheP01, 0, 0)
        Me.PanWho.Controls.Add(Me.cheP99, 1, 0)
        Me.PanWho.Controls.Add(Me.labJunk001, 2, 0)
        Me.PanWho.Name = "PanWho"
        '
        'ucISOStimaRischio
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStima)
        Me.Name = "ucISOStimaRischio"
        Me.barStima.ResumeLayout(False)
        Me.barStima.PerformLayout()
        Me.panPrestazione.ResumeLayout(False)
        Me.panPrestazione.PerformLayout()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.PanWho.ResumeLayout(False)
        Me.PanWho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barStima As System.Windows.Forms.ToolStrip
    Friend WithEvents buCalcolo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buNull As System.Windows.Forms.ToolStripButton
    Friend WithEvents labRischioDS As System.Windows.Forms.Label
    Friend WithEvents picSelection As System.Windows.Forms.PictureBox
    Friend WithEvents cheP99 As System.Windows.Forms.CheckBox
    Friend WithEvents cheP01 As System.Windows.Forms.CheckBox
    Friend WithEvents labJunk001 As System.Windows.Forms.Label
    Friend WithEvents panPrestazione As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chePrestazione As System.Windows.Forms.CheckBox
    Friend WithEvents chePL As System.Windows.Forms.CheckBox
    Friend WithEvents cheSIL As System.Windows.Forms.CheckBox
    Friend WithEvents txtPL As System.Windows.Forms.TextBox
    Friend WithEvents txtSIL As System.Windows.Forms.TextBox
    Friend WithEvents buHelpPrestazione As System.Windows.Forms.Button
    Friend WithEvents buPLDefault As System.Windows.Forms.Button
    Friend WithEvents buSILDefault As System.Windows.Forms.Button
    Friend WithEvents buHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents buNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanWho As System.Windows.Forms.TableLayoutPanel

End Class
End Namespace
