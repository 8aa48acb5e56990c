Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDocGlobalLogger
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocGlobalLogger

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.uHeaderPage = New Jallavik.Framework.UI.ucHeaderPanel()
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
        Me.panP2 = New System.Windows.Forms.SplitContainer()
        Me.grdSessions = New Jallavik.ADR.Core.UI.Grid.ucGrdImportExportLog()
        Me.txtLogSession = New System.Windows.Forms.TextBox()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.fraFiltro.SuspendLayout()
        Me.panFiltro.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.panP2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panP2.Panel1.SuspendLayout()
        Me.panP2.Panel2.SuspendLayout()
        Me.panP2.SuspendLayout()
        CType(Me.grdSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uHeaderPage
        '
        Me.uHeaderPage.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.BorderStyle = Jallavik.Framework.UI.BorderStyles.Flat
        Me.uHeaderPage.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.uHeaderPage.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.CaptionFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.uHeaderPage.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.CaptionHeight = 46
        Me.uHeaderPage.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.uHeaderPage.CaptionText = "ucHeaderPanel"
        Me.uHeaderPage.CaptionVisible = True
        Me.uHeaderPage.Dock = System.Windows.Forms.DockStyle.Top
        Me.uHeaderPage.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.GradientEnd = System.Drawing.SystemColors.Window
        Me.uHeaderPage.GradientStart = System.Drawing.SystemColors.Window
        Me.uHeaderPage.Location = New System.Drawing.Point(0, 49)
        Me.uHeaderPage.Name = "uHeaderPage"
        Me.uHeaderPage.PanelIcon = Nothing
        Me.uHeaderPage.PanelIconImageList = Nothing
        Me.uHeaderPage.PanelIconIndex = 0
        Me.uHeaderPage.PanelIconVisible = True
        Me.uHeaderPage.Size = New System.Drawing.Size(1085, 48)
        Me.uHeaderPage.TabIndex = 3
        Me.uHeaderPage.TextAntialias = True
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(0, 97)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(1085, 623)
        Me.T1.TabIndex = 4
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(1077, 589)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Sessione corrente"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        Me.panP1.ColumnCount = 1
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.Controls.Add(Me.fraFiltro, 0, 0)
        Me.panP1.Controls.Add(Me.txtLog, 0, 1)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(0, 0)
        Me.panP1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 2
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.hlpProv.SetShowHelp(Me.panP1, True)
        Me.panP1.Size = New System.Drawing.Size(1077, 589)
        Me.panP1.TabIndex = 1
        '
        'fraFiltro
        '
        Me.fraFiltro.AutoSize = True
        Me.fraFiltro.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fraFiltro.Controls.Add(Me.panFiltro)
        Me.fraFiltro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraFiltro.Location = New System.Drawing.Point(4, 5)
        Me.fraFiltro.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraFiltro.Name = "fraFiltro"
        Me.fraFiltro.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.hlpProv.SetShowHelp(Me.fraFiltro, True)
        Me.fraFiltro.Size = New System.Drawing.Size(1069, 72)
        Me.fraFiltro.TabIndex = 0
        Me.fraFiltro.TabStop = False
        Me.fraFiltro.Text = " Filtro eventi "
        '
        'panFiltro
        '
        Me.panFiltro.AutoSize = True
        Me.panFiltro.ColumnCount = 4
        Me.panFiltro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panFiltro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panFiltro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panFiltro.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panFiltro.Controls.Add(Me.labSeverity, 0, 0)
        Me.panFiltro.Controls.Add(Me.comSeverity, 1, 0)
        Me.panFiltro.Controls.Add(Me.labTargetArea, 2, 0)
        Me.panFiltro.Controls.Add(Me.txtTargetArea, 3, 0)
        Me.panFiltro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panFiltro.Location = New System.Drawing.Point(4, 25)
        Me.panFiltro.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panFiltro.Name = "panFiltro"
        Me.panFiltro.RowCount = 2
        Me.panFiltro.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panFiltro.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.hlpProv.SetShowHelp(Me.panFiltro, True)
        Me.panFiltro.Size = New System.Drawing.Size(1061, 42)
        Me.panFiltro.TabIndex = 0
        '
        'labSeverity
        '
        Me.labSeverity.AutoSize = True
        Me.labSeverity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSeverity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSeverity.Location = New System.Drawing.Point(4, 0)
        Me.labSeverity.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labSeverity.Name = "labSeverity"
        Me.hlpProv.SetShowHelp(Me.labSeverity, True)
        Me.labSeverity.Size = New System.Drawing.Size(128, 39)
        Me.labSeverity.TabIndex = 0
        Me.labSeverity.Text = "Gravità minima:"
        Me.labSeverity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comSeverity
        '
        Me.comSeverity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comSeverity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comSeverity.FormattingEnabled = True
        Me.comSeverity.Location = New System.Drawing.Point(140, 5)
        Me.comSeverity.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.comSeverity.Name = "comSeverity"
        Me.hlpProv.SetShowHelp(Me.comSeverity, True)
        Me.comSeverity.Size = New System.Drawing.Size(180, 29)
        Me.comSeverity.TabIndex = 1
        '
        'labTargetArea
        '
        Me.labTargetArea.AutoSize = True
        Me.labTargetArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTargetArea.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTargetArea.Location = New System.Drawing.Point(328, 0)
        Me.labTargetArea.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTargetArea.Name = "labTargetArea"
        Me.hlpProv.SetShowHelp(Me.labTargetArea, True)
        Me.labTargetArea.Size = New System.Drawing.Size(136, 39)
        Me.labTargetArea.TabIndex = 2
        Me.labTargetArea.Text = "Area dell'evento:"
        Me.labTargetArea.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTargetArea
        '
        Me.txtTargetArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTargetArea.Location = New System.Drawing.Point(472, 5)
        Me.txtTargetArea.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtTargetArea.MaxLength = 255
        Me.txtTargetArea.Name = "txtTargetArea"
        Me.hlpProv.SetShowHelp(Me.txtTargetArea, True)
        Me.txtTargetArea.Size = New System.Drawing.Size(585, 27)
        Me.txtTargetArea.TabIndex = 3
        '
        'txtLog
        '
        Me.txtLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLog.Font = New System.Drawing.Font("Lucida Console", 8.25!)
        Me.txtLog.Location = New System.Drawing.Point(0, 82)
        Me.txtLog.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlpProv.SetShowHelp(Me.txtLog, True)
        Me.txtLog.Size = New System.Drawing.Size(1077, 507)
        Me.txtLog.TabIndex = 1
        Me.txtLog.WordWrap = False
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panP2)
        Me.P2.Location = New System.Drawing.Point(4, 30)
        Me.P2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Name = "P2"
        Me.P2.Size = New System.Drawing.Size(1077, 589)
        Me.P2.TabIndex = 1
        Me.P2.Text = "Sessioni salvate"
        Me.P2.UseVisualStyleBackColor = True
        '
        'panP2
        '
        Me.panP2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP2.Location = New System.Drawing.Point(0, 0)
        Me.panP2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panP2.Name = "panP2"
        Me.panP2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panP2.Panel1
        '
        Me.panP2.Panel1.Controls.Add(Me.grdSessions)
        Me.panP2.Panel1MinSize = 100
        '
        'panP2.Panel2
        '
        Me.panP2.Panel2.Controls.Add(Me.txtLogSession)
        Me.hlpProv.SetShowHelp(Me.panP2, True)
        Me.panP2.Size = New System.Drawing.Size(1077, 589)
        Me.panP2.SplitterDistance = 189
        Me.panP2.SplitterWidth = 6
        Me.panP2.TabIndex = 0
        '
        'grdSessions
        '
        Me.grdSessions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSessions.DataSource = Nothing
        Me.grdSessions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSessions.FullRowSelect = True
        Me.grdSessions.GridLines = True
        Me.grdSessions.HideSelection = False
        Me.grdSessions.Location = New System.Drawing.Point(0, 0)
        Me.grdSessions.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdSessions.MultiSelect = False
        Me.grdSessions.Name = "grdSessions"
        Me.grdSessions.OwnerDraw = True
        Me.grdSessions.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdSessions.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdSessions.ShowCommandMenuOnRightClick = True
        Me.grdSessions.Size = New System.Drawing.Size(1077, 189)
        Me.grdSessions.TabIndex = 0
        Me.grdSessions.TintSortColumn = True
        Me.grdSessions.UseCompatibleStateImageBehavior = False
        Me.grdSessions.UseCustomSelectionColors = True
        Me.grdSessions.UseFiltering = True
        Me.grdSessions.View = System.Windows.Forms.View.Details
        '
        'txtLogSession
        '
        Me.txtLogSession.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLogSession.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLogSession.Font = New System.Drawing.Font("Lucida Console", 8.25!)
        Me.txtLogSession.Location = New System.Drawing.Point(0, 0)
        Me.txtLogSession.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtLogSession.Multiline = True
        Me.txtLogSession.Name = "txtLogSession"
        Me.txtLogSession.ReadOnly = True
        Me.txtLogSession.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlpProv.SetShowHelp(Me.txtLogSession, True)
        Me.txtLogSession.Size = New System.Drawing.Size(1077, 394)
        Me.txtLogSession.TabIndex = 3
        Me.txtLogSession.WordWrap = False
        '
        'P3
        '
        Me.P3.Location = New System.Drawing.Point(4, 30)
        Me.P3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Size = New System.Drawing.Size(1077, 589)
        Me.P3.TabIndex = 2
        Me.P3.Text = "Report registro eventi"
        Me.P3.UseVisualStyleBackColor = True
        '
        'frmDocGlobalLogger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1085, 742)
        Me.Controls.Add(Me.T1)
        Me.Controls.Add(Me.uHeaderPage)
        Me.Name = "frmDocGlobalLogger"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocGlobalLogger"
        Me.Controls.SetChildIndex(Me.uHeaderPage, 0)
        Me.Controls.SetChildIndex(Me.T1, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.fraFiltro.ResumeLayout(False)
        Me.fraFiltro.PerformLayout()
        Me.panFiltro.ResumeLayout(False)
        Me.panFiltro.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.panP2.Panel1.ResumeLayout(False)
        Me.panP2.Panel2.ResumeLayout(False)
        Me.panP2.Panel2.PerformLayout()
        CType(Me.panP2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panP2.ResumeLayout(False)
        CType(Me.grdSessions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uHeaderPage As Jallavik.Framework.UI.ucHeaderPanel
    Friend WithEvents T1 As TabControl
    Friend WithEvents P1 As TabPage
    Friend WithEvents P2 As TabPage
    Friend WithEvents P3 As TabPage
    Friend WithEvents panP1 As TableLayoutPanel
    Friend WithEvents fraFiltro As GroupBox
    Friend WithEvents panFiltro As TableLayoutPanel
    Friend WithEvents labSeverity As Label
    Friend WithEvents comSeverity As ComboBox
    Friend WithEvents labTargetArea As Label
    Friend WithEvents txtTargetArea As TextBox
    Friend WithEvents txtLog As TextBox
    Friend WithEvents panP2 As SplitContainer
    Friend WithEvents txtLogSession As TextBox
    Friend WithEvents grdSessions As Jallavik.ADR.Core.UI.Grid.ucGrdImportExportLog
    Friend WithEvents diaSave As SaveFileDialog
End Class
End Namespace
