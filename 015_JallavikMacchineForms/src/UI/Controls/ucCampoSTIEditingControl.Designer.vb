Namespace UI.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCampoSTIEditingControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCampoSTIEditingControl))
        Me.barStima = New System.Windows.Forms.ToolStrip()
        Me.buAssistant = New System.Windows.Forms.ToolStripDropDownButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buNull = New System.Windows.Forms.ToolStripButton()
        Me.buHelp = New System.Windows.Forms.ToolStripButton()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.chePrestazione = New System.Windows.Forms.CheckBox()
        Me.labRischioDS = New System.Windows.Forms.Label()
        Me.panTop = New System.Windows.Forms.TableLayoutPanel()
        Me.labJunk001 = New System.Windows.Forms.Label()
        Me.cheP99 = New System.Windows.Forms.CheckBox()
        Me.cheP01 = New System.Windows.Forms.CheckBox()
        Me.panPrestazione = New System.Windows.Forms.TableLayoutPanel()
        Me.buSILDefault = New System.Windows.Forms.Button()
        Me.txtSIL = New System.Windows.Forms.TextBox()
        Me.cheSIL = New System.Windows.Forms.CheckBox()
        Me.buPLDefault = New System.Windows.Forms.Button()
        Me.txtPL = New System.Windows.Forms.TextBox()
        Me.chePL = New System.Windows.Forms.CheckBox()
        Me.buHelpPrestazione = New System.Windows.Forms.Button()
        Me.picSelection = New System.Windows.Forms.PictureBox()
        Me.barStima.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.panPrestazione.SuspendLayout()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barStima
        '
        Me.barStima.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.barStima.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buAssistant, Me.sep001, Me.buNull, Me.buHelp})
        Me.barStima.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barStima, "barStima")
        Me.barStima.Name = "barStima"
        '
        'buAssistant
        '
        Me.buAssistant.Image = My.Resources.Resources.tbrCalcola16
        resources.ApplyResources(Me.buAssistant, "buAssistant")
        Me.buAssistant.Name = "buAssistant"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buNull
        '
        Me.buNull.Image = My.Resources.Resources.tbrDels16
        resources.ApplyResources(Me.buNull, "buNull")
        Me.buNull.Name = "buNull"
        '
        'buHelp
        '
        Me.buHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buHelp.Image = My.Resources.Resources.tbrHelps16
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.chePrestazione, 0, 3)
        Me.panMain.Controls.Add(Me.labRischioDS, 0, 2)
        Me.panMain.Controls.Add(Me.panTop, 0, 0)
        Me.panMain.Controls.Add(Me.panPrestazione, 0, 4)
        Me.panMain.Controls.Add(Me.picSelection, 0, 1)
        Me.panMain.Name = "panMain"
        '
        'chePrestazione
        '
        resources.ApplyResources(Me.chePrestazione, "chePrestazione")
        Me.chePrestazione.Name = "chePrestazione"
        Me.chePrestazione.UseVisualStyleBackColor = True
        '
        'labRischioDS
        '
        resources.ApplyResources(Me.labRischioDS, "labRischioDS")
        Me.labRischioDS.Name = "labRischioDS"
        '
        'panTop
        '
        resources.ApplyResources(Me.panTop, "panTop")
        Me.panTop.Controls.Add(Me.labJunk001, 3, 0)
        Me.panTop.Controls.Add(Me.cheP99, 1, 0)
        Me.panTop.Controls.Add(Me.cheP01, 0, 0)
        Me.panTop.Name = "panTop"
        '
        'labJunk001
        '
        resources.ApplyResources(Me.labJunk001, "labJunk001")
        Me.labJunk001.Name = "labJunk001"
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
        'panPrestazione
        '
        resources.ApplyResources(Me.panPrestazione, "panPrestazione")
        Me.panPrestazione.Controls.Add(Me.buSILDefault, 3, 1)
        Me.panPrestazione.Controls.Add(Me.txtSIL, 2, 1)
        Me.panPrestazione.Controls.Add(Me.cheSIL, 1, 1)
        Me.panPrestazione.Controls.Add(Me.buPLDefault, 3, 0)
        Me.panPrestazione.Controls.Add(Me.txtPL, 2, 0)
        Me.panPrestazione.Controls.Add(Me.chePL, 1, 0)
        Me.panPrestazione.Controls.Add(Me.buHelpPrestazione, 0, 0)
        Me.panPrestazione.Name = "panPrestazione"
        '
        'buSILDefault
        '
        resources.ApplyResources(Me.buSILDefault, "buSILDefault")
        Me.buSILDefault.Name = "buSILDefault"
        Me.buSILDefault.UseVisualStyleBackColor = True
        '
        'txtSIL
        '
        resources.ApplyResources(Me.txtSIL, "txtSIL")
        Me.txtSIL.Name = "txtSIL"
        Me.txtSIL.ReadOnly = True
        '
        'cheSIL
        '
        resources.ApplyResources(Me.cheSIL, "cheSIL")
        Me.cheSIL.Name = "cheSIL"
        Me.cheSIL.UseVisualStyleBackColor = True
        '
        'buPLDefault
        '
        resources.ApplyResources(Me.buPLDefault, "buPLDefault")
        Me.buPLDefault.Name = "buPLDefault"
        Me.buPLDefault.UseVisualStyleBackColor = True
        '
        'txtPL
        '
        resources.ApplyResources(Me.txtPL, "txtPL")
        Me.txtPL.Name = "txtPL"
        Me.txtPL.ReadOnly = True
        '
        'chePL
        '
        resources.ApplyResources(Me.chePL, "chePL")
        Me.chePL.Name = "chePL"
        Me.chePL.UseVisualStyleBackColor = True
        '
        'buHelpPrestazione
        '
        resources.ApplyResources(Me.buHelpPrestazione, "buHelpPrestazione")
        Me.buHelpPrestazione.Image = My.Resources.Resources.tbrHelps16
        Me.buHelpPrestazione.Name = "buHelpPrestazione"
        Me.buHelpPrestazione.UseVisualStyleBackColor = True
        '
        'picSelection
        '
        resources.ApplyResources(Me.picSelection, "picSelection")
        Me.picSelection.Name = "picSelection"
        Me.picSelection.TabStop = False
        '
        'ucCampoSTIEditingControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStima)
        Me.Name = "ucCampoSTIEditingControl"
        Me.barStima.ResumeLayout(False)
        Me.barStima.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.panPrestazione.ResumeLayout(False)
        Me.panPrestazione.PerformLayout()
        CType(Me.picSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barStima As ToolStrip
    Friend WithEvents buAssistant As ToolStripDropDownButton
    Friend WithEvents sep001 As ToolStripSeparator
    Friend WithEvents buNull As ToolStripButton
    Friend WithEvents buHelp As ToolStripButton
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents panTop As TableLayoutPanel
    Friend WithEvents panPrestazione As TableLayoutPanel
    Friend WithEvents cheP01 As CheckBox
    Friend WithEvents cheP99 As CheckBox
    Friend WithEvents labJunk001 As Label
    Friend WithEvents labRischioDS As Label
    Friend WithEvents chePrestazione As CheckBox
    Friend WithEvents buHelpPrestazione As Button
    Friend WithEvents chePL As CheckBox
    Friend WithEvents txtPL As TextBox
    Friend WithEvents buPLDefault As Button
    Friend WithEvents cheSIL As CheckBox
    Friend WithEvents txtSIL As TextBox
    Friend WithEvents buSILDefault As Button
    Friend WithEvents picSelection As PictureBox
End Class
End Namespace
