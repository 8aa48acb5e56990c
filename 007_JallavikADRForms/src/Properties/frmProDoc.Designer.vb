Namespace Properties
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmProDoc
        Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProDoc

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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProDoc))
            Me.panMain = New System.Windows.Forms.TableLayoutPanel()
            Me.T1 = New System.Windows.Forms.TabControl()
            Me.P1 = New System.Windows.Forms.TabPage()
            Me.panGenerale = New System.Windows.Forms.TableLayoutPanel()
            Me.labCI = New System.Windows.Forms.Label()
            Me.txtCI = New System.Windows.Forms.TextBox()
            Me.labRevisione = New System.Windows.Forms.Label()
            Me.txtRevisione = New System.Windows.Forms.TextBox()
            Me.labTipo = New System.Windows.Forms.Label()
            Me.comTipo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
            Me.labDtDoc = New System.Windows.Forms.Label()
            Me.comDtDoc = New System.Windows.Forms.DateTimePicker()
            Me.labDS = New System.Windows.Forms.Label()
            Me.txtDS = New System.Windows.Forms.TextBox()
            Me.buDefaultCI = New System.Windows.Forms.Button()
            Me.P4 = New System.Windows.Forms.TabPage()
            Me.grdRevisioni = New Jallavik.ADR.Forms.Helpers.ucGrdDocRevisioneRows()
            Me.labRevisioni = New System.Windows.Forms.Label()
            Me.barRevisioni = New System.Windows.Forms.ToolStrip()
            Me.P2 = New System.Windows.Forms.TabPage()
            Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc()
            Me.labAzienda = New System.Windows.Forms.Label()
            Me.P3 = New System.Windows.Forms.TabPage()
            Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti()
            Me.labConsulente = New System.Windows.Forms.Label()
            Me.barStatus = New System.Windows.Forms.ToolStrip()
            CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panMain.SuspendLayout()
            Me.T1.SuspendLayout()
            Me.P1.SuspendLayout()
            Me.panGenerale.SuspendLayout()
            Me.P4.SuspendLayout()
            CType(Me.grdRevisioni, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.P2.SuspendLayout()
            CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.P3.SuspendLayout()
            CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'panTitolo
            '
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
            Me.panMain.Padding = New System.Windows.Forms.Padding(3)
            Me.panMain.RowCount = 1
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
            Me.panMain.Size = New System.Drawing.Size(642, 488)
            Me.panMain.TabIndex = 8
            '
            'T1
            '
            Me.T1.Controls.Add(Me.P1)
            Me.T1.Controls.Add(Me.P4)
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
            Me.P1.Padding = New System.Windows.Forms.Padding(3)
            Me.P1.Size = New System.Drawing.Size(622, 450)
            Me.P1.TabIndex = 0
            Me.P1.Text = "Generale"
            Me.P1.UseVisualStyleBackColor = True
            '
            'panGenerale
            '
            Me.panGenerale.ColumnCount = 5
            Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
            Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panGenerale.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
            Me.panGenerale.Controls.Add(Me.labCI, 0, 0)
            Me.panGenerale.Controls.Add(Me.txtCI, 1, 0)
            Me.panGenerale.Controls.Add(Me.labRevisione, 3, 0)
            Me.panGenerale.Controls.Add(Me.txtRevisione, 4, 0)
            Me.panGenerale.Controls.Add(Me.labTipo, 0, 1)
            Me.panGenerale.Controls.Add(Me.comTipo, 1, 1)
            Me.panGenerale.Controls.Add(Me.labDtDoc, 0, 2)
            Me.panGenerale.Controls.Add(Me.comDtDoc, 1, 2)
            Me.panGenerale.Controls.Add(Me.labDS, 0, 3)
            Me.panGenerale.Controls.Add(Me.txtDS, 1, 3)
            Me.panGenerale.Controls.Add(Me.buDefaultCI, 2, 0)
            Me.panGenerale.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panGenerale.Location = New System.Drawing.Point(3, 3)
            Me.panGenerale.Name = "panGenerale"
            Me.panGenerale.RowCount = 4
            Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panGenerale.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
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
            Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtCI.Location = New System.Drawing.Point(83, 3)
            Me.txtCI.MaxLength = 50
            Me.txtCI.Name = "txtCI"
            Me.txtCI.Size = New System.Drawing.Size(315, 21)
            Me.txtCI.TabIndex = 1
            Me.txtCI.Tag = "CI"
            '
            'labRevisione
            '
            Me.labRevisione.AutoSize = True
            Me.labRevisione.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labRevisione.Location = New System.Drawing.Point(476, 0)
            Me.labRevisione.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
            Me.labRevisione.Name = "labRevisione"
            Me.labRevisione.Size = New System.Drawing.Size(57, 27)
            Me.labRevisione.TabIndex = 2
            Me.labRevisione.Text = "Revisione:"
            Me.labRevisione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'txtRevisione
            '
            Me.txtRevisione.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtRevisione.Location = New System.Drawing.Point(537, 2)
            Me.txtRevisione.Margin = New System.Windows.Forms.Padding(2)
            Me.txtRevisione.MaxLength = 4
            Me.txtRevisione.Name = "txtRevisione"
            Me.txtRevisione.Size = New System.Drawing.Size(77, 21)
            Me.txtRevisione.TabIndex = 3
            Me.txtRevisione.Tag = "Revisione"
            '
            'labTipo
            '
            Me.labTipo.AutoSize = True
            Me.labTipo.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labTipo.Location = New System.Drawing.Point(3, 27)
            Me.labTipo.Name = "labTipo"
            Me.labTipo.Size = New System.Drawing.Size(74, 30)
            Me.labTipo.TabIndex = 4
            Me.labTipo.Text = "Tipo:"
            Me.labTipo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'comTipo
            '
            Me.panGenerale.SetColumnSpan(Me.comTipo, 4)
            Me.comTipo.Dock = System.Windows.Forms.DockStyle.Fill
            Me.comTipo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.comTipo.DropDownWidth = 400
            Me.comTipo.FormattingEnabled = True
            Me.comTipo.ImageList = Nothing
            Me.comTipo.Indent = 0
            Me.comTipo.ItemHeight = 18
            Me.comTipo.LocaleImageList = Nothing
            Me.comTipo.Location = New System.Drawing.Point(83, 30)
            Me.comTipo.Name = "comTipo"
            Me.hlpProv.SetShowHelp(Me.comTipo, True)
            Me.comTipo.Size = New System.Drawing.Size(530, 24)
            Me.comTipo.TabIndex = 5
            Me.comTipo.Tag = "Tipo"
            '
            'labDtDoc
            '
            Me.labDtDoc.AutoSize = True
            Me.labDtDoc.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDtDoc.Location = New System.Drawing.Point(3, 57)
            Me.labDtDoc.Name = "labDtDoc"
            Me.labDtDoc.Size = New System.Drawing.Size(74, 27)
            Me.labDtDoc.TabIndex = 6
            Me.labDtDoc.Text = "Data:"
            Me.labDtDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'comDtDoc
            '
            Me.panGenerale.SetColumnSpan(Me.comDtDoc, 2)
            Me.comDtDoc.Dock = System.Windows.Forms.DockStyle.Fill
            Me.comDtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
            Me.comDtDoc.Location = New System.Drawing.Point(83, 60)
            Me.comDtDoc.Name = "comDtDoc"
            Me.comDtDoc.Size = New System.Drawing.Size(388, 21)
            Me.comDtDoc.TabIndex = 7
            Me.comDtDoc.Tag = "dtDoc"
            '
            'labDS
            '
            Me.labDS.AutoSize = True
            Me.labDS.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDS.Location = New System.Drawing.Point(3, 84)
            Me.labDS.Name = "labDS"
            Me.labDS.Size = New System.Drawing.Size(74, 360)
            Me.labDS.TabIndex = 8
            Me.labDS.Text = "Descrizione:"
            Me.labDS.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'txtDS
            '
            Me.panGenerale.SetColumnSpan(Me.txtDS, 4)
            Me.txtDS.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtDS.Location = New System.Drawing.Point(83, 87)
            Me.txtDS.MaxLength = 1024
            Me.txtDS.Multiline = True
            Me.txtDS.Name = "txtDS"
            Me.txtDS.Size = New System.Drawing.Size(530, 354)
            Me.txtDS.TabIndex = 9
            Me.txtDS.Tag = "DS"
            '
            'buDefaultCI
            '
            Me.buDefaultCI.AutoSize = True
            Me.buDefaultCI.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buDefaultCI.Location = New System.Drawing.Point(403, 2)
            Me.buDefaultCI.Margin = New System.Windows.Forms.Padding(2)
            Me.buDefaultCI.Name = "buDefaultCI"
            Me.buDefaultCI.Size = New System.Drawing.Size(69, 23)
            Me.buDefaultCI.TabIndex = 10
            Me.buDefaultCI.Text = "Predefinito"
            Me.buDefaultCI.UseVisualStyleBackColor = True
            '
            'P4
            '
            Me.P4.Controls.Add(Me.grdRevisioni)
            Me.P4.Controls.Add(Me.labRevisioni)
            Me.P4.Controls.Add(Me.barRevisioni)
            Me.P4.Location = New System.Drawing.Point(4, 22)
            Me.P4.Name = "P4"
            Me.P4.Padding = New System.Windows.Forms.Padding(3)
            Me.P4.Size = New System.Drawing.Size(622, 450)
            Me.P4.TabIndex = 3
            Me.P4.Text = "Revisioni"
            Me.P4.UseVisualStyleBackColor = True
            '
            'grdRevisioni
            '
            Me.grdRevisioni.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.grdRevisioni.DataSource = Nothing
            Me.grdRevisioni.Dock = System.Windows.Forms.DockStyle.Fill
            Me.grdRevisioni.FullRowSelect = True
            Me.grdRevisioni.GridLines = True
            Me.grdRevisioni.HideSelection = False
            Me.grdRevisioni.Location = New System.Drawing.Point(3, 41)
            Me.grdRevisioni.Margin = New System.Windows.Forms.Padding(2)
            Me.grdRevisioni.MultiSelect = False
            Me.grdRevisioni.Name = "grdRevisioni"
            Me.grdRevisioni.OwnerDraw = True
            Me.grdRevisioni.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
            Me.grdRevisioni.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
            Me.grdRevisioni.ShowCommandMenuOnRightClick = True
            Me.grdRevisioni.Size = New System.Drawing.Size(616, 406)
            Me.grdRevisioni.TabIndex = 6
            Me.grdRevisioni.TintSortColumn = True
            Me.grdRevisioni.UseCompatibleStateImageBehavior = False
            Me.grdRevisioni.UseCustomSelectionColors = True
            Me.grdRevisioni.UseFiltering = True
            Me.grdRevisioni.View = System.Windows.Forms.View.Details
            '
            'labRevisioni
            '
            Me.labRevisioni.AutoSize = True
            Me.labRevisioni.Dock = System.Windows.Forms.DockStyle.Top
            Me.labRevisioni.Location = New System.Drawing.Point(3, 28)
            Me.labRevisioni.Name = "labRevisioni"
            Me.labRevisioni.Size = New System.Drawing.Size(126, 13)
            Me.labRevisioni.TabIndex = 4
            Me.labRevisioni.Text = "Revisioni del documento:"
            '
            'barRevisioni
            '
            Me.barRevisioni.ImageScalingSize = New System.Drawing.Size(24, 24)
            Me.barRevisioni.Location = New System.Drawing.Point(3, 3)
            Me.barRevisioni.Name = "barRevisioni"
            Me.barRevisioni.Size = New System.Drawing.Size(616, 25)
            Me.barRevisioni.TabIndex = 5
            Me.barRevisioni.Text = "ToolStrip1"
            '
            'P2
            '
            Me.P2.Controls.Add(Me.grdAziende)
            Me.P2.Controls.Add(Me.labAzienda)
            Me.P2.Location = New System.Drawing.Point(4, 22)
            Me.P2.Name = "P2"
            Me.P2.Padding = New System.Windows.Forms.Padding(3)
            Me.P2.Size = New System.Drawing.Size(622, 450)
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
            Me.grdAziende.Size = New System.Drawing.Size(616, 431)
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
            Me.P3.Controls.Add(Me.grdConsulenti)
            Me.P3.Controls.Add(Me.labConsulente)
            Me.P3.Location = New System.Drawing.Point(4, 22)
            Me.P3.Name = "P3"
            Me.P3.Padding = New System.Windows.Forms.Padding(3)
            Me.P3.Size = New System.Drawing.Size(622, 450)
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
            Me.grdConsulenti.Size = New System.Drawing.Size(616, 431)
            Me.grdConsulenti.TabIndex = 5
            Me.grdConsulenti.Tag = "GUIDP_Consulente"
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
            Me.labConsulente.TabIndex = 4
            Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
            '
            'barStatus
            '
            Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
            Me.barStatus.Location = New System.Drawing.Point(0, 48)
            Me.barStatus.Name = "barStatus"
            Me.barStatus.Size = New System.Drawing.Size(642, 25)
            Me.barStatus.TabIndex = 9
            Me.barStatus.Text = "ToolStrip1"
            '
            'frmProDoc
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(784, 561)
            Me.Controls.Add(Me.panMain)
            Me.Controls.Add(Me.barStatus)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MinimumSize = New System.Drawing.Size(800, 600)
            Me.Name = "frmProDoc"
            Me.hlpProv.SetShowHelp(Me, True)
            Me.Text = "frmProDoc"
            Me.Controls.SetChildIndex(Me.panTitolo, 0)
            Me.Controls.SetChildIndex(Me.barStatus, 0)
            Me.Controls.SetChildIndex(Me.panMain, 0)
            CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panMain.ResumeLayout(False)
            Me.T1.ResumeLayout(False)
            Me.P1.ResumeLayout(False)
            Me.panGenerale.ResumeLayout(False)
            Me.panGenerale.PerformLayout()
            Me.P4.ResumeLayout(False)
            Me.P4.PerformLayout()
            CType(Me.grdRevisioni, System.ComponentModel.ISupportInitialize).EndInit()
            Me.P2.ResumeLayout(False)
            Me.P2.PerformLayout()
            CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
            Me.P3.ResumeLayout(False)
            Me.P3.PerformLayout()
            CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents T1 As System.Windows.Forms.TabControl
        Friend WithEvents P1 As System.Windows.Forms.TabPage
        Friend WithEvents panGenerale As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents labCI As System.Windows.Forms.Label
        Friend WithEvents txtCI As System.Windows.Forms.TextBox
        Friend WithEvents labTipo As System.Windows.Forms.Label
        Friend WithEvents labDtDoc As System.Windows.Forms.Label
        Friend WithEvents comDtDoc As System.Windows.Forms.DateTimePicker
        Friend WithEvents labDS As System.Windows.Forms.Label
        Friend WithEvents txtDS As System.Windows.Forms.TextBox
        Friend WithEvents P2 As System.Windows.Forms.TabPage
        Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
        Friend WithEvents labAzienda As System.Windows.Forms.Label
        Friend WithEvents P3 As System.Windows.Forms.TabPage
        Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
        Friend WithEvents labConsulente As System.Windows.Forms.Label
        Friend WithEvents comTipo As Jallavik.Framework.UI.ComboBoxes.ucComboBox
        Friend WithEvents P4 As System.Windows.Forms.TabPage
        Friend WithEvents labRevisioni As System.Windows.Forms.Label
        Friend WithEvents barRevisioni As System.Windows.Forms.ToolStrip
        Friend WithEvents grdRevisioni As Jallavik.ADR.Forms.Helpers.ucGrdDocRevisioneRows
        Friend WithEvents labRevisione As System.Windows.Forms.Label
        Friend WithEvents txtRevisione As System.Windows.Forms.TextBox
        Friend WithEvents buDefaultCI As Button
        Friend WithEvents barStatus As ToolStrip
    End Class
End Namespace
