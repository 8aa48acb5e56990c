Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI.Grid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGrid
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.colRadio = New Jallavik.Framework.UI.Grid.DataGridViewRadioButtonColumn()
        Me.colCheck = New Jallavik.Framework.UI.Grid.DataGridViewDisableCheckBoxColumn()
        Me.colIcon = New System.Windows.Forms.DataGridViewImageColumn()
        Me.bsInternal = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInternal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grd
        '
        Me.grd.AllowUserToAddRows = False
        Me.grd.AllowUserToDeleteRows = False
        Me.grd.AllowUserToResizeRows = False
        Me.grd.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRadio, Me.colCheck, Me.colIcon})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grd.DefaultCellStyle = DataGridViewCellStyle1
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grd.GridColor = System.Drawing.SystemColors.Control
        Me.grd.Location = New System.Drawing.Point(0, 0)
        Me.grd.MultiSelect = False
        Me.grd.Name = "grd"
        Me.grd.RowHeadersVisible = False
        Me.grd.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grd.Size = New System.Drawing.Size(320, 200)
        Me.grd.TabIndex = 0
        '
        'colRadio
        '
        Me.colRadio.DataSource = Nothing
        Me.colRadio.HeaderText = ""
        Me.colRadio.Items.AddRange(New Object() {"Fai click per selezionare l'elemento"})
        Me.colRadio.MaxDisplayedItems = 1
        Me.colRadio.Name = "colRadio"
        Me.colRadio.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRadio.Width = 24
        '
        'colCheck
        '
        Me.colCheck.FalseDisabledValue = Nothing
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCheck.TrueDisabledValue = Nothing
        Me.colCheck.Width = 24
        '
        'colIcon
        '
        Me.colIcon.HeaderText = ""
        Me.colIcon.Name = "colIcon"
        Me.colIcon.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIcon.Width = 24
        '
        'ucGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grd)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucGrid"
        Me.Size = New System.Drawing.Size(320, 200)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInternal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents grd As DataGridView
    Protected WithEvents bsInternal As BindingSource
    Friend WithEvents colIcon As DataGridViewImageColumn
    Friend colRadio As DataGridViewRadioButtonColumn
    Friend colCheck As DataGridViewDisableCheckBoxColumn
End Class
End Namespace
