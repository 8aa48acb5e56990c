Namespace FormManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddItem
    Inherits System.Windows.Forms.Form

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddItem))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.grdEntities = New BrightIdeasSoftware.DataListView()
        Me.colDescription = New BrightIdeasSoftware.OLVColumn()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        CType(Me.grdEntities, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Location = New System.Drawing.Point(0, 0)
        Me.panTitolo.Name = "panTitolo"
        Me.panTitolo.Size = New System.Drawing.Size(784, 45)
        Me.panTitolo.TabIndex = 7
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labJunk.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labJunk.Location = New System.Drawing.Point(45, 0)
        Me.labJunk.Name = "labJunk"
        Me.labJunk.Size = New System.Drawing.Size(739, 45)
        Me.labJunk.TabIndex = 1
        Me.labJunk.Text = "Seleziona l'elemento che vuoi aggiungere"
        Me.labJunk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picIco.Dock = System.Windows.Forms.DockStyle.Left
        Me.picIco.Image = My.Resources.Resources.tbrAdds32
        Me.picIco.Location = New System.Drawing.Point(0, 0)
        Me.picIco.Name = "picIco"
        Me.picIco.Size = New System.Drawing.Size(45, 45)
        Me.picIco.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIco.TabIndex = 0
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        Me.panConsole.AutoSize = True
        Me.panConsole.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConsole.ColumnCount = 4
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.Controls.Add(Me.buHelp, 0, 0)
        Me.panConsole.Controls.Add(Me.buOk, 2, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 3, 0)
        Me.panConsole.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panConsole.Location = New System.Drawing.Point(0, 511)
        Me.panConsole.Name = "panConsole"
        Me.panConsole.Padding = New System.Windows.Forms.Padding(3)
        Me.panConsole.RowCount = 2
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.panConsole.Size = New System.Drawing.Size(784, 50)
        Me.panConsole.TabIndex = 8
        '
        'buHelp
        '
        Me.buHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buHelp.Location = New System.Drawing.Point(6, 6)
        Me.buHelp.Name = "buHelp"
        Me.buHelp.Size = New System.Drawing.Size(130, 37)
        Me.buHelp.TabIndex = 3
        Me.buHelp.Text = "&Guida"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buOk.Enabled = False
        Me.buOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buOk.Location = New System.Drawing.Point(512, 6)
        Me.buOk.Name = "buOk"
        Me.buOk.Size = New System.Drawing.Size(130, 37)
        Me.buOk.TabIndex = 1
        Me.buOk.Text = "&Aggiungi"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buCancel.Location = New System.Drawing.Point(648, 6)
        Me.buCancel.Name = "buCancel"
        Me.buCancel.Size = New System.Drawing.Size(130, 37)
        Me.buCancel.TabIndex = 2
        Me.buCancel.Text = "A&nnulla"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'tabFilter
        '
        Me.tabFilter.FlipButtons = False
        Me.tabFilter.Location = New System.Drawing.Point(0, 45)
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.RenderStyle = System.Windows.Forms.ToolStripRenderMode.Custom
        Me.tabFilter.SelectedTab = Nothing
        Me.tabFilter.Size = New System.Drawing.Size(784, 25)
        Me.tabFilter.TabIndex = 9
        Me.tabFilter.Text = "TabStrip1"
        Me.tabFilter.UseVisualStyles = True
        '
        'grdEntities
        '
        Me.grdEntities.AllColumns.Add(Me.colDescription)
        Me.grdEntities.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdEntities.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDescription})
        Me.grdEntities.DataSource = Nothing
        Me.grdEntities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdEntities.FullRowSelect = True
        Me.grdEntities.GridLines = True
        Me.grdEntities.HideSelection = False
        Me.grdEntities.Location = New System.Drawing.Point(0, 70)
        Me.grdEntities.MultiSelect = False
        Me.grdEntities.Name = "grdEntities"
        Me.grdEntities.OwnerDraw = True
        Me.grdEntities.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdEntities.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdEntities.ShowCommandMenuOnRightClick = True
        Me.grdEntities.Size = New System.Drawing.Size(784, 441)
        Me.grdEntities.TabIndex = 10
        Me.grdEntities.TintSortColumn = True
        Me.grdEntities.UseCompatibleStateImageBehavior = False
        Me.grdEntities.UseCustomSelectionColors = True
        Me.grdEntities.UseFiltering = True
        Me.grdEntities.View = System.Windows.Forms.View.Details
        '
        'colDescription
        '
        Me.colDescription.AspectName = "Description"
        Me.colDescription.FillsFreeSpace = True
        Me.colDescription.IsTileViewColumn = True
        Me.colDescription.Text = "Elemento"
        '
        'frmAddItem
        '
        Me.AcceptButton = Me.buOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.grdEntities)
        Me.Controls.Add(Me.tabFilter)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmAddItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Aggiungi elemento"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        CType(Me.grdEntities, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Protected Friend WithEvents labJunk As System.Windows.Forms.Label
    Protected Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Protected WithEvents buHelp As System.Windows.Forms.Button
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents tabFilter As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents grdEntities As BrightIdeasSoftware.DataListView
    Friend WithEvents colDescription As BrightIdeasSoftware.OLVColumn
End Class
End Namespace
