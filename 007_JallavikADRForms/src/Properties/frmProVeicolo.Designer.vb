Imports Jallavik.Framework.UI.Forms

Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProVeicolo
    Inherits Helpers.frmProVeicolo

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

    Friend WithEvents barStatus As System.Windows.Forms.ToolStrip
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents panGenerale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents labGUIDTipoVeicolo As System.Windows.Forms.Label
    Friend WithEvents labMarca As System.Windows.Forms.Label
    Friend WithEvents txtMarca As System.Windows.Forms.TextBox
    Friend WithEvents labDtCreazione As System.Windows.Forms.Label
    Friend WithEvents labDtInizio As System.Windows.Forms.Label
    Friend WithEvents comDtInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents labDtFine As System.Windows.Forms.Label
    Friend WithEvents comDtFine As System.Windows.Forms.DateTimePicker
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents comTipoVeicolo As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeContenitore
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents comDtCreazione As System.Windows.Forms.DateTimePicker
    Friend WithEvents labTarga As System.Windows.Forms.Label
    Friend WithEvents txtTarga As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProVeicolo))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panGenerale = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labGUIDTipoVeicolo = New System.Windows.Forms.Label()
        Me.comTipoVeicolo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labMarca = New System.Windows.Forms.Label()
        Me.txtMarca = New System.Windows.Forms.TextBox()
        Me.labDtCreazione = New System.Windows.Forms.Label()
        Me.comDtCreazione = New System.Windows.Forms.DateTimePicker()
        Me.labDtInizio = New System.Windows.Forms.Label()
        Me.comDtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labDtFine = New System.Windows.Forms.Label()
        Me.comDtFine = New System.Windows.Forms.DateTimePicker()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.labTarga = New System.Windows.Forms.Label()
        Me.txtTarga = New System.Windows.Forms.TextBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeContenitore()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.barStatus = New System.Windows.Forms.ToolStrip()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panGenerale.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.Size = New System.Drawing.Size(492, 48)
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 73)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(3)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(492, 378)
        Me.panMain.TabIndex = 8
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(6, 6)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(480, 366)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panGenerale)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(472, 340)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Generale"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panGenerale
        '
        Me.panGenerale.ColumnCount = 4
        Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panGenerale.Controls.Add(Me.labCI, 0, 1)
        Me.panGenerale.Controls.Add(Me.txtCI, 1, 1)
        Me.panGenerale.Controls.Add(Me.labGUIDTipoVeicolo, 0, 2)
        Me.panGenerale.Controls.Add(Me.comTipoVeicolo, 1, 2)
        Me.panGenerale.Controls.Add(Me.labMarca, 0, 3)
        Me.panGenerale.Controls.Add(Me.txtMarca, 1, 3)
        Me.panGenerale.Controls.Add(Me.labDtCreazione, 2, 3)
        Me.panGenerale.Controls.Add(Me.comDtCreazione, 3, 3)
        Me.panGenerale.Controls.Add(Me.labDtInizio, 0, 4)
        Me.panGenerale.Controls.Add(Me.comDtInizio, 1, 4)
        Me.panGenerale.Controls.Add(Me.labDtFine, 2, 4)
        Me.panGenerale.Controls.Add(Me.comDtFine, 3, 4)
        Me.panGenerale.Controls.Add(Me.labDS, 0, 5)
        Me.panGenerale.Controls.Add(Me.txtDS, 1, 5)
        Me.panGenerale.Controls.Add(Me.labTarga, 0, 0)
        Me.panGenerale.Controls.Add(Me.txtTarga, 1, 0)
        Me.panGenerale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGenerale.Location = New System.Drawing.Point(3, 3)
        Me.panGenerale.Name = "panGenerale"
        Me.panGenerale.RowCount = 6
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panGenerale.Size = New System.Drawing.Size(466, 334)
        Me.panGenerale.TabIndex = 0
        '
        'labCI
        '
        Me.labCI.AutoSize = True
        Me.labCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCI.Location = New System.Drawing.Point(3, 27)
        Me.labCI.Name = "labCI"
        Me.labCI.Size = New System.Drawing.Size(74, 27)
        Me.labCI.TabIndex = 2
        Me.labCI.Text = "Identificativo:"
        Me.labCI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCI
        '
        Me.panGenerale.SetColumnSpan(Me.txtCI, 3)
        Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCI.Location = New System.Drawing.Point(83, 30)
        Me.txtCI.MaxLength = 50
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Size = New System.Drawing.Size(380, 21)
        Me.txtCI.TabIndex = 3
        Me.txtCI.Tag = "CI"
        '
        'labGUIDTipoVeicolo
        '
        Me.labGUIDTipoVeicolo.AutoSize = True
        Me.labGUIDTipoVeicolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labGUIDTipoVeicolo.Location = New System.Drawing.Point(3, 54)
        Me.labGUIDTipoVeicolo.Name = "labGUIDTipoVeicolo"
        Me.labGUIDTipoVeicolo.Size = New System.Drawing.Size(74, 30)
        Me.labGUIDTipoVeicolo.TabIndex = 4
        Me.labGUIDTipoVeicolo.Text = "Tipo:"
        Me.labGUIDTipoVeicolo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comTipoVeicolo
        '
        Me.panGenerale.SetColumnSpan(Me.comTipoVeicolo, 3)
        Me.comTipoVeicolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTipoVeicolo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comTipoVeicolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipoVeicolo.FormattingEnabled = True
        Me.comTipoVeicolo.ImageList = Nothing
        Me.comTipoVeicolo.Indent = 0
        Me.comTipoVeicolo.ItemHeight = 18
        Me.comTipoVeicolo.LocaleImageList = Nothing
        Me.comTipoVeicolo.Location = New System.Drawing.Point(83, 57)
        Me.comTipoVeicolo.Name = "comTipoVeicolo"
        Me.comTipoVeicolo.Size = New System.Drawing.Size(380, 24)
        Me.comTipoVeicolo.TabIndex = 5
        Me.comTipoVeicolo.Tag = "GUID_TipoVeicolo"
        '
        'labMarca
        '
        Me.labMarca.AutoSize = True
        Me.labMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labMarca.Location = New System.Drawing.Point(3, 84)
        Me.labMarca.Name = "labMarca"
        Me.labMarca.Size = New System.Drawing.Size(74, 27)
        Me.labMarca.TabIndex = 6
        Me.labMarca.Text = "Marca:"
        Me.labMarca.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMarca
        '
        Me.txtMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMarca.Location = New System.Drawing.Point(83, 87)
        Me.txtMarca.MaxLength = 13
        Me.txtMarca.Name = "txtMarca"
        Me.txtMarca.Size = New System.Drawing.Size(138, 21)
        Me.txtMarca.TabIndex = 7
        Me.txtMarca.Tag = "Marca"
        '
        'labDtCreazione
        '
        Me.labDtCreazione.AutoSize = True
        Me.labDtCreazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtCreazione.Location = New System.Drawing.Point(227, 84)
        Me.labDtCreazione.Name = "labDtCreazione"
        Me.labDtCreazione.Size = New System.Drawing.Size(91, 27)
        Me.labDtCreazione.TabIndex = 8
        Me.labDtCreazione.Text = "Immatricolazione:"
        Me.labDtCreazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtCreazione
        '
        Me.comDtCreazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtCreazione.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtCreazione.Location = New System.Drawing.Point(323, 86)
        Me.comDtCreazione.Margin = New System.Windows.Forms.Padding(2)
        Me.comDtCreazione.Name = "comDtCreazione"
        Me.comDtCreazione.Size = New System.Drawing.Size(141, 21)
        Me.comDtCreazione.TabIndex = 9
        Me.comDtCreazione.Tag = "dtCreazione"
        '
        'labDtInizio
        '
        Me.labDtInizio.AutoSize = True
        Me.labDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtInizio.Location = New System.Drawing.Point(3, 111)
        Me.labDtInizio.Name = "labDtInizio"
        Me.labDtInizio.Size = New System.Drawing.Size(74, 27)
        Me.labDtInizio.TabIndex = 10
        Me.labDtInizio.Text = "Acquisto:"
        Me.labDtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtInizio
        '
        Me.comDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtInizio.Location = New System.Drawing.Point(83, 114)
        Me.comDtInizio.Name = "comDtInizio"
        Me.comDtInizio.Size = New System.Drawing.Size(138, 21)
        Me.comDtInizio.TabIndex = 11
        Me.comDtInizio.Tag = "dtInizio"
        '
        'labDtFine
        '
        Me.labDtFine.AutoSize = True
        Me.labDtFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtFine.Location = New System.Drawing.Point(227, 111)
        Me.labDtFine.Name = "labDtFine"
        Me.labDtFine.Size = New System.Drawing.Size(91, 27)
        Me.labDtFine.TabIndex = 12
        Me.labDtFine.Text = "Dismissione:"
        Me.labDtFine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtFine
        '
        Me.comDtFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtFine.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtFine.Location = New System.Drawing.Point(324, 114)
        Me.comDtFine.Name = "comDtFine"
        Me.comDtFine.Size = New System.Drawing.Size(139, 21)
        Me.comDtFine.TabIndex = 13
        Me.comDtFine.Tag = "dtFine"
        '
        'labDS
        '
        Me.labDS.AutoSize = True
        Me.labDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDS.Location = New System.Drawing.Point(3, 138)
        Me.labDS.Name = "labDS"
        Me.labDS.Size = New System.Drawing.Size(74, 196)
        Me.labDS.TabIndex = 14
        Me.labDS.Text = "Descrizione:"
        Me.labDS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDS
        '
        Me.panGenerale.SetColumnSpan(Me.txtDS, 3)
        Me.txtDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDS.Location = New System.Drawing.Point(83, 141)
        Me.txtDS.MaxLength = 1024
        Me.txtDS.Multiline = True
        Me.txtDS.Name = "txtDS"
        Me.txtDS.Size = New System.Drawing.Size(380, 190)
        Me.txtDS.TabIndex = 15
        Me.txtDS.Tag = "DS"
        '
        'labTarga
        '
        Me.labTarga.AutoSize = True
        Me.labTarga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTarga.Location = New System.Drawing.Point(3, 0)
        Me.labTarga.Name = "labTarga"
        Me.labTarga.Size = New System.Drawing.Size(74, 27)
        Me.labTarga.TabIndex = 0
        Me.labTarga.Text = "Targa:"
        Me.labTarga.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTarga
        '
        Me.panGenerale.SetColumnSpan(Me.txtTarga, 3)
        Me.txtTarga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTarga.Location = New System.Drawing.Point(83, 3)
        Me.txtTarga.MaxLength = 10
        Me.txtTarga.Name = "txtTarga"
        Me.txtTarga.Size = New System.Drawing.Size(380, 21)
        Me.txtTarga.TabIndex = 1
        Me.txtTarga.Tag = "Targa"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(472, 340)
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
        Me.grdAziende.Size = New System.Drawing.Size(466, 321)
        Me.grdAziende.TabIndex = 2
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
        Me.labAzienda.Location = New System.Drawing.Point(3, 3)
        Me.labAzienda.Name = "labAzienda"
        Me.labAzienda.Size = New System.Drawing.Size(181, 13)
        Me.labAzienda.TabIndex = 3
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'barStatus
        '
        Me.barStatus.Location = New System.Drawing.Point(0, 48)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(492, 25)
        Me.barStatus.TabIndex = 9
        Me.barStatus.Text = "ToolStrip1"
        '
        'frmProVeicolo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 451)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmProVeicolo"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProVeicolo"
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.barStatus, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panGenerale.ResumeLayout(False)
        Me.panGenerale.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
