<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolAggiungi
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolAggiungi))
        Me.barAdd = New System.Windows.Forms.ToolStrip
        Me.lab01 = New System.Windows.Forms.ToolStripLabel
        Me.txtQta = New System.Windows.Forms.ToolStripTextBox
        Me.comTipo = New System.Windows.Forms.ToolStripComboBox
        Me.comDove = New System.Windows.Forms.ToolStripComboBox
        Me.buOK = New System.Windows.Forms.ToolStripButton
        Me.buOpzioni = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuNumeri123 = New System.Windows.Forms.ToolStripMenuItem
        Me.sep010 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNumeriABCLower = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNumeriABCUpper = New System.Windows.Forms.ToolStripMenuItem
        Me.sep020 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNumeriRomaUpper = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNumeriRomaLower = New System.Windows.Forms.ToolStripMenuItem
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator
        Me.barAdd.SuspendLayout()
        Me.SuspendLayout()
        '
        'barAdd
        '
        Me.barAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lab01, Me.txtQta, Me.comTipo, Me.comDove, Me.buOK, Me.buOpzioni, Me.sep001})
        Me.barAdd.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barAdd, "barAdd")
        Me.barAdd.Name = "barAdd"
        '
        'lab01
        '
        Me.lab01.Name = "lab01"
        resources.ApplyResources(Me.lab01, "lab01")
        '
        'txtQta
        '
        resources.ApplyResources(Me.txtQta, "txtQta")
        Me.txtQta.Name = "txtQta"
        '
        'comTipo
        '
        Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipo.Items.AddRange(New Object() {resources.GetString("comTipo.Items"), resources.GetString("comTipo.Items1")})
        Me.comTipo.Name = "comTipo"
        resources.ApplyResources(Me.comTipo, "comTipo")
        '
        'comDove
        '
        Me.comDove.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comDove.Items.AddRange(New Object() {resources.GetString("comDove.Items"), resources.GetString("comDove.Items1"), resources.GetString("comDove.Items2"), resources.GetString("comDove.Items3")})
        Me.comDove.Name = "comDove"
        resources.ApplyResources(Me.comDove, "comDove")
        '
        'buOK
        '
        Me.buOK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buOK.AutoToolTip = False
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.Image = My.Resources.Resources.tbrAdds16
        Me.buOK.Name = "buOK"
        '
        'buOpzioni
        '
        Me.buOpzioni.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNumeri123, Me.sep010, Me.mnuNumeriABCLower, Me.mnuNumeriABCUpper, Me.sep020, Me.mnuNumeriRomaUpper, Me.mnuNumeriRomaLower})
        Me.buOpzioni.Image = My.Resources.Resources.tbrTools16
        resources.ApplyResources(Me.buOpzioni, "buOpzioni")
        Me.buOpzioni.Name = "buOpzioni"
        '
        'mnuNumeri123
        '
        Me.mnuNumeri123.Checked = True
        Me.mnuNumeri123.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuNumeri123.Name = "mnuNumeri123"
        resources.ApplyResources(Me.mnuNumeri123, "mnuNumeri123")
        '
        'sep010
        '
        Me.sep010.Name = "sep010"
        resources.ApplyResources(Me.sep010, "sep010")
        '
        'mnuNumeriABCLower
        '
        Me.mnuNumeriABCLower.CheckOnClick = True
        Me.mnuNumeriABCLower.Name = "mnuNumeriABCLower"
        resources.ApplyResources(Me.mnuNumeriABCLower, "mnuNumeriABCLower")
        '
        'mnuNumeriABCUpper
        '
        Me.mnuNumeriABCUpper.CheckOnClick = True
        Me.mnuNumeriABCUpper.Name = "mnuNumeriABCUpper"
        resources.ApplyResources(Me.mnuNumeriABCUpper, "mnuNumeriABCUpper")
        '
        'sep020
        '
        Me.sep020.Name = "sep020"
        resources.ApplyResources(Me.sep020, "sep020")
        '
        'mnuNumeriRomaUpper
        '
        Me.mnuNumeriRomaUpper.CheckOnClick = True
        Me.mnuNumeriRomaUpper.Name = "mnuNumeriRomaUpper"
        resources.ApplyResources(Me.mnuNumeriRomaUpper, "mnuNumeriRomaUpper")
        '
        'mnuNumeriRomaLower
        '
        Me.mnuNumeriRomaLower.CheckOnClick = True
        Me.mnuNumeriRomaLower.Name = "mnuNumeriRomaLower"
        resources.ApplyResources(Me.mnuNumeriRomaLower, "mnuNumeriRomaLower")
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'frmToolAggiungi
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmToolAggiungi"
        Me.ShowInTaskbar = False
        Me.barAdd.ResumeLayout(False)
        Me.barAdd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barAdd As System.Windows.Forms.ToolStrip
    Friend WithEvents lab01 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtQta As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents comTipo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents comDove As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents buOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buOpzioni As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNumeri123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep010 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNumeriABCLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeriABCUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep020 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNumeriRomaUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeriRomaLower As System.Windows.Forms.ToolStripMenuItem
End Class
