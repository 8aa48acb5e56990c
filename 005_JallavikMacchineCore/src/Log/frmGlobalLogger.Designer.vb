Namespace Log
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGlobalLogger
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalLogger))
        Me.panP2 = New System.Windows.Forms.SplitContainer()
        Me.grdSessions = New Jallavik.Framework.UI.List.ucDataListView()
        Me.txtLogSession = New System.Windows.Forms.TextBox()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.tbrSave = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tbrSaveFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrSaveDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbrConfig = New System.Windows.Forms.ToolStripButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.tbrExport = New System.Windows.Forms.ToolStripButton()
        Me.tbrShare = New System.Windows.Forms.ToolStripButton()
        Me.barFile = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileShare = New System.Windows.Forms.ToolStripMenuItem()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.fraFiltro = New System.Windows.Forms.GroupBox()
        Me.panFiltro = New System.Windows.Forms.TableLayoutPanel()
        Me.labSeverity = New System.Windows.Forms.Label()
        Me.comSeverity = New System.Windows.Forms.ComboBox()
        Me.labTargetArea = New System.Windows.Forms.Label()
        Me.txtTargetArea = New System.Windows.Forms.TextBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        CType(Me.panP2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panP2.Panel1.SuspendLayout()
        Me.panP2.Panel2.SuspendLayout()
        Me.panP2.SuspendLayout()
        CType(Me.grdSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barMain.SuspendLayout()
        Me.barFile.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.fraFiltro.SuspendLayout()
        Me.panFiltro.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panP2
        '
        resources.ApplyResources(Me.panP2, "panP2")
        Me.panP2.Name = "panP2"
        '
        'panP2.Panel1
        '
        Me.panP2.Panel1.Controls.Add(Me.grdSessions)
        Me.hlpProv.SetShowHelp(Me.panP2.Panel1, CType(resources.GetObject("panP2.Panel1.ShowHelp"), Boolean))
        '
        'panP2.Panel2
        '
        Me.panP2.Panel2.Controls.Add(Me.txtLogSession)
        Me.hlpProv.SetShowHelp(Me.panP2.Panel2, CType(resources.GetObject("panP2.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panP2, CType(resources.GetObject("panP2.ShowHelp"), Boolean))
        '
        'grdSessions
        '
        Me.grdSessions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSessions.DataSource = Nothing
        resources.ApplyResources(Me.grdSessions, "grdSessions")
        Me.grdSessions.FullRowSelect = True
        Me.grdSessions.GridLines = True
        Me.grdSessions.HideSelection = False
        Me.grdSessions.MultiSelect = False
        Me.grdSessions.Name = "grdSessions"
        Me.grdSessions.OwnerDraw = True
        Me.grdSessions.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdSessions.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdSessions.ShowCommandMenuOnRightClick = True
        Me.hlpProv.SetShowHelp(Me.grdSessions, CType(resources.GetObject("grdSessions.ShowHelp"), Boolean))
        Me.grdSessions.TintSortColumn = True
        Me.grdSessions.UseCompatibleStateImageBehavior = False
        Me.grdSessions.UseCustomSelectionColors = True
        Me.grdSessions.UseFiltering = True
        Me.grdSessions.View = System.Windows.Forms.View.Details
        '
        'txtLogSession
        '
        Me.txtLogSession.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtLogSession, "txtLogSession")
        Me.txtLogSession.Name = "txtLogSession"
        Me.txtLogSession.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLogSession, CType(resources.GetObject("txtLogSession.ShowHelp"), Boolean))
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
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
        Me.labJunk.UseMnemonic = False
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.frmGlobalLoggers32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'barMain
        '
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrSave, Me.tbrConfig, Me.sep001, Me.tbrPrintPreview, Me.tbrPrint, Me.tbrExport, Me.tbrShare})
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.Name = "barMain"
        Me.hlpProv.SetShowHelp(Me.barMain, CType(resources.GetObject("barMain.ShowHelp"), Boolean))
        '
        'tbrSave
        '
        Me.tbrSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrSaveFile, Me.tbrSaveDB})
        Me.tbrSave.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrSaves24
        resources.ApplyResources(Me.tbrSave, "tbrSave")
        Me.tbrSave.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tbrSave.MergeIndex = 4
        Me.tbrSave.Name = "tbrSave"
        '
        'tbrSaveFile
        '
        Me.tbrSaveFile.Name = "tbrSaveFile"
        resources.ApplyResources(Me.tbrSaveFile, "tbrSaveFile")
        '
        'tbrSaveDB
        '
        Me.tbrSaveDB.Name = "tbrSaveDB"
        resources.ApplyResources(Me.tbrSaveDB, "tbrSaveDB")
        '
        'tbrConfig
        '
        Me.tbrConfig.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrOptions24
        resources.ApplyResources(Me.tbrConfig, "tbrConfig")
        Me.tbrConfig.Name = "tbrConfig"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'tbrPrintPreview
        '
        Me.tbrPrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews24
        resources.ApplyResources(Me.tbrPrintPreview, "tbrPrintPreview")
        Me.tbrPrintPreview.Name = "tbrPrintPreview"
        '
        'tbrPrint
        '
        Me.tbrPrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints24
        resources.ApplyResources(Me.tbrPrint, "tbrPrint")
        Me.tbrPrint.Name = "tbrPrint"
        '
        'tbrExport
        '
        Me.tbrExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports24
        resources.ApplyResources(Me.tbrExport, "tbrExport")
        Me.tbrExport.Name = "tbrExport"
        '
        'tbrShare
        '
        Me.tbrShare.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrShares24
        resources.ApplyResources(Me.tbrShare, "tbrShare")
        Me.tbrShare.Name = "tbrShare"
        '
        'barFile
        '
        Me.barFile.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        resources.ApplyResources(Me.barFile, "barFile")
        Me.barFile.Name = "barFile"
        Me.hlpProv.SetShowHelp(Me.barFile, CType(resources.GetObject("barFile.ShowHelp"), Boolean))
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSave, Me.mnuFileExport, Me.mnuFilePrint, Me.mnuFilePrintPreview, Me.mnuFileShare})
        Me.mnuFile.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuFileSave
        '
        Me.mnuFileSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSaveFile, Me.mnuFileSaveDB})
        Me.mnuFileSave.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrSaves16
        Me.mnuFileSave.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFileSave.MergeIndex = 3
        Me.mnuFileSave.Name = "mnuFileSave"
        resources.ApplyResources(Me.mnuFileSave, "mnuFileSave")
        '
        'mnuFileSaveFile
        '
        Me.mnuFileSaveFile.Name = "mnuFileSaveFile"
        resources.ApplyResources(Me.mnuFileSaveFile, "mnuFileSaveFile")
        '
        'mnuFileSaveDB
        '
        Me.mnuFileSaveDB.Name = "mnuFileSaveDB"
        resources.ApplyResources(Me.mnuFileSaveDB, "mnuFileSaveDB")
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports16
        Me.mnuFileExport.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFileExport.MergeIndex = 6
        Me.mnuFileExport.Name = "mnuFileExport"
        resources.ApplyResources(Me.mnuFileExport, "mnuFileExport")
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints16
        Me.mnuFilePrint.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrint.MergeIndex = 6
        Me.mnuFilePrint.Name = "mnuFilePrint"
        resources.ApplyResources(Me.mnuFilePrint, "mnuFilePrint")
        '
        'mnuFilePrintPreview
        '
        Me.mnuFilePrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews16
        Me.mnuFilePrintPreview.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrintPreview.MergeIndex = 6
        Me.mnuFilePrintPreview.Name = "mnuFilePrintPreview"
        resources.ApplyResources(Me.mnuFilePrintPreview, "mnuFilePrintPreview")
        '
        'mnuFileShare
        '
        Me.mnuFileShare.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrShares16
        Me.mnuFileShare.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFileShare.MergeIndex = 9
        Me.mnuFileShare.Name = "mnuFileShare"
        resources.ApplyResources(Me.mnuFileShare, "mnuFileShare")
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.hlpProv.SetHelpKeyword(Me.P1, resources.GetString("P1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P1, CType(resources.GetObject("P1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        resources.ApplyResources(Me.panP1, "panP1")
        Me.panP1.Controls.Add(Me.fraFiltro, 0, 0)
        Me.panP1.Controls.Add(Me.txtLog, 0, 1)
        Me.panP1.Name = "panP1"
        Me.hlpProv.SetShowHelp(Me.panP1, CType(resources.GetObject("panP1.ShowHelp"), Boolean))
        '
        'fraFiltro
        '
        resources.ApplyResources(Me.fraFiltro, "fraFiltro")
        Me.fraFiltro.Controls.Add(Me.panFiltro)
        Me.fraFiltro.Name = "fraFiltro"
        Me.hlpProv.SetShowHelp(Me.fraFiltro, CType(resources.GetObject("fraFiltro.ShowHelp"), Boolean))
        Me.fraFiltro.TabStop = False
        '
        'panFiltro
        '
        resources.ApplyResources(Me.panFiltro, "panFiltro")
        Me.panFiltro.Controls.Add(Me.labSeverity, 0, 0)
        Me.panFiltro.Controls.Add(Me.comSeverity, 1, 0)
        Me.panFiltro.Controls.Add(Me.labTargetArea, 2, 0)
        Me.panFiltro.Controls.Add(Me.txtTargetArea, 3, 0)
        Me.panFiltro.Name = "panFiltro"
        Me.hlpProv.SetShowHelp(Me.panFiltro, CType(resources.GetObject("panFiltro.ShowHelp"), Boolean))
        '
        'labSeverity
        '
        resources.ApplyResources(Me.labSeverity, "labSeverity")
        Me.labSeverity.Name = "labSeverity"
        Me.hlpProv.SetShowHelp(Me.labSeverity, CType(resources.GetObject("labSeverity.ShowHelp"), Boolean))
        '
        'comSeverity
        '
        resources.ApplyResources(Me.comSeverity, "comSeverity")
        Me.comSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comSeverity.FormattingEnabled = True
        Me.comSeverity.Name = "comSeverity"
        Me.hlpProv.SetShowHelp(Me.comSeverity, CType(resources.GetObject("comSeverity.ShowHelp"), Boolean))
        '
        'labTargetArea
        '
        resources.ApplyResources(Me.labTargetArea, "labTargetArea")
        Me.labTargetArea.Name = "labTargetArea"
        Me.hlpProv.SetShowHelp(Me.labTargetArea, CType(resources.GetObject("labTargetArea.ShowHelp"), Boolean))
        '
        'txtTargetArea
        '
        resources.ApplyResources(Me.txtTargetArea, "txtTargetArea")
        Me.txtTargetArea.Name = "txtTargetArea"
        Me.hlpProv.SetShowHelp(Me.txtTargetArea, CType(resources.GetObject("txtTargetArea.ShowHelp"), Boolean))
        '
        'txtLog
        '
        Me.txtLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtLog, "txtLog")
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLog, CType(resources.GetObject("txtLog.ShowHelp"), Boolean))
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panP2)
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'P3
        '
        Me.hlpProv.SetHelpKeyword(Me.P3, resources.GetString("P3.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P3, CType(resources.GetObject("P3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.hlpProv.SetShowHelp(Me.P3, CType(resources.GetObject("P3.ShowHelp"), Boolean))
        Me.P3.UseVisualStyleBackColor = True
        '
        'frmGlobalLogger
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.T1)
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.barFile)
        Me.Controls.Add(Me.barMain)
        Me.DockAreas = CType(((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document, Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmGlobalLogger"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.panP2.Panel1.ResumeLayout(False)
        Me.panP2.Panel2.ResumeLayout(False)
        Me.panP2.Panel2.PerformLayout()
        CType(Me.panP2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panP2.ResumeLayout(False)
        CType(Me.grdSessions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.barFile.ResumeLayout(False)
        Me.barFile.PerformLayout()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.fraFiltro.ResumeLayout(False)
        Me.fraFiltro.PerformLayout()
        Me.panFiltro.ResumeLayout(False)
        Me.panFiltro.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Protected WithEvents barMain As System.Windows.Forms.ToolStrip
    Protected WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Protected WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents barFile As System.Windows.Forms.MenuStrip
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fraFiltro As System.Windows.Forms.GroupBox
    Friend WithEvents panFiltro As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labSeverity As System.Windows.Forms.Label
    Friend WithEvents comSeverity As System.Windows.Forms.ComboBox
    Friend WithEvents labTargetArea As System.Windows.Forms.Label
    Friend WithEvents txtTargetArea As System.Windows.Forms.TextBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents panP2 As System.Windows.Forms.SplitContainer
    Friend WithEvents grdSessions As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents txtLogSession As System.Windows.Forms.TextBox
    Protected WithEvents tbrSave As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbrSaveFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrSaveDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrConfig As System.Windows.Forms.ToolStripButton
    Public WithEvents tbrPrintPreview As System.Windows.Forms.ToolStripButton
    Public WithEvents tbrExport As System.Windows.Forms.ToolStripButton
    Public WithEvents tbrShare As System.Windows.Forms.ToolStripButton
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveDB As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileShare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
