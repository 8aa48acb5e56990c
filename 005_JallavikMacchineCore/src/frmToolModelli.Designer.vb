<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolModelli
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolModelli))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.grdModelli = New Jallavik.Framework.UI.List.ucDataListView()
        Me.barMan = New System.Windows.Forms.ToolStrip()
        Me.buAdd = New System.Windows.Forms.ToolStripButton()
        Me.sep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.buCopy = New System.Windows.Forms.ToolStripButton()
        Me.buDel = New System.Windows.Forms.ToolStripButton()
        Me.comFiltro = New System.Windows.Forms.ToolStripComboBox()
        Me.labFiltro = New System.Windows.Forms.ToolStripLabel()
        Me.panEditor = New System.Windows.Forms.TableLayoutPanel()
        Me.labID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.comDato = New System.Windows.Forms.ComboBox()
        Me.panRTF = New System.Windows.Forms.Panel()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.bsLocaleTipo = New System.Windows.Forms.BindingSource(Me.components)
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panAll = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        CType(Me.grdModelli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barMan.SuspendLayout()
        Me.panEditor.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panAll.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.grdModelli)
        Me.panMain.Panel1.Controls.Add(Me.barMan)
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.panEditor)
        '
        'grdModelli
        '
        Me.grdModelli.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdModelli.DataSource = Nothing
        resources.ApplyResources(Me.grdModelli, "grdModelli")
        Me.grdModelli.FullRowSelect = True
        Me.grdModelli.GridLines = True
        Me.grdModelli.HideSelection = False
        Me.grdModelli.MultiSelect = False
        Me.grdModelli.Name = "grdModelli"
        Me.grdModelli.OwnerDraw = True
        Me.grdModelli.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdModelli.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdModelli.ShowCommandMenuOnRightClick = True
        Me.grdModelli.ShowGroups = False
        Me.grdModelli.TintSortColumn = True
        Me.grdModelli.UseCompatibleStateImageBehavior = False
        Me.grdModelli.UseCustomSelectionColors = True
        Me.grdModelli.UseFiltering = True
        Me.grdModelli.View = System.Windows.Forms.View.Details
        '
        'barMan
        '
        Me.barMan.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buAdd, Me.sep01, Me.buCopy, Me.buDel, Me.comFiltro, Me.labFiltro})
        resources.ApplyResources(Me.barMan, "barMan")
        Me.barMan.Name = "barMan"
        '
        'buAdd
        '
        Me.buAdd.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrAdds16
        resources.ApplyResources(Me.buAdd, "buAdd")
        Me.buAdd.Name = "buAdd"
        '
        'sep01
        '
        Me.sep01.Name = "sep01"
        resources.ApplyResources(Me.sep01, "sep01")
        '
        'buCopy
        '
        Me.buCopy.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCopys16
        resources.ApplyResources(Me.buCopy, "buCopy")
        Me.buCopy.Name = "buCopy"
        '
        'buDel
        '
        Me.buDel.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDels16
        resources.ApplyResources(Me.buDel, "buDel")
        Me.buDel.Name = "buDel"
        '
        'comFiltro
        '
        Me.comFiltro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.comFiltro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFiltro.Name = "comFiltro"
        resources.ApplyResources(Me.comFiltro, "comFiltro")
        '
        'labFiltro
        '
        Me.labFiltro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.labFiltro.Name = "labFiltro"
        resources.ApplyResources(Me.labFiltro, "labFiltro")
        '
        'panEditor
        '
        resources.ApplyResources(Me.panEditor, "panEditor")
        Me.panEditor.Controls.Add(Me.labID, 0, 0)
        Me.panEditor.Controls.Add(Me.txtID, 1, 0)
        Me.panEditor.Controls.Add(Me.labDS, 2, 0)
        Me.panEditor.Controls.Add(Me.txtDS, 3, 0)
        Me.panEditor.Controls.Add(Me.comDato, 4, 0)
        Me.panEditor.Controls.Add(Me.panRTF, 0, 1)
        Me.panEditor.Name = "panEditor"
        '
        'labID
        '
        resources.ApplyResources(Me.labID, "labID")
        Me.labID.Name = "labID"
        '
        'txtID
        '
        resources.ApplyResources(Me.txtID, "txtID")
        Me.txtID.Name = "txtID"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.labDS.Name = "labDS"
        '
        'txtDS
        '
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        '
        'comDato
        '
        resources.ApplyResources(Me.comDato, "comDato")
        Me.comDato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comDato.FormattingEnabled = True
        Me.comDato.Name = "comDato"
        '
        'panRTF
        '
        Me.panEditor.SetColumnSpan(Me.panRTF, 5)
        resources.ApplyResources(Me.panRTF, "panRTF")
        Me.panRTF.Name = "panRTF"
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.TextModels32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 1, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 2, 0)
        Me.panConsole.Name = "panConsole"
        '
        'panAll
        '
        resources.ApplyResources(Me.panAll, "panAll")
        Me.panAll.Controls.Add(Me.panMain, 0, 0)
        Me.panAll.Controls.Add(Me.panConsole, 0, 1)
        Me.panAll.Name = "panAll"
        '
        'frmToolModelli
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panAll)
        Me.Controls.Add(Me.panTitolo)
        Me.Name = "frmToolModelli"
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel1.PerformLayout()
        Me.panMain.Panel2.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        CType(Me.grdModelli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barMan.ResumeLayout(False)
        Me.barMan.PerformLayout()
        Me.panEditor.ResumeLayout(False)
        Me.panEditor.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panAll.ResumeLayout(False)
        Me.panAll.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents panTitolo As Panel
    Protected WithEvents labJunk As Label
    Protected WithEvents picIco As PictureBox
    Friend WithEvents panMain As SplitContainer
    Friend WithEvents grdModelli As Jallavik.Framework.UI.List.ucDataListView
    Protected WithEvents buOk As Button
    Protected WithEvents buCancel As Button
    Friend WithEvents barMan As ToolStrip
    Friend WithEvents panEditor As TableLayoutPanel
    Friend WithEvents labID As Label
    Friend WithEvents txtID As TextBox
    Friend WithEvents labDS As Label
    Friend WithEvents txtDS As TextBox
    Friend WithEvents comDato As ComboBox
    Friend WithEvents panRTF As Panel
    Friend WithEvents buAdd As ToolStripButton
    Friend WithEvents sep01 As ToolStripSeparator
    Friend WithEvents buCopy As ToolStripButton
    Friend WithEvents buDel As ToolStripButton
    Friend WithEvents comFiltro As ToolStripComboBox
    Friend WithEvents labFiltro As ToolStripLabel
    Friend WithEvents bsLocaleTipo As BindingSource
    Friend WithEvents panConsole As TableLayoutPanel
    Friend WithEvents panAll As TableLayoutPanel
End Class
