<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocUtenteConfigurazione
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocUtenteConfigurazione))
    Me.panMain = New System.Windows.Forms.SplitContainer()
    Me.panGrid = New System.Windows.Forms.TableLayoutPanel()
    Me.opiGlobal = New System.Windows.Forms.RadioButton()
    Me.opiUtente = New System.Windows.Forms.RadioButton()
    Me.comUtente = New System.Windows.Forms.ComboBox()
    Me.grdConfig = New Jallavik.Framework.UI.List.ucDataListView()
    Me.txtDato = New System.Windows.Forms.TextBox()
    Me.panTitolo = New System.Windows.Forms.Panel()
    Me.labJunk = New System.Windows.Forms.Label()
    Me.picIco = New System.Windows.Forms.PictureBox()
    CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panMain.Panel1.SuspendLayout()
    Me.panMain.Panel2.SuspendLayout()
    Me.panMain.SuspendLayout()
    Me.panGrid.SuspendLayout()
    CType(Me.grdConfig, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panTitolo.SuspendLayout()
    CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'hlpProv
    '
    resources.ApplyResources(Me.hlpProv, "hlpProv")
    '
    'panMain
    '
    resources.ApplyResources(Me.panMain, "panMain")
    Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
    Me.panMain.Name = "panMain"
    '
    'panMain.Panel1
    '
    Me.panMain.Panel1.Controls.Add(Me.panGrid)
    Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
    '
    'panMain.Panel2
    '
    Me.panMain.Panel2.Controls.Add(Me.txtDato)
    Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
    Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
    '
    'panGrid
    '
    resources.ApplyResources(Me.panGrid, "panGrid")
    Me.panGrid.Controls.Add(Me.opiGlobal, 0, 0)
    Me.panGrid.Controls.Add(Me.opiUtente, 1, 0)
    Me.panGrid.Controls.Add(Me.comUtente, 2, 0)
    Me.panGrid.Controls.Add(Me.grdConfig, 0, 1)
    Me.panGrid.Name = "panGrid"
    Me.hlpProv.SetShowHelp(Me.panGrid, CType(resources.GetObject("panGrid.ShowHelp"), Boolean))
    '
    'opiGlobal
    '
    resources.ApplyResources(Me.opiGlobal, "opiGlobal")
    Me.opiGlobal.Checked = True
    Me.opiGlobal.Name = "opiGlobal"
    Me.hlpProv.SetShowHelp(Me.opiGlobal, CType(resources.GetObject("opiGlobal.ShowHelp"), Boolean))
    Me.opiGlobal.TabStop = True
    Me.opiGlobal.UseVisualStyleBackColor = True
    '
    'opiUtente
    '
    resources.ApplyResources(Me.opiUtente, "opiUtente")
    Me.opiUtente.Name = "opiUtente"
    Me.hlpProv.SetShowHelp(Me.opiUtente, CType(resources.GetObject("opiUtente.ShowHelp"), Boolean))
    Me.opiUtente.UseVisualStyleBackColor = True
    '
    'comUtente
    '
    resources.ApplyResources(Me.comUtente, "comUtente")
    Me.comUtente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.comUtente.FormattingEnabled = True
    Me.comUtente.Name = "comUtente"
    Me.hlpProv.SetShowHelp(Me.comUtente, CType(resources.GetObject("comUtente.ShowHelp"), Boolean))
    '
    'grdConfig
    '
    Me.grdConfig.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.panGrid.SetColumnSpan(Me.grdConfig, 3)
    Me.grdConfig.DataSource = Nothing
    resources.ApplyResources(Me.grdConfig, "grdConfig")
    Me.grdConfig.FullRowSelect = True
    Me.grdConfig.GridLines = True
    Me.grdConfig.HideSelection = False
    Me.grdConfig.MultiSelect = False
    Me.grdConfig.Name = "grdConfig"
    Me.grdConfig.OwnerDraw = True
    Me.grdConfig.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
    Me.grdConfig.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
    Me.grdConfig.ShowCommandMenuOnRightClick = True
    Me.grdConfig.ShowGroups = False
    Me.hlpProv.SetShowHelp(Me.grdConfig, CType(resources.GetObject("grdConfig.ShowHelp"), Boolean))
    Me.grdConfig.TintSortColumn = True
    Me.grdConfig.UseCompatibleStateImageBehavior = False
    Me.grdConfig.UseCustomSelectionColors = True
    Me.grdConfig.UseFiltering = True
    Me.grdConfig.View = System.Windows.Forms.View.Details
    '
    'txtDato
    '
    Me.txtDato.BorderStyle = System.Windows.Forms.BorderStyle.None
    resources.ApplyResources(Me.txtDato, "txtDato")
    Me.txtDato.Name = "txtDato"
    Me.txtDato.ReadOnly = True
    Me.hlpProv.SetShowHelp(Me.txtDato, CType(resources.GetObject("txtDato.ShowHelp"), Boolean))
    '
    'panTitolo
    '
    Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.panTitolo.Controls.Add(Me.labJunk)
    Me.panTitolo.Controls.Add(Me.picIco)
    resources.ApplyResources(Me.panTitolo, "panTitolo")
    Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.panTitolo.Name = "panTitolo"
    Me.hlpProv.SetShowHelp(Me.panTitolo, CType(resources.GetObject("panTitolo.ShowHelp"), Boolean))
    '
    'labJunk
    '
    resources.ApplyResources(Me.labJunk, "labJunk")
    Me.labJunk.BackColor = System.Drawing.Color.Transparent
    Me.labJunk.Name = "labJunk"
    Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
    Me.labJunk.UseMnemonic = False
    '
    'picIco
    '
    Me.picIco.BackColor = System.Drawing.Color.Transparent
    Me.picIco.BackgroundImage = My.Resources.Resources.autSistemas32
    resources.ApplyResources(Me.picIco, "picIco")
    Me.picIco.Name = "picIco"
    Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
    Me.picIco.TabStop = False
    '
    'frmDocUtenteConfigurazione
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.panMain)
    Me.Controls.Add(Me.panTitolo)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
    Me.EnableControls = False
    Me.Name = "frmDocUtenteConfigurazione"
    Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
    Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
    Me.Controls.SetChildIndex(Me.panTitolo, 0)
    Me.Controls.SetChildIndex(Me.panMain, 0)
    CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panMain.Panel1.ResumeLayout(False)
    Me.panMain.Panel2.ResumeLayout(False)
    Me.panMain.Panel2.PerformLayout()
    CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panMain.ResumeLayout(False)
    Me.panGrid.ResumeLayout(False)
    Me.panGrid.PerformLayout()
    CType(Me.grdConfig, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panTitolo.ResumeLayout(False)
    CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Protected WithEvents panTitolo As System.Windows.Forms.Panel
  Protected WithEvents labJunk As System.Windows.Forms.Label
  Protected WithEvents picIco As System.Windows.Forms.PictureBox
  Friend WithEvents panMain As System.Windows.Forms.SplitContainer
  Friend WithEvents txtDato As System.Windows.Forms.TextBox
  Friend WithEvents panGrid As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents opiGlobal As System.Windows.Forms.RadioButton
  Friend WithEvents opiUtente As System.Windows.Forms.RadioButton
  Friend WithEvents comUtente As System.Windows.Forms.ComboBox
  Friend WithEvents grdConfig As Jallavik.Framework.UI.List.ucDataListView
End Class
