Namespace Files.Sharing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolProfile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolProfile))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.barMan = New System.Windows.Forms.ToolStrip()
        Me.buAdd = New System.Windows.Forms.ToolStripButton()
        Me.sep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.buCopy = New System.Windows.Forms.ToolStripButton()
        Me.buDel = New System.Windows.Forms.ToolStripButton()
        Me.comFiltro = New System.Windows.Forms.ToolStripComboBox()
        Me.labFiltro = New System.Windows.Forms.ToolStripButton()
        Me.buPro = New System.Windows.Forms.ToolStripButton()
        Me.sep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.buOptions = New System.Windows.Forms.ToolStripButton()
        Me.grdProfiles = New Jallavik.Framework.UI.List.ucDataListView()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barMan.SuspendLayout()
        CType(Me.grdProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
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
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.FileSharings32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'barMan
        '
        Me.barMan.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buAdd, Me.sep01, Me.buCopy, Me.buDel, Me.comFiltro, Me.labFiltro, Me.buPro, Me.sep02, Me.buOptions})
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
        Me.labFiltro.CheckOnClick = True
        Me.labFiltro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.labFiltro, "labFiltro")
        Me.labFiltro.Name = "labFiltro"
        '
        'buPro
        '
        Me.buPro.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPros16
        resources.ApplyResources(Me.buPro, "buPro")
        Me.buPro.Name = "buPro"
        '
        'sep02
        '
        Me.sep02.Name = "sep02"
        resources.ApplyResources(Me.sep02, "sep02")
        '
        'buOptions
        '
        Me.buOptions.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrToolAdms16
        resources.ApplyResources(Me.buOptions, "buOptions")
        Me.buOptions.Name = "buOptions"
        '
        'grdProfiles
        '
        Me.grdProfiles.AllowWordWrap = False
        resources.ApplyResources(Me.grdProfiles, "grdProfiles")
        Me.grdProfiles.BindingSourceFilter = Nothing
        Me.grdProfiles.ColumnCheckVisible = False
        Me.grdProfiles.ColumnIconVisible = False
        Me.grdProfiles.ColumnRadioVisible = False
        Me.grdProfiles.DataSource = Nothing
        Me.grdProfiles.FullRowSelect = True
        Me.grdProfiles.GridLines = True
        Me.grdProfiles.HideSelection = False
        Me.grdProfiles.MultiSelect = False
        Me.grdProfiles.Name = "grdProfiles"
        Me.grdProfiles.Overlay = Nothing
        Me.grdProfiles.OwnerDraw = True
        Me.grdProfiles.PrimaryKeyName = "GUID"
        Me.grdProfiles.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdProfiles.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdProfiles.ShowCommandMenuOnRightClick = True
        Me.grdProfiles.ShowGroups = False
        Me.grdProfiles.TableLayout = Nothing
        Me.grdProfiles.TintSortColumn = True
        Me.grdProfiles.UseCompatibleStateImageBehavior = False
        Me.grdProfiles.UseCustomSelectionColors = True
        Me.grdProfiles.UseFiltering = True
        Me.grdProfiles.View = System.Windows.Forms.View.Details
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.barMan)
        Me.panMain.Controls.Add(Me.grdProfiles)
        Me.panMain.Name = "panMain"
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.buHelp.Name = "buHelp"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'frmToolProfile
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.buHelp)
        Me.Controls.Add(Me.buOk)
        Me.Controls.Add(Me.buCancel)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTitolo)
        Me.Name = "frmToolProfile"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barMan.ResumeLayout(False)
        Me.barMan.PerformLayout()
        CType(Me.grdProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents barMan As System.Windows.Forms.ToolStrip
    Friend WithEvents buAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents buDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents comFiltro As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents grdProfiles As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents buPro As System.Windows.Forms.ToolStripButton
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents sep02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents labFiltro As System.Windows.Forms.ToolStripButton
End Class
End Namespace
