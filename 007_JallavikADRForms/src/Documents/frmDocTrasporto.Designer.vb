Namespace Documents

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocTrasporto
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocTrasporto

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    'Non modificarla mediante l'editor del codice.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.T1 = New System.Windows.Forms.TabControl
        Me.P1 = New System.Windows.Forms.TabPage
        Me.panMain = New System.Windows.Forms.TableLayoutPanel
        Me.panRiferimento = New System.Windows.Forms.TableLayoutPanel
        Me.labCI = New System.Windows.Forms.Label
        Me.txtCI = New System.Windows.Forms.TextBox
        Me.labdtDoc = New System.Windows.Forms.Label
        Me.txtdtDoc = New System.Windows.Forms.DateTimePicker
        Me.fraRighe = New System.Windows.Forms.GroupBox
        Me.grdRows = New Jallavik.ADR.Forms.Helpers.ucGrdTraportoRigaRows
        Me.barRows = New System.Windows.Forms.ToolStrip
        Me.panEsitoTotale = New System.Windows.Forms.TableLayoutPanel
        Me.txtQTATot = New System.Windows.Forms.TextBox
        Me.labEsenzione = New System.Windows.Forms.Label
        Me.labTOT = New System.Windows.Forms.Label
        Me.P2 = New System.Windows.Forms.TabPage
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
        Me.labAzienda = New System.Windows.Forms.Label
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
        Me.SuspendLayout()
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(0, 49)
        Me.T1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(1167, 803)
        Me.T1.TabIndex = 3
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panMain)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Size = New System.Drawing.Size(1159, 769)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Struttura trasporto"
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
        Me.panMain.Location = New System.Drawing.Point(4, 5)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.Name = "panMain"
        Me.panMain.RowCount = 3
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.panMain.Size = New System.Drawing.Size(1151, 759)
        Me.panMain.TabIndex = 1
        '
        'panRiferimento
        '
        Me.panRiferimento.AutoSize = True
        Me.panRiferimento.ColumnCount = 4
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panRiferimento.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 225.0!))
        Me.panRiferimento.Controls.Add(Me.labCI, 0, 0)
        Me.panRiferimento.Controls.Add(Me.txtCI, 1, 0)
        Me.panRiferimento.Controls.Add(Me.labdtDoc, 2, 0)
        Me.panRiferimento.Controls.Add(Me.txtdtDoc, 3, 0)
        Me.panRiferimento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRiferimento.Location = New System.Drawing.Point(0, 0)
        Me.panRiferimento.Margin = New System.Windows.Forms.Padding(0)
        Me.panRiferimento.Name = "panRiferimento"
        Me.panRiferimento.RowCount = 1
        Me.panRiferimento.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiferimento.Size = New System.Drawing.Size(1151, 37)
        Me.panRiferimento.TabIndex = 3
        '
        'labCI
        '
        Me.labCI.AutoSize = True
        Me.labCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCI.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labCI.Location = New System.Drawing.Point(4, 5)
        Me.labCI.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.labCI.Name = "labCI"
        Me.labCI.Size = New System.Drawing.Size(102, 27)
        Me.labCI.TabIndex = 1
        Me.labCI.Text = "Riferimento:"
        Me.labCI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCI
        '
        Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCI.Location = New System.Drawing.Point(114, 5)
        Me.txtCI.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCI.MaxLength = 15
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Size = New System.Drawing.Size(675, 27)
        Me.txtCI.TabIndex = 2
        Me.txtCI.Tag = "CI"
        '
        'labdtDoc
        '
        Me.labdtDoc.AutoSize = True
        Me.labdtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labdtDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labdtDoc.Location = New System.Drawing.Point(797, 5)
        Me.labdtDoc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.labdtDoc.Name = "labdtDoc"
        Me.labdtDoc.Size = New System.Drawing.Size(125, 27)
        Me.labdtDoc.TabIndex = 3
        Me.labdtDoc.Text = "Data trasporto:"
        Me.labdtDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtdtDoc
        '
        Me.txtdtDoc.CustomFormat = ""
        Me.txtdtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtdtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtdtDoc.Location = New System.Drawing.Point(930, 5)
        Me.txtdtDoc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtdtDoc.Name = "txtdtDoc"
        Me.txtdtDoc.Size = New System.Drawing.Size(217, 27)
        Me.txtdtDoc.TabIndex = 4
        Me.txtdtDoc.Tag = "dtInizio"
        '
        'fraRighe
        '
        Me.fraRighe.Controls.Add(Me.grdRows)
        Me.fraRighe.Controls.Add(Me.barRows)
        Me.fraRighe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraRighe.Location = New System.Drawing.Point(4, 42)
        Me.fraRighe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraRighe.Name = "fraRighe"
        Me.fraRighe.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraRighe.Size = New System.Drawing.Size(1143, 665)
        Me.fraRighe.TabIndex = 4
        Me.fraRighe.TabStop = False
        Me.fraRighe.Text = " Elenco materie pericolose trasportate "
        '
        'grdRows
        '
        Me.grdRows.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdRows.DataSource = Nothing
        Me.grdRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRows.FullRowSelect = True
        Me.grdRows.GridLines = True
        Me.grdRows.HideSelection = False
        Me.grdRows.Location = New System.Drawing.Point(4, 50)
        Me.grdRows.MultiSelect = False
        Me.grdRows.Name = "grdRows"
        Me.grdRows.OwnerDraw = True
        Me.grdRows.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdRows.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdRows.ShowCommandMenuOnRightClick = True
        Me.grdRows.Size = New System.Drawing.Size(1135, 610)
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
        Me.barRows.Location = New System.Drawing.Point(4, 25)
        Me.barRows.Name = "barRows"
        Me.barRows.Size = New System.Drawing.Size(1135, 25)
        Me.barRows.TabIndex = 0
        Me.barRows.Text = "ToolStrip1"
        '
        'panEsitoTotale
        '
        Me.panEsitoTotale.AutoSize = True
        Me.panEsitoTotale.ColumnCount = 3
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panEsitoTotale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panEsitoTotale.Controls.Add(Me.txtQTATot, 2, 0)
        Me.panEsitoTotale.Controls.Add(Me.labEsenzione, 0, 0)
        Me.panEsitoTotale.Controls.Add(Me.labTOT, 1, 0)
        Me.panEsitoTotale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panEsitoTotale.Location = New System.Drawing.Point(4, 717)
        Me.panEsitoTotale.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panEsitoTotale.Name = "panEsitoTotale"
        Me.panEsitoTotale.RowCount = 1
        Me.panEsitoTotale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panEsitoTotale.Size = New System.Drawing.Size(1143, 37)
        Me.panEsitoTotale.TabIndex = 4
        Me.panEsitoTotale.Visible = False
        '
        'txtQTATot
        '
        Me.txtQTATot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQTATot.Location = New System.Drawing.Point(991, 5)
        Me.txtQTATot.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtQTATot.Name = "txtQTATot"
        Me.txtQTATot.ReadOnly = True
        Me.txtQTATot.Size = New System.Drawing.Size(148, 27)
        Me.txtQTATot.TabIndex = 1
        Me.txtQTATot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labEsenzione
        '
        Me.labEsenzione.AutoSize = True
        Me.labEsenzione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEsenzione.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labEsenzione.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labEsenzione.Location = New System.Drawing.Point(4, 0)
        Me.labEsenzione.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labEsenzione.Name = "labEsenzione"
        Me.labEsenzione.Size = New System.Drawing.Size(127, 37)
        Me.labEsenzione.TabIndex = 3
        Me.labEsenzione.Text = "Calcolo vuoto"
        Me.labEsenzione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labTOT
        '
        Me.labTOT.AutoSize = True
        Me.labTOT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTOT.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTOT.Location = New System.Drawing.Point(139, 0)
        Me.labTOT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTOT.Name = "labTOT"
        Me.labTOT.Size = New System.Drawing.Size(844, 37)
        Me.labTOT.TabIndex = 0
        Me.labTOT.Text = "Il quantitativo di materie trasportate risulta essere:"
        Me.labTOT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 30)
        Me.P2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Size = New System.Drawing.Size(1159, 769)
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
        Me.grdAziende.Location = New System.Drawing.Point(4, 26)
        Me.grdAziende.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdAziende.MultiSelect = False
        Me.grdAziende.Name = "grdAziende"
        Me.grdAziende.OwnerDraw = True
        Me.grdAziende.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAziende.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdAziende.ShowCommandMenuOnRightClick = True
        Me.grdAziende.Size = New System.Drawing.Size(1151, 738)
        Me.grdAziende.TabIndex = 4
        Me.grdAziende.Tag = "GUIDP_Azienda"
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
        Me.labAzienda.Location = New System.Drawing.Point(4, 5)
        Me.labAzienda.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labAzienda.Name = "labAzienda"
        Me.labAzienda.Size = New System.Drawing.Size(280, 21)
        Me.labAzienda.TabIndex = 5
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'frmDocTrasporto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1167, 874)
        Me.Controls.Add(Me.T1)
        Me.Name = "frmDocTrasporto"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocTrasporto"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panRiferimento As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents labdtDoc As System.Windows.Forms.Label
    Friend WithEvents txtdtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraRighe As System.Windows.Forms.GroupBox
    Friend WithEvents grdRows As Jallavik.ADR.Forms.Helpers.ucGrdTraportoRigaRows
    Friend WithEvents barRows As System.Windows.Forms.ToolStrip
    Friend WithEvents panEsitoTotale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtQTATot As System.Windows.Forms.TextBox
    Friend WithEvents labEsenzione As System.Windows.Forms.Label
    Friend WithEvents labTOT As System.Windows.Forms.Label
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
    Friend WithEvents labAzienda As System.Windows.Forms.Label

End Class

End Namespace
