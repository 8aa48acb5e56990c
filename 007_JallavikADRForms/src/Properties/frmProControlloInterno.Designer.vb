Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProControlloInterno
    Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProControlloInterno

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProControlloInterno))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.labDtInizio = New System.Windows.Forms.Label()
        Me.comDtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labProcesso = New System.Windows.Forms.Label()
        Me.txtProcesso = New System.Windows.Forms.TextBox()
        Me.labEsito = New System.Windows.Forms.Label()
        Me.txtEsito = New System.Windows.Forms.TextBox()
        Me.labMisure = New System.Windows.Forms.Label()
        Me.txtMisure = New System.Windows.Forms.TextBox()
        Me.labLocalizzazione = New System.Windows.Forms.Label()
        Me.comLocalizzazione = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeControlloInterno()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti()
        Me.labConsulente = New System.Windows.Forms.Label()
        Me.barStatus = New System.Windows.Forms.ToolStrip()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(492, 378)
        Me.panMain.TabIndex = 9
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(3, 3)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(486, 372)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(478, 346)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Generale"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        Me.panP1.ColumnCount = 2
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.Controls.Add(Me.labDtInizio, 0, 0)
        Me.panP1.Controls.Add(Me.comDtInizio, 1, 0)
        Me.panP1.Controls.Add(Me.labProcesso, 0, 1)
        Me.panP1.Controls.Add(Me.txtProcesso, 1, 1)
        Me.panP1.Controls.Add(Me.labEsito, 0, 2)
        Me.panP1.Controls.Add(Me.txtEsito, 1, 2)
        Me.panP1.Controls.Add(Me.labMisure, 0, 3)
        Me.panP1.Controls.Add(Me.txtMisure, 1, 3)
        Me.panP1.Controls.Add(Me.labLocalizzazione, 0, 4)
        Me.panP1.Controls.Add(Me.comLocalizzazione, 1, 4)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(3, 3)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 5
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.Size = New System.Drawing.Size(472, 340)
        Me.panP1.TabIndex = 0
        '
        'labDtInizio
        '
        Me.labDtInizio.AutoSize = True
        Me.labDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtInizio.Location = New System.Drawing.Point(3, 0)
        Me.labDtInizio.Name = "labDtInizio"
        Me.labDtInizio.Size = New System.Drawing.Size(112, 27)
        Me.labDtInizio.TabIndex = 0
        Me.labDtInizio.Text = "Data:"
        Me.labDtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtInizio
        '
        Me.comDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtInizio.Location = New System.Drawing.Point(121, 3)
        Me.comDtInizio.Name = "comDtInizio"
        Me.comDtInizio.Size = New System.Drawing.Size(348, 21)
        Me.comDtInizio.TabIndex = 1
        Me.comDtInizio.Tag = "dtInizio"
        '
        'labProcesso
        '
        Me.labProcesso.AutoSize = True
        Me.labProcesso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labProcesso.Location = New System.Drawing.Point(3, 27)
        Me.labProcesso.Name = "labProcesso"
        Me.labProcesso.Size = New System.Drawing.Size(112, 86)
        Me.labProcesso.TabIndex = 2
        Me.labProcesso.Text = "Rif. prassi/procedure:"
        Me.labProcesso.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtProcesso
        '
        Me.txtProcesso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProcesso.Location = New System.Drawing.Point(121, 30)
        Me.txtProcesso.MaxLength = 255
        Me.txtProcesso.Multiline = True
        Me.txtProcesso.Name = "txtProcesso"
        Me.txtProcesso.Size = New System.Drawing.Size(348, 80)
        Me.txtProcesso.TabIndex = 3
        Me.txtProcesso.Tag = "Processo"
        '
        'labEsito
        '
        Me.labEsito.AutoSize = True
        Me.labEsito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEsito.Location = New System.Drawing.Point(3, 113)
        Me.labEsito.Name = "labEsito"
        Me.labEsito.Size = New System.Drawing.Size(112, 86)
        Me.labEsito.TabIndex = 4
        Me.labEsito.Text = "Note:"
        Me.labEsito.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEsito
        '
        Me.txtEsito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEsito.Location = New System.Drawing.Point(121, 116)
        Me.txtEsito.MaxLength = 255
        Me.txtEsito.Multiline = True
        Me.txtEsito.Name = "txtEsito"
        Me.txtEsito.Size = New System.Drawing.Size(348, 80)
        Me.txtEsito.TabIndex = 5
        Me.txtEsito.Tag = "Esito"
        '
        'labMisure
        '
        Me.labMisure.AutoSize = True
        Me.labMisure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labMisure.Location = New System.Drawing.Point(3, 199)
        Me.labMisure.Name = "labMisure"
        Me.labMisure.Size = New System.Drawing.Size(112, 110)
        Me.labMisure.TabIndex = 6
        Me.labMisure.Text = "Misure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "proposte:"
        Me.labMisure.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labMisure.Visible = False
        '
        'txtMisure
        '
        Me.txtMisure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMisure.Location = New System.Drawing.Point(121, 202)
        Me.txtMisure.MaxLength = 255
        Me.txtMisure.Multiline = True
        Me.txtMisure.Name = "txtMisure"
        Me.txtMisure.Size = New System.Drawing.Size(348, 104)
        Me.txtMisure.TabIndex = 7
        Me.txtMisure.Tag = "Misure"
        Me.txtMisure.Visible = False
        '
        'labLocalizzazione
        '
        Me.labLocalizzazione.AutoSize = True
        Me.labLocalizzazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLocalizzazione.Location = New System.Drawing.Point(3, 309)
        Me.labLocalizzazione.Name = "labLocalizzazione"
        Me.labLocalizzazione.Size = New System.Drawing.Size(112, 31)
        Me.labLocalizzazione.TabIndex = 8
        Me.labLocalizzazione.Text = "Lingua:"
        Me.labLocalizzazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comLocalizzazione
        '
        Me.comLocalizzazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comLocalizzazione.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comLocalizzazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLocalizzazione.FormattingEnabled = True
        Me.comLocalizzazione.ImageList = Nothing
        Me.comLocalizzazione.Indent = 0
        Me.comLocalizzazione.ItemHeight = 18
        Me.comLocalizzazione.LocaleImageList = Nothing
        Me.comLocalizzazione.Location = New System.Drawing.Point(121, 312)
        Me.comLocalizzazione.Name = "comLocalizzazione"
        Me.comLocalizzazione.Size = New System.Drawing.Size(348, 24)
        Me.comLocalizzazione.TabIndex = 9
        Me.comLocalizzazione.Tag = "Localizzazione"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(478, 346)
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
        Me.grdAziende.Size = New System.Drawing.Size(472, 327)
        Me.grdAziende.TabIndex = 0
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
        Me.labAzienda.TabIndex = 1
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdConsulenti)
        Me.P3.Controls.Add(Me.labConsulente)
        Me.P3.Location = New System.Drawing.Point(4, 22)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(3)
        Me.P3.Size = New System.Drawing.Size(478, 346)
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
        Me.grdConsulenti.Size = New System.Drawing.Size(472, 327)
        Me.grdConsulenti.TabIndex = 1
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
        Me.labConsulente.TabIndex = 0
        Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
        '
        'barStatus
        '
        Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barStatus.Location = New System.Drawing.Point(0, 48)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.Size = New System.Drawing.Size(492, 25)
        Me.barStatus.TabIndex = 10
        Me.barStatus.Text = "ToolStrip1"
        '
        'frmProControlloInterno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 451)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "frmProControlloInterno"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProControlloInterno"
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.barStatus, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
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
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDtInizio As System.Windows.Forms.Label
    Friend WithEvents comDtInizio As System.Windows.Forms.DateTimePicker
    Friend WithEvents labProcesso As System.Windows.Forms.Label
    Friend WithEvents txtProcesso As System.Windows.Forms.TextBox
    Friend WithEvents labEsito As System.Windows.Forms.Label
    Friend WithEvents txtEsito As System.Windows.Forms.TextBox
    Friend WithEvents labMisure As System.Windows.Forms.Label
    Friend WithEvents txtMisure As System.Windows.Forms.TextBox
    Friend WithEvents labLocalizzazione As System.Windows.Forms.Label
    Friend WithEvents comLocalizzazione As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeControlloInterno
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Friend WithEvents barStatus As System.Windows.Forms.ToolStrip

End Class

End Namespace
