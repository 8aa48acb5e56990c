Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStimaRischio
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
    'Può essere modificata in Progettazione Windows Form  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStimaRischio))
        Me.barStima = New System.Windows.Forms.ToolStrip
        Me.buCalcolo = New System.Windows.Forms.ToolStripDropDownButton
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator
        Me.buNull = New System.Windows.Forms.ToolStripButton
        Me.buHelp = New System.Windows.Forms.ToolStripButton
        Me.cheAmbiente = New System.Windows.Forms.CheckBox
        Me.cheBeni = New System.Windows.Forms.CheckBox
        Me.chePersone = New System.Windows.Forms.CheckBox
        Me.txtG = New System.Windows.Forms.TextBox
        Me.txtF = New System.Windows.Forms.TextBox
        Me.txtP = New System.Windows.Forms.TextBox
        Me.txtE = New System.Windows.Forms.TextBox
        Me.txtR = New System.Windows.Forms.TextBox
        Me.labJunk1 = New System.Windows.Forms.Label
        Me.labJunk2 = New System.Windows.Forms.Label
        Me.labJunk3 = New System.Windows.Forms.Label
        Me.labJunk4 = New System.Windows.Forms.Label
        Me.tipError = New System.Windows.Forms.ToolTip(Me.components)
        Me.labRischioDS = New System.Windows.Forms.Label
        Me.errProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.barStima.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barStima
        '
        Me.barStima.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.barStima.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buCalcolo, Me.sep001, Me.buNull, Me.buHelp})
        Me.barStima.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barStima, "barStima")
        Me.barStima.Name = "barStima"
        '
        'buCalcolo
        '
        Me.buCalcolo.Image = My.Resources.Resources.tbrCalcola16
        resources.ApplyResources(Me.buCalcolo, "buCalcolo")
        Me.buCalcolo.Name = "buCalcolo"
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
        'cheAmbiente
        '
        resources.ApplyResources(Me.cheAmbiente, "cheAmbiente")
        Me.cheAmbiente.Name = "cheAmbiente"
        Me.cheAmbiente.UseVisualStyleBackColor = True
        '
        'cheBeni
        '
        resources.ApplyResources(Me.cheBeni, "cheBeni")
        Me.cheBeni.Name = "cheBeni"
        Me.cheBeni.UseVisualStyleBackColor = True
        '
        'chePersone
        '
        resources.ApplyResources(Me.chePersone, "chePersone")
        Me.chePersone.Name = "chePersone"
        Me.chePersone.UseVisualStyleBackColor = True
        '
        'txtG
        '
        resources.ApplyResources(Me.txtG, "txtG")
        Me.txtG.Name = "txtG"
        Me.txtG.Tag = "G"
        '
        'txtF
        '
        resources.ApplyResources(Me.txtF, "txtF")
        Me.txtF.Name = "txtF"
        Me.txtF.Tag = "F"
        '
        'txtP
        '
        resources.ApplyResources(Me.txtP, "txtP")
        Me.txtP.Name = "txtP"
        Me.txtP.Tag = "P"
        '
        'txtE
        '
        resources.ApplyResources(Me.txtE, "txtE")
        Me.txtE.Name = "txtE"
        Me.txtE.Tag = "E"
        '
        'txtR
        '
        resources.ApplyResources(Me.txtR, "txtR")
        Me.txtR.Name = "txtR"
        Me.txtR.ReadOnly = True
        Me.txtR.Tag = "R"
        '
        'labJunk1
        '
        resources.ApplyResources(Me.labJunk1, "labJunk1")
        Me.labJunk1.Name = "labJunk1"
        '
        'labJunk2
        '
        resources.ApplyResources(Me.labJunk2, "labJunk2")
        Me.labJunk2.Name = "labJunk2"
        '
        'labJunk3
        '
        resources.ApplyResources(Me.labJunk3, "labJunk3")
        Me.labJunk3.Name = "labJunk3"
        '
        'labJunk4
        '
        resources.ApplyResources(Me.labJunk4, "labJunk4")
        Me.labJunk4.Name = "labJunk4"
        '
        'labRischioDS
        '
        resources.ApplyResources(Me.labRischioDS, "labRischioDS")
        Me.labRischioDS.Name = "labRischioDS"
        '
        'errProv
        '
        Me.errProv.ContainerControl = Me
        '
        'ucStimaRischio
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.labRischioDS)
        Me.Controls.Add(Me.labJunk4)
        Me.Controls.Add(Me.labJunk3)
        Me.Controls.Add(Me.labJunk2)
        Me.Controls.Add(Me.labJunk1)
        Me.Controls.Add(Me.txtG)
        Me.Controls.Add(Me.txtF)
        Me.Controls.Add(Me.txtP)
        Me.Controls.Add(Me.txtE)
        Me.Controls.Add(Me.txtR)
        Me.Controls.Add(Me.chePersone)
        Me.Controls.Add(Me.cheBeni)
        Me.Controls.Add(Me.cheAmbiente)
        Me.Controls.Add(Me.barStima)
        Me.Name = "ucStimaRischio"
        Me.barStima.ResumeLayout(False)
        Me.barStima.PerformLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barStima As System.Windows.Forms.ToolStrip
    Friend WithEvents buCalcolo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buNull As System.Windows.Forms.ToolStripButton
    Friend WithEvents cheAmbiente As System.Windows.Forms.CheckBox
    Friend WithEvents cheBeni As System.Windows.Forms.CheckBox
    Friend WithEvents chePersone As System.Windows.Forms.CheckBox
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents txtP As System.Windows.Forms.TextBox
    Friend WithEvents txtE As System.Windows.Forms.TextBox
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents labJunk1 As System.Windows.Forms.Label
    Friend WithEvents labJunk2 As System.Windows.Forms.Label
    Friend WithEvents labJunk3 As System.Windows.Forms.Label
    Friend WithEvents labJunk4 As System.Windows.Forms.Label
    Friend WithEvents tipError As System.Windows.Forms.ToolTip
    Friend WithEvents errProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents labRischioDS As System.Windows.Forms.Label
    Friend WithEvents buHelp As System.Windows.Forms.ToolStripButton

End Class
End Namespace
