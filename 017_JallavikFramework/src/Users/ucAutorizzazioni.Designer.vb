Namespace Jallavik.Framework.Users
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAutorizzazioni
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tabFiltro As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents P1 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents P2 As Jallavik.Framework.UI.Tabs.TabStripButton

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAutorizzazioni))
        Me.panAut = New System.Windows.Forms.SplitContainer()
        Me.grdAut = New Jallavik.Framework.UI.ucDataListView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.labID = New System.Windows.Forms.Label()
        Me.labOperazione = New System.Windows.Forms.Label()
        Me.comValore = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.buDefault = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.bsLocaleValore = New System.Windows.Forms.BindingSource(Me.components)
        Me.tipProv = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabFiltro = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P3 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P4 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P5 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P6 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        CType(Me.panAut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAut.Panel1.SuspendLayout()
        Me.panAut.Panel2.SuspendLayout()
        Me.panAut.SuspendLayout()
        CType(Me.grdAut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.bsLocaleValore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFiltro.SuspendLayout()
        Me.SuspendLayout()
        '
        'panAut
        '
        resources.ApplyResources(Me.panAut, "panAut")
        Me.panAut.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panAut.Name = "panAut"
        '
        'panAut.Panel1
        '
        resources.ApplyResources(Me.panAut.Panel1, "panAut.Panel1")
        Me.panAut.Panel1.Controls.Add(Me.grdAut)
        Me.tipProv.SetToolTip(Me.panAut.Panel1, resources.GetString("panAut.Panel1.ToolTip"))
        '
        'panAut.Panel2
        '
        resources.ApplyResources(Me.panAut.Panel2, "panAut.Panel2")
        Me.panAut.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.tipProv.SetToolTip(Me.panAut.Panel2, resources.GetString("panAut.Panel2.ToolTip"))
        Me.tipProv.SetToolTip(Me.panAut, resources.GetString("panAut.ToolTip"))
        '
        'grdAut
        '
        resources.ApplyResources(Me.grdAut, "grdAut")
        Me.grdAut.AllowWordWrap = False
        Me.grdAut.BindingSourceDataMember = ""
        Me.grdAut.BindingSourceDataSource = Nothing
        Me.grdAut.BindingSourceFilter = Nothing
        Me.grdAut.ColumnCheckVisible = False
        Me.grdAut.ColumnIconVisible = False
        Me.grdAut.ColumnRadioVisible = False
        Me.grdAut.DataSource = Nothing
        Me.grdAut.FullRowSelect = True
        Me.grdAut.GridLines = True
        Me.grdAut.HideSelection = False
        Me.grdAut.MultiSelect = False
        Me.grdAut.Name = "grdAut"
        Me.grdAut.Overlay = Nothing
        Me.grdAut.OverlayText.Text = resources.GetString("resource.Text")
        Me.grdAut.OwnerDraw = True
        Me.grdAut.PrimaryKeyName = "GUID"
        Me.grdAut.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAut.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdAut.ShowCommandMenuOnRightClick = True
        Me.grdAut.ShowGroups = False
        Me.grdAut.TableLayout = ""
        Me.grdAut.TintSortColumn = True
        Me.tipProv.SetToolTip(Me.grdAut, resources.GetString("grdAut.ToolTip"))
        Me.grdAut.UseCompatibleStateImageBehavior = False
        Me.grdAut.UseCustomSelectionColors = True
        Me.grdAut.UseFiltering = True
        Me.grdAut.View = System.Windows.Forms.View.Details
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.txtDS, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.labID, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.labOperazione, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.comValore, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.buDefault, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.buHelp, 4, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.tipProv.SetToolTip(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.ToolTip"))
        '
        'txtDS
        '
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtDS, 5)
        Me.txtDS.Name = "txtDS"
        Me.txtDS.ReadOnly = True
        Me.tipProv.SetToolTip(Me.txtDS, resources.GetString("txtDS.ToolTip"))
        '
        'labID
        '
        resources.ApplyResources(Me.labID, "labID")
        Me.labID.Name = "labID"
        Me.tipProv.SetToolTip(Me.labID, resources.GetString("labID.ToolTip"))
        '
        'labOperazione
        '
        resources.ApplyResources(Me.labOperazione, "labOperazione")
        Me.labOperazione.Name = "labOperazione"
        Me.tipProv.SetToolTip(Me.labOperazione, resources.GetString("labOperazione.ToolTip"))
        '
        'comValore
        '
        resources.ApplyResources(Me.comValore, "comValore")
        Me.comValore.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comValore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comValore.FormattingEnabled = True
        Me.comValore.ImageList = Nothing
        Me.comValore.Indent = 0
        Me.comValore.Name = "comValore"
        Me.tipProv.SetToolTip(Me.comValore, resources.GetString("comValore.ToolTip"))
        '
        'buDefault
        '
        resources.ApplyResources(Me.buDefault, "buDefault")
        Me.buDefault.Image = My.Resources.Resources.aut000s16
        Me.buDefault.Name = "buDefault"
        Me.tipProv.SetToolTip(Me.buDefault, resources.GetString("buDefault.ToolTip"))
        Me.buDefault.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Image = My.Resources.Resources.tbrHelps16
        Me.buHelp.Name = "buHelp"
        Me.tipProv.SetToolTip(Me.buHelp, resources.GetString("buHelp.ToolTip"))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'tabFiltro
        '
        resources.ApplyResources(Me.tabFiltro, "tabFiltro")
        Me.tabFiltro.FlipButtons = False
        Me.tabFiltro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P1, Me.P2, Me.P3, Me.P4, Me.P5, Me.P6})
        Me.tabFiltro.Name = "tabFiltro"
        Me.tabFiltro.RenderStyle = System.Windows.Forms.ToolStripRenderMode.Custom
        Me.tabFiltro.SelectedTab = Me.P1
        Me.tipProv.SetToolTip(Me.tabFiltro, resources.GetString("tabFiltro.ToolTip"))
        Me.tabFiltro.UseVisualStyles = True
        '
        'P1
        '
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Checked = True
        Me.P1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.IsSelected = True
        Me.P1.Margin = New System.Windows.Forms.Padding(0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(0)
        Me.P1.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.Tag = "Ruolo >= 0"
        '
        'P2
        '
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P2.IsSelected = False
        Me.P2.Margin = New System.Windows.Forms.Padding(0)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(0)
        Me.P2.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P2.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P2.Tag = "Ruolo = 0"
        '
        'P3
        '
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P3.IsSelected = False
        Me.P3.Margin = New System.Windows.Forms.Padding(0)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(0)
        Me.P3.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P3.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P3.Tag = "Ruolo = 1"
        '
        'P4
        '
        resources.ApplyResources(Me.P4, "P4")
        Me.P4.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P4.IsSelected = False
        Me.P4.Margin = New System.Windows.Forms.Padding(0)
        Me.P4.Name = "P4"
        Me.P4.Padding = New System.Windows.Forms.Padding(0)
        Me.P4.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P4.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P4.Tag = "Ruolo = 2"
        '
        'P5
        '
        resources.ApplyResources(Me.P5, "P5")
        Me.P5.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P5.IsSelected = False
        Me.P5.Margin = New System.Windows.Forms.Padding(0)
        Me.P5.Name = "P5"
        Me.P5.Padding = New System.Windows.Forms.Padding(0)
        Me.P5.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P5.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P5.Tag = "Ruolo = 10"
        '
        'P6
        '
        resources.ApplyResources(Me.P6, "P6")
        Me.P6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P6.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P6.IsSelected = False
        Me.P6.Margin = New System.Windows.Forms.Padding(0)
        Me.P6.Name = "P6"
        Me.P6.Padding = New System.Windows.Forms.Padding(0)
        Me.P6.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P6.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P6.Tag = "Ruolo = 255"
        '
        'ucAutorizzazioni
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panAut)
        Me.Controls.Add(Me.tabFiltro)
        Me.Name = "ucAutorizzazioni"
        Me.tipProv.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.panAut.Panel1.ResumeLayout(False)
        Me.panAut.Panel2.ResumeLayout(False)
        CType(Me.panAut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAut.ResumeLayout(False)
        CType(Me.grdAut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.bsLocaleValore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFiltro.ResumeLayout(False)
        Me.tabFiltro.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panAut As System.Windows.Forms.SplitContainer
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents P3 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents P4 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents P5 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents P6 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents grdAut As Jallavik.Framework.UI.ucDataListView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labOperazione As System.Windows.Forms.Label
    Friend WithEvents comValore As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents bsLocaleValore As System.Windows.Forms.BindingSource
    Friend WithEvents labID As System.Windows.Forms.Label
    Friend WithEvents buDefault As System.Windows.Forms.Button
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents tipProv As System.Windows.Forms.ToolTip

End Class
End Namespace
