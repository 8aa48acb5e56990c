<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolFT
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolFT))
        Me.barAdd = New System.Windows.Forms.ToolStrip
        Me.lab01 = New System.Windows.Forms.ToolStripLabel
        Me.comDove = New System.Windows.Forms.ToolStripComboBox
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator
        Me.buOK = New System.Windows.Forms.ToolStripButton
        Me.tvStruttura = New System.Windows.Forms.TreeView
        Me.barCollection = New System.Windows.Forms.ToolStrip
        Me.barAdd.SuspendLayout()
        Me.SuspendLayout()
        '
        'barAdd
        '
        Me.barAdd.CanOverflow = False
        Me.barAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lab01, Me.comDove, Me.sep001, Me.buOK})
        Me.barAdd.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barAdd, "barAdd")
        Me.barAdd.Name = "barAdd"
        '
        'lab01
        '
        Me.lab01.Name = "lab01"
        resources.ApplyResources(Me.lab01, "lab01")
        '
        'comDove
        '
        Me.comDove.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comDove.Items.AddRange(New Object() {resources.GetString("comDove.Items"), resources.GetString("comDove.Items1"), resources.GetString("comDove.Items2"), resources.GetString("comDove.Items3")})
        Me.comDove.Name = "comDove"
        resources.ApplyResources(Me.comDove, "comDove")
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buOK
        '
        Me.buOK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buOK.AutoToolTip = False
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.Image = My.Resources.Resources.tbrAdds16
        Me.buOK.Name = "buOK"
        '
        'tvStruttura
        '
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.HideSelection = False
        Me.tvStruttura.Name = "tvStruttura"
        '
        'barCollection
        '
        Me.barCollection.CanOverflow = False
        resources.ApplyResources(Me.barCollection, "barCollection")
        Me.barCollection.Name = "barCollection"
        '
        'frmToolFT
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barAdd)
        Me.Controls.Add(Me.barCollection)
        Me.Controls.Add(Me.tvStruttura)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmToolFT"
        Me.barAdd.ResumeLayout(False)
        Me.barAdd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barAdd As System.Windows.Forms.ToolStrip
    Friend WithEvents lab01 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents comDove As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents buOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tvStruttura As System.Windows.Forms.TreeView
    Friend WithEvents barCollection As System.Windows.Forms.ToolStrip
End Class
