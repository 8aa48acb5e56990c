Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStatistiche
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.labJunk = New System.Windows.Forms.Label
        Me.grd = New Jallavik.Framework.UI.List.ucDataListView
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labJunk
        '
        Me.labJunk.AutoSize = True
        Me.labJunk.Dock = System.Windows.Forms.DockStyle.Top
        Me.labJunk.Location = New System.Drawing.Point(0, 0)
        Me.labJunk.Name = "labJunk"
        Me.labJunk.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.labJunk.Size = New System.Drawing.Size(107, 16)
        Me.labJunk.TabIndex = 0
        Me.labJunk.Text = "Statistiche di utilizzo:"
        '
        'grd
        '
        Me.grd.AllowWordWrap = False
        Me.grd.BindingSourceDataSource = Nothing
        Me.grd.BindingSourceFilter = Nothing
        Me.grd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grd.ColumnCheckVisible = False
        Me.grd.ColumnIconVisible = False
        Me.grd.ColumnRadioVisible = False
        Me.grd.DataSource = Nothing
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.EmptyListMsg = "Statistiche non disponibili per gli elementi non ancora salvati"
        Me.grd.FullRowSelect = True
        Me.grd.GridLines = True
        Me.grd.HideSelection = False
        Me.grd.Location = New System.Drawing.Point(0, 16)
        Me.grd.MenuLabelColumns = "Colonne"
        Me.grd.MenuLabelGroupBy = "Raggruppa per '{0}'"
        Me.grd.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
        Me.grd.MenuLabelSelectColumns = "Seleziona colonne..."
        Me.grd.MenuLabelSortAscending = "Ordine crescente per '{0}'"
        Me.grd.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
        Me.grd.MenuLabelTurnOffGroups = "Disattiva i gruppi"
        Me.grd.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
        Me.grd.MenuLabelUnsort = "Nessun ordinamento"
        Me.grd.MultiSelect = False
        Me.grd.Name = "grd"
        Me.grd.Overlay = Nothing
        Me.grd.OwnerDraw = True
        Me.grd.PrimaryKeyName = "GUID"
        Me.grd.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grd.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grd.ShowCommandMenuOnRightClick = True
        Me.grd.ShowGroups = False
        Me.grd.Size = New System.Drawing.Size(310, 184)
        Me.grd.TabIndex = 1
        Me.grd.TintSortColumn = True
        Me.grd.UseCompatibleStateImageBehavior = False
        Me.grd.UseCustomSelectionColors = True
        Me.grd.UseFiltering = True
        Me.grd.View = System.Windows.Forms.View.Details
        '
        'ucStatistiche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.labJunk)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "ucStatistiche"
        Me.Size = New System.Drawing.Size(310, 200)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents grd As Jallavik.Framework.UI.List.ucDataListView

End Class
End Namespace
