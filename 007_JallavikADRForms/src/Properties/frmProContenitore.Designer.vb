Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.List
Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
 Framework.App.CALVIVANWindow("Contenitore.pro", False), _
 Framework.App.CALVIVANWindowDescription("Contenitore.pro", "  Tutti;Anagrafica", "Imballaggio ADR", Icons.enCalvivanIcons16.IcoContenitore)> _
Partial Class frmProContenitore
    Inherits Helpers.frmProContenitore

    Private components As System.ComponentModel.IContainer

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProContenitore))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panGenerale = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labGUIDTipoContenitore = New System.Windows.Forms.Label()
        Me.comTipoContenitore = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labQtaMax = New System.Windows.Forms.Label()
        Me.txtQtaMax = New System.Windows.Forms.TextBox()
        Me.labGUIDTipoUM = New System.Windows.Forms.Label()
        Me.comTipoUM = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.cheFlagOmologato = New System.Windows.Forms.CheckBox()
        Me.labDtCreazione = New System.Windows.Forms.Label()
        Me.comDtCreazione = New System.Windows.Forms.DateTimePicker()
        Me.labDtInizio = New System.Windows.Forms.Label()
        Me.comDtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labDtFine = New System.Windows.Forms.Label()
        Me.comDtFine = New System.Windows.Forms.DateTimePicker()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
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
        Me.panMain.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(492, 378)
        Me.panMain.TabIndex = 7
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
        Me.P1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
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
        Me.panGenerale.Controls.Add(Me.labCI, 0, 0)
        Me.panGenerale.Controls.Add(Me.txtCI, 1, 0)
        Me.panGenerale.Controls.Add(Me.labGUIDTipoContenitore, 0, 1)
        Me.panGenerale.Controls.Add(Me.comTipoContenitore, 1, 1)
        Me.panGenerale.Controls.Add(Me.labQtaMax, 0, 2)
        Me.panGenerale.Controls.Add(Me.txtQtaMax, 1, 2)
        Me.panGenerale.Controls.Add(Me.labGUIDTipoUM, 2, 2)
        Me.panGenerale.Controls.Add(Me.comTipoUM, 3, 2)
        Me.panGenerale.Controls.Add(Me.cheFlagOmologato, 1, 3)
        Me.panGenerale.Controls.Add(Me.labDtCreazione, 2, 3)
        Me.panGenerale.Controls.Add(Me.comDtCreazione, 3, 3)
        Me.panGenerale.Controls.Add(Me.labDtInizio, 0, 4)
        Me.panGenerale.Controls.Add(Me.comDtInizio, 1, 4)
        Me.panGenerale.Controls.Add(Me.labDtFine, 2, 4)
        Me.panGenerale.Controls.Add(Me.comDtFine, 3, 4)
        Me.panGenerale.Controls.Add(Me.labDS, 0, 5)
        Me.panGenerale.Controls.Add(Me.txtDS, 1, 5)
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
        Me.labCI.Location = New System.Drawing.Point(3, 0)
        Me.labCI.Name = "labCI"
        Me.labCI.Size = New System.Drawing.Size(76, 27)
        Me.labCI.TabIndex = 0
        Me.labCI.Text = "Identificativo:"
        Me.labCI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCI
        '
        Me.panGenerale.SetColumnSpan(Me.txtCI, 3)
        Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCI.Location = New System.Drawing.Point(85, 3)
        Me.txtCI.MaxLength = 50
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Size = New System.Drawing.Size(378, 21)
        Me.txtCI.TabIndex = 1
        Me.txtCI.Tag = "CI"
        '
        'labGUIDTipoContenitore
        '
        Me.labGUIDTipoContenitore.AutoSize = True
        Me.labGUIDTipoContenitore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labGUIDTipoContenitore.Location = New System.Drawing.Point(3, 27)
        Me.labGUIDTipoContenitore.Name = "labGUIDTipoContenitore"
        Me.labGUIDTipoContenitore.Size = New System.Drawing.Size(76, 30)
        Me.labGUIDTipoContenitore.TabIndex = 2
        Me.labGUIDTipoContenitore.Text = "Tipo:"
        Me.labGUIDTipoContenitore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comTipoContenitore
        '
        Me.panGenerale.SetColumnSpan(Me.comTipoContenitore, 3)
        Me.comTipoContenitore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTipoContenitore.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comTipoContenitore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipoContenitore.FormattingEnabled = True
        Me.comTipoContenitore.ImageList = Nothing
        Me.comTipoContenitore.Indent = 0
        Me.comTipoContenitore.ItemHeight = 18
        Me.comTipoContenitore.LocaleImageList = Nothing
        Me.comTipoContenitore.Location = New System.Drawing.Point(85, 30)
        Me.comTipoContenitore.Name = "comTipoContenitore"
        Me.comTipoContenitore.Size = New System.Drawing.Size(378, 24)
        Me.comTipoContenitore.TabIndex = 3
        Me.comTipoContenitore.Tag = "GUID_TipoContenitore"
        '
        'labQtaMax
        '
        Me.labQtaMax.AutoSize = True
        Me.labQtaMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labQtaMax.Location = New System.Drawing.Point(3, 57)
        Me.labQtaMax.Name = "labQtaMax"
        Me.labQtaMax.Size = New System.Drawing.Size(76, 30)
        Me.labQtaMax.TabIndex = 4
        Me.labQtaMax.Text = "Quantità Max:"
        Me.labQtaMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtQtaMax
        '
        Me.txtQtaMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQtaMax.Location = New System.Drawing.Point(85, 60)
        Me.txtQtaMax.MaxLength = 13
        Me.txtQtaMax.Name = "txtQtaMax"
        Me.txtQtaMax.Size = New System.Drawing.Size(144, 21)
        Me.txtQtaMax.TabIndex = 5
        Me.txtQtaMax.Tag = "QtaMax"
        '
        'labGUIDTipoUM
        '
        Me.labGUIDTipoUM.AutoSize = True
        Me.labGUIDTipoUM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labGUIDTipoUM.Location = New System.Drawing.Point(235, 57)
        Me.labGUIDTipoUM.Name = "labGUIDTipoUM"
        Me.labGUIDTipoUM.Size = New System.Drawing.Size(78, 30)
        Me.labGUIDTipoUM.TabIndex = 6
        Me.labGUIDTipoUM.Text = "U.m.:"
        Me.labGUIDTipoUM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comTipoUM
        '
        Me.comTipoUM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTipoUM.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comTipoUM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipoUM.FormattingEnabled = True
        Me.comTipoUM.ImageList = Nothing
        Me.comTipoUM.Indent = 0
        Me.comTipoUM.ItemHeight = 18
        Me.comTipoUM.LocaleImageList = Nothing
        Me.comTipoUM.Location = New System.Drawing.Point(319, 60)
        Me.comTipoUM.Name = "comTipoUM"
        Me.comTipoUM.Size = New System.Drawing.Size(144, 24)
        Me.comTipoUM.TabIndex = 7
        Me.comTipoUM.Tag = "GUID_TipoUM"
        '
        'cheFlagOmologato
        '
        Me.cheFlagOmologato.AutoSize = True
        Me.cheFlagOmologato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheFlagOmologato.Location = New System.Drawing.Point(84, 89)
        Me.cheFlagOmologato.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cheFlagOmologato.Name = "cheFlagOmologato"
        Me.cheFlagOmologato.Size = New System.Drawing.Size(146, 21)
        Me.cheFlagOmologato.TabIndex = 8
        Me.cheFlagOmologato.Tag = "flagOmologato"
        Me.cheFlagOmologato.Text = "Omologato"
        Me.cheFlagOmologato.UseVisualStyleBackColor = True
        '
        'labDtCreazione
        '
        Me.labDtCreazione.AutoSize = True
        Me.labDtCreazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtCreazione.Location = New System.Drawing.Point(235, 87)
        Me.labDtCreazione.Name = "labDtCreazione"
        Me.labDtCreazione.Size = New System.Drawing.Size(78, 25)
        Me.labDtCreazione.TabIndex = 9
        Me.labDtCreazione.Text = "Omologazione:"
        Me.labDtCreazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtCreazione
        '
        Me.comDtCreazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtCreazione.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtCreazione.Location = New System.Drawing.Point(318, 89)
        Me.comDtCreazione.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.comDtCreazione.Name = "comDtCreazione"
        Me.comDtCreazione.Size = New System.Drawing.Size(146, 21)
        Me.comDtCreazione.TabIndex = 10
        Me.comDtCreazione.Tag = "dtCreazione"
        '
        'labDtInizio
        '
        Me.labDtInizio.AutoSize = True
        Me.labDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtInizio.Location = New System.Drawing.Point(3, 112)
        Me.labDtInizio.Name = "labDtInizio"
        Me.labDtInizio.Size = New System.Drawing.Size(76, 27)
        Me.labDtInizio.TabIndex = 11
        Me.labDtInizio.Text = "Acquisto:"
        Me.labDtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtInizio
        '
        Me.comDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtInizio.Location = New System.Drawing.Point(85, 115)
        Me.comDtInizio.Name = "comDtInizio"
        Me.comDtInizio.Size = New System.Drawing.Size(144, 21)
        Me.comDtInizio.TabIndex = 12
        Me.comDtInizio.Tag = "dtInizio"
        '
        'labDtFine
        '
        Me.labDtFine.AutoSize = True
        Me.labDtFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtFine.Location = New System.Drawing.Point(235, 112)
        Me.labDtFine.Name = "labDtFine"
        Me.labDtFine.Size = New System.Drawing.Size(78, 27)
        Me.labDtFine.TabIndex = 13
        Me.labDtFine.Text = "Dismissione:"
        Me.labDtFine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtFine
        '
        Me.comDtFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtFine.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtFine.Location = New System.Drawing.Point(319, 115)
        Me.comDtFine.Name = "comDtFine"
        Me.comDtFine.Size = New System.Drawing.Size(144, 21)
        Me.comDtFine.TabIndex = 14
        Me.comDtFine.Tag = "dtFine"
        '
        'labDS
        '
        Me.labDS.AutoSize = True
        Me.labDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDS.Location = New System.Drawing.Point(3, 139)
        Me.labDS.Name = "labDS"
        Me.labDS.Size = New System.Drawing.Size(76, 195)
        Me.labDS.TabIndex = 15
        Me.labDS.Text = "Descrizione:"
        Me.labDS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDS
        '
        Me.panGenerale.SetColumnSpan(Me.txtDS, 3)
        Me.txtDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDS.Location = New System.Drawing.Point(85, 142)
        Me.txtDS.MaxLength = 1024
        Me.txtDS.Multiline = True
        Me.txtDS.Name = "txtDS"
        Me.txtDS.Size = New System.Drawing.Size(378, 189)
        Me.txtDS.TabIndex = 16
        Me.txtDS.Tag = "DS"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P2.Size = New System.Drawing.Size(521, 349)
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
        Me.grdAziende.Size = New System.Drawing.Size(515, 330)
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
        Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barStatus.Location = New System.Drawing.Point(0, 48)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(492, 25)
        Me.barStatus.TabIndex = 9
        Me.barStatus.Text = "ToolStrip1"
        '
        'frmProContenitore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 451)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmProContenitore"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProContenitore"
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
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents panGenerale As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents labGUIDTipoContenitore As System.Windows.Forms.Label
    Friend WithEvents labQtaMax As System.Windows.Forms.Label
    Friend WithEvents txtQtaMax As System.Windows.Forms.TextBox
    Friend WithEvents labGUIDTipoUM As System.Windows.Forms.Label
    Friend WithEvents labDtInizio As System.Windows.Forms.Label
    Friend WithEvents comDtInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents labDtFine As System.Windows.Forms.Label
    Friend WithEvents comDtFine As System.Windows.Forms.DateTimePicker
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeContenitore
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents comTipoContenitore As ucComboBox
    Friend WithEvents comTipoUM As ucComboBox
    Friend WithEvents cheFlagOmologato As System.Windows.Forms.CheckBox
    Friend WithEvents labDtCreazione As Label
    Friend WithEvents comDtCreazione As System.Windows.Forms.DateTimePicker
    Friend WithEvents barStatus As ToolStrip
End Class
End Namespace
