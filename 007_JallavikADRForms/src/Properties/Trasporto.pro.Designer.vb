Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProTrasporto
    Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProTrasporto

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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProTrasporto))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panGenerale = New System.Windows.Forms.TableLayoutPanel()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.labDtInizio = New System.Windows.Forms.Label()
        Me.comDtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labDtFine = New System.Windows.Forms.Label()
        Me.comDtFine = New System.Windows.Forms.DateTimePicker()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.comTipo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.panIndirizzi = New System.Windows.Forms.GroupBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeContenitore()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdDipendenti = New Jallavik.ADR.Forms.Helpers.ucGrdDipendentiTrasporto()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.barStatus = New System.Windows.Forms.ToolStrip()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panGenerale.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdDipendenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.panTitolo.Size = New System.Drawing.Size(642, 48)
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
        Me.panMain.Size = New System.Drawing.Size(642, 488)
        Me.panMain.TabIndex = 9
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(6, 6)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(630, 476)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panGenerale)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P1.Size = New System.Drawing.Size(622, 450)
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
        Me.panGenerale.Controls.Add(Me.labTipo, 0, 1)
        Me.panGenerale.Controls.Add(Me.labDtInizio, 0, 2)
        Me.panGenerale.Controls.Add(Me.comDtInizio, 1, 2)
        Me.panGenerale.Controls.Add(Me.labDtFine, 2, 2)
        Me.panGenerale.Controls.Add(Me.comDtFine, 3, 2)
        Me.panGenerale.Controls.Add(Me.labDS, 0, 4)
        Me.panGenerale.Controls.Add(Me.txtDS, 1, 4)
        Me.panGenerale.Controls.Add(Me.comTipo, 1, 1)
        Me.panGenerale.Controls.Add(Me.panIndirizzi, 0, 3)
        Me.panGenerale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGenerale.Location = New System.Drawing.Point(3, 3)
        Me.panGenerale.Name = "panGenerale"
        Me.panGenerale.RowCount = 5
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panGenerale.Size = New System.Drawing.Size(616, 444)
        Me.panGenerale.TabIndex = 0
        '
        'labCI
        '
        Me.labCI.AutoSize = True
        Me.labCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCI.Location = New System.Drawing.Point(3, 0)
        Me.labCI.Name = "labCI"
        Me.labCI.Size = New System.Drawing.Size(74, 27)
        Me.labCI.TabIndex = 0
        Me.labCI.Text = "Identificativo:"
        Me.labCI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCI
        '
        Me.panGenerale.SetColumnSpan(Me.txtCI, 3)
        Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCI.Location = New System.Drawing.Point(83, 3)
        Me.txtCI.MaxLength = 15
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Size = New System.Drawing.Size(530, 21)
        Me.txtCI.TabIndex = 1
        Me.txtCI.Tag = "CI"
        '
        'labTipo
        '
        Me.labTipo.AutoSize = True
        Me.labTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTipo.Location = New System.Drawing.Point(3, 27)
        Me.labTipo.Name = "labTipo"
        Me.labTipo.Size = New System.Drawing.Size(74, 30)
        Me.labTipo.TabIndex = 2
        Me.labTipo.Text = "Tipo:"
        Me.labTipo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labDtInizio
        '
        Me.labDtInizio.AutoSize = True
        Me.labDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtInizio.Location = New System.Drawing.Point(3, 57)
        Me.labDtInizio.Name = "labDtInizio"
        Me.labDtInizio.Size = New System.Drawing.Size(74, 27)
        Me.labDtInizio.TabIndex = 6
        Me.labDtInizio.Text = "Inizio:"
        Me.labDtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtInizio
        '
        Me.comDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtInizio.Location = New System.Drawing.Point(83, 60)
        Me.comDtInizio.Name = "comDtInizio"
        Me.comDtInizio.Size = New System.Drawing.Size(243, 21)
        Me.comDtInizio.TabIndex = 7
        Me.comDtInizio.Tag = "dtInizio"
        '
        'labDtFine
        '
        Me.labDtFine.AutoSize = True
        Me.labDtFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtFine.Location = New System.Drawing.Point(332, 57)
        Me.labDtFine.Name = "labDtFine"
        Me.labDtFine.Size = New System.Drawing.Size(31, 27)
        Me.labDtFine.TabIndex = 8
        Me.labDtFine.Text = "Fine:"
        Me.labDtFine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtFine
        '
        Me.comDtFine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtFine.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtFine.Location = New System.Drawing.Point(369, 60)
        Me.comDtFine.Name = "comDtFine"
        Me.comDtFine.Size = New System.Drawing.Size(244, 21)
        Me.comDtFine.TabIndex = 9
        Me.comDtFine.Tag = "dtFine"
        '
        'labDS
        '
        Me.labDS.AutoSize = True
        Me.labDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDS.Location = New System.Drawing.Point(3, 264)
        Me.labDS.Name = "labDS"
        Me.labDS.Size = New System.Drawing.Size(74, 180)
        Me.labDS.TabIndex = 10
        Me.labDS.Text = "Descrizione:"
        Me.labDS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDS
        '
        Me.panGenerale.SetColumnSpan(Me.txtDS, 3)
        Me.txtDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDS.Location = New System.Drawing.Point(83, 267)
        Me.txtDS.MaxLength = 1024
        Me.txtDS.Multiline = True
        Me.txtDS.Name = "txtDS"
        Me.txtDS.Size = New System.Drawing.Size(530, 174)
        Me.txtDS.TabIndex = 11
        Me.txtDS.Tag = "DS"
        '
        'comTipo
        '
        Me.panGenerale.SetColumnSpan(Me.comTipo, 3)
        Me.comTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipo.FormattingEnabled = True
        Me.comTipo.ImageList = Nothing
        Me.comTipo.Indent = 0
        Me.comTipo.ItemHeight = 18
        Me.comTipo.LocaleImageList = Nothing
        Me.comTipo.Location = New System.Drawing.Point(83, 30)
        Me.comTipo.Name = "comTipo"
        Me.comTipo.Size = New System.Drawing.Size(530, 24)
        Me.comTipo.TabIndex = 12
        Me.comTipo.Tag = "Tipo"
        '
        'panIndirizzi
        '
        Me.panGenerale.SetColumnSpan(Me.panIndirizzi, 4)
        Me.panIndirizzi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panIndirizzi.Location = New System.Drawing.Point(2, 86)
        Me.panIndirizzi.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.panIndirizzi.Name = "panIndirizzi"
        Me.panIndirizzi.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.panIndirizzi.Size = New System.Drawing.Size(612, 176)
        Me.panIndirizzi.TabIndex = 13
        Me.panIndirizzi.TabStop = False
        Me.panIndirizzi.Text = " Tragitto "
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P2.Size = New System.Drawing.Size(605, 451)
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
        Me.grdAziende.Size = New System.Drawing.Size(599, 432)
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
        'P3
        '
        Me.P3.Controls.Add(Me.grdDipendenti)
        Me.P3.Controls.Add(Me.Label1)
        Me.P3.Location = New System.Drawing.Point(4, 22)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.P3.Size = New System.Drawing.Size(605, 451)
        Me.P3.TabIndex = 2
        Me.P3.Text = "Membri dell'equipaggio"
        Me.P3.UseVisualStyleBackColor = True
        '
        'grdDipendenti
        '
        Me.grdDipendenti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdDipendenti.DataSource = Nothing
        Me.grdDipendenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdDipendenti.FullRowSelect = True
        Me.grdDipendenti.GridLines = True
        Me.grdDipendenti.HideSelection = False
        Me.grdDipendenti.Location = New System.Drawing.Point(3, 16)
        Me.grdDipendenti.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.grdDipendenti.MultiSelect = False
        Me.grdDipendenti.Name = "grdDipendenti"
        Me.grdDipendenti.OwnerDraw = True
        Me.grdDipendenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdDipendenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdDipendenti.ShowCommandMenuOnRightClick = True
        Me.grdDipendenti.Size = New System.Drawing.Size(599, 432)
        Me.grdDipendenti.TabIndex = 5
        Me.grdDipendenti.TintSortColumn = True
        Me.grdDipendenti.UseCompatibleStateImageBehavior = False
        Me.grdDipendenti.UseCustomSelectionColors = True
        Me.grdDipendenti.UseFiltering = True
        Me.grdDipendenti.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(322, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Seleziona i dipendenti che compongono l'equipaggio del trasporto:"
        '
        'barStatus
        '
        Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barStatus.Location = New System.Drawing.Point(0, 48)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(642, 25)
        Me.barStatus.TabIndex = 10
        Me.barStatus.Text = "ToolStrip1"
        '
        'frmProTrasporto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmProTrasporto"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProTrasporto"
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
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdDipendenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents T1 As TabControl
    Friend WithEvents P1 As TabPage
    Friend WithEvents panGenerale As TableLayoutPanel
    Friend WithEvents labCI As Label
    Friend WithEvents txtCI As TextBox
    Friend WithEvents labTipo As Label
    Friend WithEvents labDtInizio As Label
    Friend WithEvents comDtInizio As DateTimePicker
    Friend WithEvents labDtFine As Label
    Friend WithEvents comDtFine As DateTimePicker
    Friend WithEvents labDS As Label
    Friend WithEvents txtDS As TextBox
    Friend WithEvents comTipo As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents P2 As TabPage
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeContenitore
    Friend WithEvents labAzienda As Label
    Friend WithEvents panIndirizzi As GroupBox
    Friend WithEvents P3 As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents grdDipendenti As Jallavik.ADR.Forms.Helpers.ucGrdDipendentiTrasporto
    Friend WithEvents barStatus As ToolStrip
End Class
End Namespace
