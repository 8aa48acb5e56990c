Namespace Properties
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProEventoParticolare
    Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProEventoParticolare

    'Dispose dispone quindi pulisce l'elenco dei componenti.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProEventoParticolare))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.labDtInizio = New System.Windows.Forms.Label()
        Me.comDtInizio = New System.Windows.Forms.DateTimePicker()
        Me.labGUIDTipoEventoParticolare = New System.Windows.Forms.Label()
        Me.labLuogo = New System.Windows.Forms.Label()
        Me.txtLuogo = New System.Windows.Forms.TextBox()
        Me.labDinamica = New System.Windows.Forms.Label()
        Me.txtDinamica = New System.Windows.Forms.TextBox()
        Me.labCausa = New System.Windows.Forms.Label()
        Me.txtCausa = New System.Windows.Forms.TextBox()
        Me.labConseguenze = New System.Windows.Forms.Label()
        Me.txtConseguenze = New System.Windows.Forms.TextBox()
        Me.labLocalizzazione = New System.Windows.Forms.Label()
        Me.comLocalizzazione = New Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox()
        Me.comGUID_TipoEventoParticolare = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeEventoParticolare()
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
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(642, 488)
        Me.panMain.TabIndex = 7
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
        Me.T1.Size = New System.Drawing.Size(636, 482)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Location = New System.Drawing.Point(4, 22)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(628, 456)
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
        Me.panP1.Controls.Add(Me.labGUIDTipoEventoParticolare, 0, 1)
        Me.panP1.Controls.Add(Me.labLuogo, 0, 2)
        Me.panP1.Controls.Add(Me.txtLuogo, 1, 2)
        Me.panP1.Controls.Add(Me.labDinamica, 0, 3)
        Me.panP1.Controls.Add(Me.txtDinamica, 1, 3)
        Me.panP1.Controls.Add(Me.labCausa, 0, 4)
        Me.panP1.Controls.Add(Me.txtCausa, 1, 4)
        Me.panP1.Controls.Add(Me.labConseguenze, 0, 5)
        Me.panP1.Controls.Add(Me.txtConseguenze, 1, 5)
        Me.panP1.Controls.Add(Me.labLocalizzazione, 0, 6)
        Me.panP1.Controls.Add(Me.comLocalizzazione, 1, 6)
        Me.panP1.Controls.Add(Me.comGUID_TipoEventoParticolare, 1, 1)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(3, 3)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 7
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panP1.Size = New System.Drawing.Size(622, 450)
        Me.panP1.TabIndex = 0
        '
        'labDtInizio
        '
        Me.labDtInizio.AutoSize = True
        Me.labDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDtInizio.Location = New System.Drawing.Point(3, 0)
        Me.labDtInizio.Name = "labDtInizio"
        Me.labDtInizio.Size = New System.Drawing.Size(76, 27)
        Me.labDtInizio.TabIndex = 1
        Me.labDtInizio.Text = "Data:"
        Me.labDtInizio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comDtInizio
        '
        Me.comDtInizio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comDtInizio.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.comDtInizio.Location = New System.Drawing.Point(85, 3)
        Me.comDtInizio.Name = "comDtInizio"
        Me.comDtInizio.Size = New System.Drawing.Size(534, 21)
        Me.comDtInizio.TabIndex = 2
        Me.comDtInizio.Tag = "dtInizio"
        '
        'labGUIDTipoEventoParticolare
        '
        Me.labGUIDTipoEventoParticolare.AutoSize = True
        Me.labGUIDTipoEventoParticolare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labGUIDTipoEventoParticolare.Location = New System.Drawing.Point(3, 27)
        Me.labGUIDTipoEventoParticolare.Name = "labGUIDTipoEventoParticolare"
        Me.labGUIDTipoEventoParticolare.Size = New System.Drawing.Size(76, 30)
        Me.labGUIDTipoEventoParticolare.TabIndex = 3
        Me.labGUIDTipoEventoParticolare.Text = "Tipologia:"
        Me.labGUIDTipoEventoParticolare.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labLuogo
        '
        Me.labLuogo.AutoSize = True
        Me.labLuogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLuogo.Location = New System.Drawing.Point(3, 57)
        Me.labLuogo.Name = "labLuogo"
        Me.labLuogo.Size = New System.Drawing.Size(76, 27)
        Me.labLuogo.TabIndex = 4
        Me.labLuogo.Text = "Luogo:"
        Me.labLuogo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLuogo
        '
        Me.txtLuogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLuogo.Location = New System.Drawing.Point(85, 60)
        Me.txtLuogo.MaxLength = 50
        Me.txtLuogo.Name = "txtLuogo"
        Me.txtLuogo.Size = New System.Drawing.Size(534, 21)
        Me.txtLuogo.TabIndex = 5
        Me.txtLuogo.Tag = "Luogo"
        '
        'labDinamica
        '
        Me.labDinamica.AutoSize = True
        Me.labDinamica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDinamica.Location = New System.Drawing.Point(3, 84)
        Me.labDinamica.Name = "labDinamica"
        Me.labDinamica.Size = New System.Drawing.Size(76, 120)
        Me.labDinamica.TabIndex = 6
        Me.labDinamica.Text = "Dinamica:"
        Me.labDinamica.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDinamica
        '
        Me.txtDinamica.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDinamica.Location = New System.Drawing.Point(85, 87)
        Me.txtDinamica.MaxLength = 255
        Me.txtDinamica.Multiline = True
        Me.txtDinamica.Name = "txtDinamica"
        Me.txtDinamica.Size = New System.Drawing.Size(534, 114)
        Me.txtDinamica.TabIndex = 7
        Me.txtDinamica.Tag = "Dinamica"
        '
        'labCausa
        '
        Me.labCausa.AutoSize = True
        Me.labCausa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCausa.Location = New System.Drawing.Point(3, 204)
        Me.labCausa.Name = "labCausa"
        Me.labCausa.Size = New System.Drawing.Size(76, 95)
        Me.labCausa.TabIndex = 8
        Me.labCausa.Text = "Causa:"
        Me.labCausa.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.labCausa.Visible = False
        '
        'txtCausa
        '
        Me.txtCausa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCausa.Location = New System.Drawing.Point(85, 207)
        Me.txtCausa.MaxLength = 255
        Me.txtCausa.Multiline = True
        Me.txtCausa.Name = "txtCausa"
        Me.txtCausa.Size = New System.Drawing.Size(534, 89)
        Me.txtCausa.TabIndex = 9
        Me.txtCausa.Tag = "Causa"
        Me.txtCausa.Visible = False
        '
        'labConseguenze
        '
        Me.labConseguenze.AutoSize = True
        Me.labConseguenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConseguenze.Location = New System.Drawing.Point(3, 299)
        Me.labConseguenze.Name = "labConseguenze"
        Me.labConseguenze.Size = New System.Drawing.Size(76, 120)
        Me.labConseguenze.TabIndex = 10
        Me.labConseguenze.Text = "Conseguenze:"
        Me.labConseguenze.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtConseguenze
        '
        Me.txtConseguenze.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConseguenze.Location = New System.Drawing.Point(85, 302)
        Me.txtConseguenze.MaxLength = 255
        Me.txtConseguenze.Multiline = True
        Me.txtConseguenze.Name = "txtConseguenze"
        Me.txtConseguenze.Size = New System.Drawing.Size(534, 114)
        Me.txtConseguenze.TabIndex = 11
        Me.txtConseguenze.Tag = "Conseguenze"
        '
        'labLocalizzazione
        '
        Me.labLocalizzazione.AutoSize = True
        Me.labLocalizzazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLocalizzazione.Location = New System.Drawing.Point(3, 419)
        Me.labLocalizzazione.Name = "labLocalizzazione"
        Me.labLocalizzazione.Size = New System.Drawing.Size(76, 31)
        Me.labLocalizzazione.TabIndex = 12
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
        Me.comLocalizzazione.Location = New System.Drawing.Point(85, 422)
        Me.comLocalizzazione.Name = "comLocalizzazione"
        Me.comLocalizzazione.Size = New System.Drawing.Size(534, 24)
        Me.comLocalizzazione.TabIndex = 13
        Me.comLocalizzazione.Tag = "Localizzazione"
        '
        'comGUID_TipoEventoParticolare
        '
        Me.comGUID_TipoEventoParticolare.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comGUID_TipoEventoParticolare.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGUID_TipoEventoParticolare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGUID_TipoEventoParticolare.FormattingEnabled = True
        Me.comGUID_TipoEventoParticolare.ImageList = Nothing
        Me.comGUID_TipoEventoParticolare.Indent = 0
        Me.comGUID_TipoEventoParticolare.ItemHeight = 18
        Me.comGUID_TipoEventoParticolare.LocaleImageList = Nothing
        Me.comGUID_TipoEventoParticolare.Location = New System.Drawing.Point(85, 30)
        Me.comGUID_TipoEventoParticolare.Name = "comGUID_TipoEventoParticolare"
        Me.comGUID_TipoEventoParticolare.Size = New System.Drawing.Size(534, 24)
        Me.comGUID_TipoEventoParticolare.TabIndex = 14
        Me.comGUID_TipoEventoParticolare.Tag = "GUID_TipoEventoParticolare"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 22)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(628, 456)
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
        Me.grdAziende.SelectedColumnTint = System.Drawing.Color.FromArgb(15, 227, 227, 227)
        Me.grdAziende.ShowCommandMenuOnRightClick = True
        Me.grdAziende.Size = New System.Drawing.Size(622, 437)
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
        Me.P3.Size = New System.Drawing.Size(628, 456)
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
        Me.grdConsulenti.SelectedColumnTint = System.Drawing.Color.FromArgb(15, 227, 227, 227)
        Me.grdConsulenti.ShowCommandMenuOnRightClick = True
        Me.grdConsulenti.Size = New System.Drawing.Size(622, 437)
        Me.grdConsulenti.TabIndex = 3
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
        Me.labConsulente.TabIndex = 2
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
        'frmProEventoParticolare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmProEventoParticolare"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProEventoParticolare"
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
    Friend WithEvents labGUIDTipoEventoParticolare As System.Windows.Forms.Label
    Friend WithEvents labLuogo As System.Windows.Forms.Label
    Friend WithEvents txtLuogo As System.Windows.Forms.TextBox
    Friend WithEvents labDinamica As System.Windows.Forms.Label
    Friend WithEvents txtDinamica As System.Windows.Forms.TextBox
    Friend WithEvents labCausa As System.Windows.Forms.Label
    Friend WithEvents txtCausa As System.Windows.Forms.TextBox
    Friend WithEvents labConseguenze As System.Windows.Forms.Label
    Friend WithEvents txtConseguenze As System.Windows.Forms.TextBox
    Friend WithEvents labLocalizzazione As System.Windows.Forms.Label
    Friend WithEvents comLocalizzazione As Jallavik.Framework.UI.ComboBoxes.ucLocalListComboBox
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeEventoParticolare
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Friend WithEvents comGUID_TipoEventoParticolare As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents barStatus As System.Windows.Forms.ToolStrip

End Class
End Namespace
