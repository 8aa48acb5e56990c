Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocEsenzione
    Inherits Helpers.frmDocEsenzione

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
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panRiferimento = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labdtDoc = New System.Windows.Forms.Label()
        Me.txtdtDoc = New System.Windows.Forms.DateTimePicker()
        Me.labTrasportatore = New System.Windows.Forms.Label()
        Me.txtTrasportatore = New System.Windows.Forms.TextBox()
        Me.fraRighe = New System.Windows.Forms.GroupBox()
        Me.grdRows = New Jallavik.ADR.Forms.Helpers.ucGrdDocEsenzioneRows()
        Me.barRows = New System.Windows.Forms.ToolStrip()
        Me.panEsitoTotale = New System.Windows.Forms.TableLayoutPanel()
        Me.txtQTATot = New System.Windows.Forms.TextBox()
        Me.labEsenzione = New System.Windows.Forms.Label()
        Me.labTOT = New System.Windows.Forms.Label()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti()
        Me.labConsulente = New System.Windows.Forms.Label()
        Me.P5 = New System.Windows.Forms.TabPage()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panRiferimento.SuspendLayout()
        Me.fraRighe.SuspendLayout()
        CType(Me.grdRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panEsitoTotale.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P5)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(0, 49)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(786, 466)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panMain)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P1.Size = New System.Drawing.Size(778, 440)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Struttura calcolo esenzione"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Controls.Add(Me.panRiferimento, 0, 0)
        Me.panMain.Controls.Add(Me.fraRighe, 0, 1)
        Me.panMain.Controls.Add(Me.panEsitoTotale, 0, 2)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(3, 3)
        Me.panMain.Name = "panMain"
        Me.panMain.RowCount = 3
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panMain.Size = New System.Drawing.Size(772, 434)
        Me.panMain.TabIndex = 1
        '
        'panRiferimento
        '
        Me.panRiferimento.AutoSize = True
        Me.panRiferimento.ColumnCount = 4
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.panRiferimento.Controls.Add(Me.labCI, 0, 0)
        Me.panRiferimento.Controls.Add(Me.txtCI, 1, 0)
        Me.panRiferimento.Controls.Add(Me.labdtDoc, 2, 0)
        Me.panRiferimento.Controls.Add(Me.txtdtDoc, 3, 0)
        Me.panRiferimento.Controls.Add(Me.labTrasportatore, 0, 1)
        Me.panRiferimento.Controls.Add(Me.txtTrasportatore, 1, 1)
        Me.panRiferimento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRiferimento.Location = New System.Drawing.Point(0, 0)
        Me.panRiferimento.Margin = New System.Windows.Forms.Padding(0)
        Me.panRiferimento.Name = "panRiferimento"
        Me.panRiferimento.RowCount = 2
        Me.panRiferimento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiferimento.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiferimento.Size = New System.Drawing.Size(772, 52)
        Me.panRiferimento.TabIndex = 3
        '
        'labCI
        '
        Me.labCI.AutoSize = True
        Me.labCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCI.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labCI.Location = New System.Drawing.Point(3, 3)
        Me.labCI.Margin = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.labCI.Name = "labCI"
        Me.labCI.Size = New System.Drawing.Size(76, 21)
        Me.labCI.TabIndex = 1
        Me.labCI.Text = "Riferimento:"
        Me.labCI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCI
        '
        Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCI.Location = New System.Drawing.Point(85, 3)
        Me.txtCI.MaxLength = 15
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Size = New System.Drawing.Size(459, 21)
        Me.txtCI.TabIndex = 2
        Me.txtCI.Tag = "Doc.CI"
        '
        'labdtDoc
        '
        Me.labdtDoc.AutoSize = True
        Me.labdtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labdtDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labdtDoc.Location = New System.Drawing.Point(550, 3)
        Me.labdtDoc.Margin = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.labdtDoc.Name = "labdtDoc"
        Me.labdtDoc.Size = New System.Drawing.Size(69, 21)
        Me.labdtDoc.TabIndex = 3
        Me.labdtDoc.Text = "Data calcolo:"
        Me.labdtDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtdtDoc
        '
        Me.txtdtDoc.CustomFormat = ""
        Me.txtdtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtdtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtdtDoc.Location = New System.Drawing.Point(625, 3)
        Me.txtdtDoc.Name = "txtdtDoc"
        Me.txtdtDoc.Size = New System.Drawing.Size(144, 21)
        Me.txtdtDoc.TabIndex = 4
        Me.txtdtDoc.Tag = "Doc.dtDoc"
        '
        'labTrasportatore
        '
        Me.labTrasportatore.AutoSize = True
        Me.labTrasportatore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTrasportatore.Location = New System.Drawing.Point(2, 27)
        Me.labTrasportatore.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labTrasportatore.Name = "labTrasportatore"
        Me.labTrasportatore.Size = New System.Drawing.Size(78, 25)
        Me.labTrasportatore.TabIndex = 5
        Me.labTrasportatore.Text = "Trasportatore:"
        Me.labTrasportatore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTrasportatore
        '
        Me.panRiferimento.SetColumnSpan(Me.txtTrasportatore, 3)
        Me.txtTrasportatore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTrasportatore.Location = New System.Drawing.Point(84, 29)
        Me.txtTrasportatore.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.txtTrasportatore.MaxLength = 255
        Me.txtTrasportatore.Name = "txtTrasportatore"
        Me.txtTrasportatore.Size = New System.Drawing.Size(686, 21)
        Me.txtTrasportatore.TabIndex = 6
        Me.txtTrasportatore.Tag = "Trasportatore"
        '
        'fraRighe
        '
        Me.fraRighe.Controls.Add(Me.grdRows)
        Me.fraRighe.Controls.Add(Me.barRows)
        Me.fraRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraRighe.Location = New System.Drawing.Point(3, 55)
        Me.fraRighe.Name = "fraRighe"
        Me.fraRighe.Size = New System.Drawing.Size(766, 343)
        Me.fraRighe.TabIndex = 4
        Me.fraRighe.TabStop = False
        Me.fraRighe.Text = " Elenco materie pericolose trasportate nell'unità di trasporto "
        '
        'grdRows
        '
        Me.grdRows.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdRows.DataSource = Nothing
        Me.grdRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRows.FullRowSelect = True
        Me.grdRows.GridLines = True
        Me.grdRows.HideSelection = False
        Me.grdRows.Location = New System.Drawing.Point(3, 42)
        Me.grdRows.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.grdRows.MultiSelect = False
        Me.grdRows.Name = "grdRows"
        Me.grdRows.OwnerDraw = True
        Me.grdRows.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdRows.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdRows.ShowCommandMenuOnRightClick = True
        Me.grdRows.Size = New System.Drawing.Size(760, 298)
        Me.grdRows.TabIndex = 1
        Me.grdRows.TintSortColumn = True
        Me.grdRows.UseCompatibleStateImageBehavior = False
        Me.grdRows.UseCustomSelectionColors = True
        Me.grdRows.UseFiltering = True
        Me.grdRows.View = System.Windows.Forms.View.Details
        '
        'barRows
        '
        Me.barRows.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barRows.Location = New System.Drawing.Point(3, 17)
        Me.barRows.Name = "barRows"
        Me.barRows.Size = New System.Drawing.Size(760, 25)
        Me.barRows.TabIndex = 0
        Me.barRows.Text = "ToolStrip1"
        '
        'panEsitoTotale
        '
        Me.panEsitoTotale.AutoSize = True
        Me.panEsitoTotale.ColumnCount = 3
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.panEsitoTotale.Controls.Add(Me.txtQTATot, 2, 0)
        Me.panEsitoTotale.Controls.Add(Me.labEsenzione, 0, 0)
        Me.panEsitoTotale.Controls.Add(Me.labTOT, 1, 0)
        Me.panEsitoTotale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panEsitoTotale.Location = New System.Drawing.Point(3, 404)
        Me.panEsitoTotale.Name = "panEsitoTotale"
        Me.panEsitoTotale.RowCount = 1
        Me.panEsitoTotale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panEsitoTotale.Size = New System.Drawing.Size(766, 27)
        Me.panEsitoTotale.TabIndex = 4
        '
        'txtQTATot
        '
        Me.txtQTATot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQTATot.Location = New System.Drawing.Point(663, 3)
        Me.txtQTATot.Name = "txtQTATot"
        Me.txtQTATot.ReadOnly = True
        Me.txtQTATot.Size = New System.Drawing.Size(100, 21)
        Me.txtQTATot.TabIndex = 1
        Me.txtQTATot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labEsenzione
        '
        Me.labEsenzione.AutoSize = True
        Me.labEsenzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEsenzione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labEsenzione.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labEsenzione.Location = New System.Drawing.Point(3, 0)
        Me.labEsenzione.Name = "labEsenzione"
        Me.labEsenzione.Size = New System.Drawing.Size(83, 27)
        Me.labEsenzione.TabIndex = 3
        Me.labEsenzione.Text = "Calcolo vuoto"
        Me.labEsenzione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labTOT
        '
        Me.labTOT.AutoSize = True
        Me.labTOT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTOT.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTOT.Location = New System.Drawing.Point(92, 0)
        Me.labTOT.Name = "labTOT"
        Me.labTOT.Size = New System.Drawing.Size(565, 27)
        Me.labTOT.TabIndex = 0
        Me.labTOT.Text = "Il quantitativo di materie calcolate 1.1.3.6.4 risulta essere:"
        Me.labTOT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P2.Size = New System.Drawing.Size(778, 467)
        Me.P2.TabIndex = 1
        Me.P2.Text = "Azienda"
        Me.P2.UseVisualStyleBackColor = True
        '
        'grdAziende
        '
        Me.grdAziende.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAziende.DataSource = Nothing
        Me.grdAziende.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAziende.FullRowSelect = True
        Me.grdAziende.GridLines = True
        Me.grdAziende.HideSelection = False
        Me.grdAziende.Location = New System.Drawing.Point(3, 16)
        Me.grdAziende.MultiSelect = False
        Me.grdAziende.Name = "grdAziende"
        Me.grdAziende.OwnerDraw = True
        Me.grdAziende.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAziende.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdAziende.ShowCommandMenuOnRightClick = True
        Me.grdAziende.Size = New System.Drawing.Size(772, 448)
        Me.grdAziende.TabIndex = 4
        Me.grdAziende.Tag = "Doc.GUIDP_Azienda"
        Me.grdAziende.TintSortColumn = True
        Me.grdAziende.UseCompatibleStateImageBehavior = False
        Me.grdAziende.UseCustomSelectionColors = True
        Me.grdAziende.UseFiltering = True
        Me.grdAziende.View = System.Windows.Forms.View.Details
        '
        'labAzienda
        '
        Me.labAzienda.AutoSize = True
        Me.labAzienda.Dock = System.Windows.Forms.DockStyle.Top
        Me.labAzienda.Location = New System.Drawing.Point(3, 3)
        Me.labAzienda.Name = "labAzienda"
        Me.labAzienda.Size = New System.Drawing.Size(181, 13)
        Me.labAzienda.TabIndex = 5
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdConsulenti)
        Me.P3.Controls.Add(Me.labConsulente)
        Me.P3.Location = New System.Drawing.Point(4, 22)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P3.Size = New System.Drawing.Size(778, 467)
        Me.P3.TabIndex = 2
        Me.P3.Text = "Consulente"
        Me.P3.UseVisualStyleBackColor = True
        '
        'grdConsulenti
        '
        Me.grdConsulenti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdConsulenti.DataSource = Nothing
        Me.grdConsulenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdConsulenti.FullRowSelect = True
        Me.grdConsulenti.GridLines = True
        Me.grdConsulenti.HideSelection = False
        Me.grdConsulenti.Location = New System.Drawing.Point(3, 16)
        Me.grdConsulenti.MultiSelect = False
        Me.grdConsulenti.Name = "grdConsulenti"
        Me.grdConsulenti.OwnerDraw = True
        Me.grdConsulenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdConsulenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdConsulenti.ShowCommandMenuOnRightClick = True
        Me.grdConsulenti.Size = New System.Drawing.Size(772, 448)
        Me.grdConsulenti.TabIndex = 7
        Me.grdConsulenti.Tag = "Doc.GUIDP_Consulente"
        Me.grdConsulenti.TintSortColumn = True
        Me.grdConsulenti.UseCompatibleStateImageBehavior = False
        Me.grdConsulenti.UseCustomSelectionColors = True
        Me.grdConsulenti.UseFiltering = True
        Me.grdConsulenti.View = System.Windows.Forms.View.Details
        '
        'labConsulente
        '
        Me.labConsulente.AutoSize = True
        Me.labConsulente.Dock = System.Windows.Forms.DockStyle.Top
        Me.labConsulente.Location = New System.Drawing.Point(3, 3)
        Me.labConsulente.Name = "labConsulente"
        Me.labConsulente.Size = New System.Drawing.Size(199, 13)
        Me.labConsulente.TabIndex = 6
        Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
        '
        'P5
        '
        Me.P5.Location = New System.Drawing.Point(4, 22)
        Me.P5.Name = "P5"
        Me.P5.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P5.Size = New System.Drawing.Size(778, 467)
        Me.P5.TabIndex = 4
        Me.P5.Text = "Anteprima rapida"
        Me.P5.UseVisualStyleBackColor = True
        '
        'frmDocEsenzione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 537)
        Me.Controls.Add(Me.T1)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "frmDocEsenzione"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocEsenzione"
        Me.Controls.SetChildIndex(Me.T1, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panRiferimento.ResumeLayout(False)
        Me.panRiferimento.PerformLayout()
        Me.fraRighe.ResumeLayout(False)
        Me.fraRighe.PerformLayout()
        CType(Me.grdRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEsitoTotale.ResumeLayout(False)
        Me.panEsitoTotale.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Friend WithEvents P5 As System.Windows.Forms.TabPage
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panRiferimento As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents labdtDoc As System.Windows.Forms.Label
    Friend WithEvents txtdtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraRighe As System.Windows.Forms.GroupBox
    Friend WithEvents panEsitoTotale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtQTATot As System.Windows.Forms.TextBox
    Friend WithEvents labEsenzione As System.Windows.Forms.Label
    Friend WithEvents labTOT As System.Windows.Forms.Label
    Friend WithEvents barRows As System.Windows.Forms.ToolStrip
    Friend WithEvents grdRows As Jallavik.ADR.Forms.Helpers.ucGrdDocEsenzioneRows
    Friend WithEvents labTrasportatore As System.Windows.Forms.Label
    Friend WithEvents txtTrasportatore As System.Windows.Forms.TextBox
End Class
End Namespace
