Namespace Jallavik.Framework.Users
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditorAutorizzazioni
    Inherits System.Windows.Forms.Form

    'Form esegue la finalizzazione della classe di base.
    'Usato dalla procedura di progettazione di Windows Form per pulire l'elenco dei componenti.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorAutorizzazioni))
        Me.bsLocale = New System.Windows.Forms.BindingSource(Me.components)
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.panGRD = New System.Windows.Forms.SplitContainer()
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.txtEditor = New System.Windows.Forms.TextBox()
        Me.pro = New System.Windows.Forms.PropertyGrid()
        Me.comSave = New System.Windows.Forms.SaveFileDialog()
        Me.binNav = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.buAddItem = New System.Windows.Forms.ToolStripButton()
        Me.labCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.buRemoveItem = New System.Windows.Forms.ToolStripButton()
        Me.buMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.buMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.sep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.txtPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.sep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.buMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.buMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.sep03 = New System.Windows.Forms.ToolStripSeparator()
        Me.sep04 = New System.Windows.Forms.ToolStripSeparator()
        Me.buSave = New System.Windows.Forms.ToolStripButton()
        Me.buOpen = New System.Windows.Forms.ToolStripButton()
        Me.comOpen = New System.Windows.Forms.OpenFileDialog()
        CType(Me.bsLocale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panGRD.Panel1.SuspendLayout()
        Me.panGRD.Panel2.SuspendLayout()
        Me.panGRD.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.binNav, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.binNav.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 25)
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.panGRD)
        Me.panMain.Panel1MinSize = 600
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.pro)
        Me.panMain.Size = New System.Drawing.Size(792, 541)
        Me.panMain.SplitterDistance = 600
        Me.panMain.TabIndex = 1
        '
        'panGRD
        '
        Me.panGRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGRD.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panGRD.Location = New System.Drawing.Point(0, 0)
        Me.panGRD.Name = "panGRD"
        Me.panGRD.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panGRD.Panel1
        '
        Me.panGRD.Panel1.Controls.Add(Me.grd)
        '
        'panGRD.Panel2
        '
        Me.panGRD.Panel2.Controls.Add(Me.txtEditor)
        Me.panGRD.Size = New System.Drawing.Size(600, 541)
        Me.panGRD.SplitterDistance = 400
        Me.panGRD.TabIndex = 1
        '
        'grd
        '
        Me.grd.AllowUserToOrderColumns = True
        Me.grd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(0, 0)
        Me.grd.MultiSelect = False
        Me.grd.Name = "grd"
        Me.grd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grd.Size = New System.Drawing.Size(600, 400)
        Me.grd.TabIndex = 0
        '
        'txtEditor
        '
        Me.txtEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEditor.Location = New System.Drawing.Point(0, 0)
        Me.txtEditor.Multiline = True
        Me.txtEditor.Name = "txtEditor"
        Me.txtEditor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEditor.Size = New System.Drawing.Size(600, 137)
        Me.txtEditor.TabIndex = 0
        '
        'pro
        '
        Me.pro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pro.Location = New System.Drawing.Point(0, 0)
        Me.pro.Name = "pro"
        Me.pro.Size = New System.Drawing.Size(188, 541)
        Me.pro.TabIndex = 0
        '
        'comSave
        '
        Me.comSave.DefaultExt = "AUT"
        Me.comSave.FileName = "Authorizations.aut"
        Me.comSave.Filter = "File AUT|*.AUT|Tutti i file|*.*"
        Me.comSave.Title = "Salva in formato AUT"
        '
        'binNav
        '
        Me.binNav.AddNewItem = Me.buAddItem
        Me.binNav.BindingSource = Me.bsLocale
        Me.binNav.CountItem = Me.labCountItem
        Me.binNav.DeleteItem = Me.buRemoveItem
        Me.binNav.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buMoveFirstItem, Me.buMovePreviousItem, Me.sep01, Me.txtPositionItem, Me.labCountItem, Me.sep02, Me.buMoveNextItem, Me.buMoveLastItem, Me.sep03, Me.buAddItem, Me.buRemoveItem, Me.sep04, Me.buSave, Me.buOpen})
        Me.binNav.Location = New System.Drawing.Point(0, 0)
        Me.binNav.MoveFirstItem = Me.buMoveFirstItem
        Me.binNav.MoveLastItem = Me.buMoveLastItem
        Me.binNav.MoveNextItem = Me.buMoveNextItem
        Me.binNav.MovePreviousItem = Me.buMovePreviousItem
        Me.binNav.Name = "binNav"
        Me.binNav.PositionItem = Me.txtPositionItem
        Me.binNav.Size = New System.Drawing.Size(792, 25)
        Me.binNav.TabIndex = 2
        Me.binNav.Text = "BindingNavigator1"
        '
        'buAddItem
        '
        Me.buAddItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buAddItem.Image = CType(resources.GetObject("buAddItem.Image"), System.Drawing.Image)
        Me.buAddItem.Name = "buAddItem"
        Me.buAddItem.RightToLeftAutoMirrorImage = True
        Me.buAddItem.Size = New System.Drawing.Size(23, 22)
        Me.buAddItem.Text = "Aggiungi nuovo"
        '
        'labCountItem
        '
        Me.labCountItem.Name = "labCountItem"
        Me.labCountItem.Size = New System.Drawing.Size(34, 22)
        Me.labCountItem.Text = "di {0}"
        Me.labCountItem.ToolTipText = "Numero totale di elementi"
        '
        'buRemoveItem
        '
        Me.buRemoveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buRemoveItem.Image = CType(resources.GetObject("buRemoveItem.Image"), System.Drawing.Image)
        Me.buRemoveItem.Name = "buRemoveItem"
        Me.buRemoveItem.RightToLeftAutoMirrorImage = True
        Me.buRemoveItem.Size = New System.Drawing.Size(23, 22)
        Me.buRemoveItem.Text = "Elimina"
        '
        'buMoveFirstItem
        '
        Me.buMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buMoveFirstItem.Image = CType(resources.GetObject("buMoveFirstItem.Image"), System.Drawing.Image)
        Me.buMoveFirstItem.Name = "buMoveFirstItem"
        Me.buMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.buMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.buMoveFirstItem.Text = "Sposta in prima posizione"
        '
        'buMovePreviousItem
        '
        Me.buMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buMovePreviousItem.Image = CType(resources.GetObject("buMovePreviousItem.Image"), System.Drawing.Image)
        Me.buMovePreviousItem.Name = "buMovePreviousItem"
        Me.buMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.buMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.buMovePreviousItem.Text = "Sposta indietro"
        '
        'sep01
        '
        Me.sep01.Name = "sep01"
        Me.sep01.Size = New System.Drawing.Size(6, 25)
        '
        'txtPositionItem
        '
        Me.txtPositionItem.AccessibleName = "Posizione"
        Me.txtPositionItem.AutoSize = False
        Me.txtPositionItem.Name = "txtPositionItem"
        Me.txtPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.txtPositionItem.Text = "0"
        Me.txtPositionItem.ToolTipText = "Posizione corrente"
        '
        'sep02
        '
        Me.sep02.Name = "sep02"
        Me.sep02.Size = New System.Drawing.Size(6, 25)
        '
        'buMoveNextItem
        '
        Me.buMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buMoveNextItem.Image = CType(resources.GetObject("buMoveNextItem.Image"), System.Drawing.Image)
        Me.buMoveNextItem.Name = "buMoveNextItem"
        Me.buMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.buMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.buMoveNextItem.Text = "Sposta avanti"
        '
        'buMoveLastItem
        '
        Me.buMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buMoveLastItem.Image = CType(resources.GetObject("buMoveLastItem.Image"), System.Drawing.Image)
        Me.buMoveLastItem.Name = "buMoveLastItem"
        Me.buMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.buMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.buMoveLastItem.Text = "Sposta in ultima posizione"
        '
        'sep03
        '
        Me.sep03.Name = "sep03"
        Me.sep03.Size = New System.Drawing.Size(6, 25)
        '
        'sep04
        '
        Me.sep04.Name = "sep04"
        Me.sep04.Size = New System.Drawing.Size(6, 25)
        '
        'buSave
        '
        Me.buSave.Image = My.Resources.Resources.tbrSaves16
        Me.buSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSave.Name = "buSave"
        Me.buSave.Size = New System.Drawing.Size(53, 22)
        Me.buSave.Text = "Salva"
        '
        'buOpen
        '
        Me.buOpen.Image = CType(resources.GetObject("buOpen.Image"), System.Drawing.Image)
        Me.buOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buOpen.Name = "buOpen"
        Me.buOpen.Size = New System.Drawing.Size(46, 22)
        Me.buOpen.Text = "Apri"
        '
        'comOpen
        '
        Me.comOpen.DefaultExt = "AUT"
        Me.comOpen.FileName = "Authorizations.aut"
        Me.comOpen.Filter = "File AUT|*.AUT|Tutti i file|*.*"
        Me.comOpen.Title = "Apri file di autorizzazioni"
        '
        'frmEditorAutorizzazioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.binNav)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmEditorAutorizzazioni"
        Me.Text = "Editor Autorizzazioni"
        CType(Me.bsLocale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.panGRD.Panel1.ResumeLayout(False)
        Me.panGRD.Panel2.ResumeLayout(False)
        Me.panGRD.Panel2.PerformLayout()
        Me.panGRD.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.binNav, System.ComponentModel.ISupportInitialize).EndInit()
        Me.binNav.ResumeLayout(False)
        Me.binNav.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bsLocale As System.Windows.Forms.BindingSource
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents pro As System.Windows.Forms.PropertyGrid
    Friend WithEvents comSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents panGRD As System.Windows.Forms.SplitContainer
    Friend WithEvents txtEditor As System.Windows.Forms.TextBox
    Friend WithEvents binNav As System.Windows.Forms.BindingNavigator
    Friend WithEvents buAddItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents labCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents buRemoveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents buMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents buMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents sep02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents buMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep03 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sep04 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents buOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents comOpen As System.Windows.Forms.OpenFileDialog
End Class
End Namespace
