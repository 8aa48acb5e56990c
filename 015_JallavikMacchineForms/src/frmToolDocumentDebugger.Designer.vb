<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolDocumentDebugger
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdResults = New Jallavik.Framework.UI.List.ucDataListView()
        CType(Me.grdResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdResults
        '
        Me.grdResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdResults.DataSource = Nothing
        Me.grdResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdResults.FullRowSelect = True
        Me.grdResults.GridLines = True
        Me.grdResults.HideSelection = False
        Me.grdResults.Location = New System.Drawing.Point(0, 0)
        Me.grdResults.MultiSelect = False
        Me.grdResults.Name = "grdResults"
        Me.grdResults.OwnerDraw = True
        Me.grdResults.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdResults.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdResults.ShowCommandMenuOnRightClick = True
        Me.grdResults.Size = New System.Drawing.Size(284, 261)
        Me.grdResults.TabIndex = 0
        Me.grdResults.TintSortColumn = True
        Me.grdResults.UseCompatibleStateImageBehavior = False
        Me.grdResults.UseCustomSelectionColors = True
        Me.grdResults.UseFiltering = True
        Me.grdResults.View = System.Windows.Forms.View.Details
        '
        'frmToolDocumentDebugger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.grdResults)
        Me.DockAreas = CType(((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmToolDocumentDebugger"
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Text = "frmToolDocumentDebugger"
        CType(Me.grdResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdResults As Jallavik.Framework.UI.List.ucDataListView
End Class
