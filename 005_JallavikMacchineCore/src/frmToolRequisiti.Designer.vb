<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolRequisiti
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolRequisiti))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.grdRequisiti = New Jallavik.Framework.UI.List.ucDataListView()
        Me.barSelection = New System.Windows.Forms.ToolStrip()
        Me.buSelConformi = New System.Windows.Forms.ToolStripDropDownButton()
        Me.buSelNone = New System.Windows.Forms.ToolStripButton()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panAll = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.SuspendLayout()
        CType(Me.grdRequisiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barSelection.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panAll.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.grdRequisiti)
        Me.panMain.Panel1.Controls.Add(Me.barSelection)
        '
        'grdRequisiti
        '
        Me.grdRequisiti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdRequisiti.DataSource = Nothing
        resources.ApplyResources(Me.grdRequisiti, "grdRequisiti")
        Me.grdRequisiti.FullRowSelect = True
        Me.grdRequisiti.GridLines = True
        Me.grdRequisiti.HideSelection = False
        Me.grdRequisiti.MultiSelect = False
        Me.grdRequisiti.Name = "grdRequisiti"
        Me.grdRequisiti.OwnerDraw = True
        Me.grdRequisiti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdRequisiti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdRequisiti.ShowCommandMenuOnRightClick = True
        Me.grdRequisiti.ShowGroups = False
        Me.grdRequisiti.TintSortColumn = True
        Me.grdRequisiti.UseCompatibleStateImageBehavior = False
        Me.grdRequisiti.UseCustomSelectionColors = True
        Me.grdRequisiti.UseFiltering = True
        Me.grdRequisiti.View = System.Windows.Forms.View.Details
        '
        'barSelection
        '
        resources.ApplyResources(Me.barSelection, "barSelection")
        Me.barSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buSelConformi, Me.buSelNone})
        Me.barSelection.Name = "barSelection"
        '
        'buSelConformi
        '
        Me.buSelConformi.Image = Global.Jallavik.Macchine.Core.Resources.Resources.StatoTERs16
        resources.ApplyResources(Me.buSelConformi, "buSelConformi")
        Me.buSelConformi.Name = "buSelConformi"
        '
        'buSelNone
        '
        Me.buSelNone.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDels16
        resources.ApplyResources(Me.buSelNone, "buSelNone")
        Me.buSelNone.Name = "buSelNone"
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
        'frmToolRequisiti
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panAll)
        Me.Controls.Add(Me.panTitolo)
        Me.Name = "frmToolRequisiti"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panMain.Panel1.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        CType(Me.grdRequisiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barSelection.ResumeLayout(False)
        Me.barSelection.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panAll.ResumeLayout(False)
        Me.panAll.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents grdRequisiti As Jallavik.Framework.UI.List.ucDataListView
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents barSelection As System.Windows.Forms.ToolStrip
    Friend WithEvents buSelConformi As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents buSelNone As System.Windows.Forms.ToolStripButton
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panAll As System.Windows.Forms.TableLayoutPanel
End Class
