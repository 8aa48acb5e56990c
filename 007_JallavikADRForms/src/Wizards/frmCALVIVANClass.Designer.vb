Namespace Wizards
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCALVIVANClass
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Me.conMain = New System.Windows.Forms.SplitContainer()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.uClass = New Jallavik.ADR.Core.UI.ucClassBase()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc()
        Me.labAzienda = New System.Windows.Forms.Label()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti()
        Me.labConsulente = New System.Windows.Forms.Label()
        Me.P4 = New System.Windows.Forms.TabPage()
        Me.uClassAva = New Jallavik.ADR.Core.UI.ucClassAva()
        Me.panRiepilogo = New System.Windows.Forms.TableLayoutPanel()
        Me.buNewDocRifiuto = New System.Windows.Forms.Button()
        Me.buNewDocRicerca = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.uInfo = New Jallavik.ADR.Core.UI.ucClassRiepilogoHtml()
        Me.tipError = New System.Windows.Forms.ToolTip(Me.components)
        Me.errProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.uHeaderPage = New Jallavik.Framework.UI.ucHeaderPanel()
        CType(Me.conMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conMain.Panel1.SuspendLayout()
        Me.conMain.Panel2.SuspendLayout()
        Me.conMain.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P4.SuspendLayout()
        Me.panRiepilogo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'conMain
        '
        Me.conMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.conMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.conMain.Location = New System.Drawing.Point(0, 48)
        Me.conMain.Name = "conMain"
        '
        'conMain.Panel1
        '
        Me.conMain.Panel1.Controls.Add(Me.tabMain)
        '
        'conMain.Panel2
        '
        Me.conMain.Panel2.AutoScroll = True
        Me.conMain.Panel2.Controls.Add(Me.panRiepilogo)
        Me.conMain.Size = New System.Drawing.Size(1178, 696)
        Me.conMain.SplitterDistance = 936
        Me.conMain.TabIndex = 8
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.P1)
        Me.tabMain.Controls.Add(Me.P2)
        Me.tabMain.Controls.Add(Me.P3)
        Me.tabMain.Controls.Add(Me.P4)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(936, 696)
        Me.tabMain.TabIndex = 1
        '
        'P1
        '
        Me.P1.Controls.Add(Me.uClass)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(928, 662)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Classificazione guidata"
        Me.P1.UseVisualStyleBackColor = True
        '
        'uClass
        '
        Me.uClass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uClass.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.uClass.Localizzazione = "it"
        Me.uClass.Location = New System.Drawing.Point(3, 3)
        Me.uClass.Margin = New System.Windows.Forms.Padding(0)
        Me.uClass.Name = "uClass"
        Me.uClass.Size = New System.Drawing.Size(922, 656)
        Me.uClass.TabIndex = 0
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 29)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(752, 631)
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
        Me.grdAziende.Location = New System.Drawing.Point(3, 24)
        Me.grdAziende.MultiSelect = False
        Me.grdAziende.Name = "grdAziende"
        Me.grdAziende.OwnerDraw = True
        Me.grdAziende.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdAziende.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdAziende.ShowCommandMenuOnRightClick = True
        Me.grdAziende.Size = New System.Drawing.Size(746, 604)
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
        Me.labAzienda.Location = New System.Drawing.Point(3, 3)
        Me.labAzienda.Name = "labAzienda"
        Me.labAzienda.Size = New System.Drawing.Size(280, 21)
        Me.labAzienda.TabIndex = 5
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdConsulenti)
        Me.P3.Controls.Add(Me.labConsulente)
        Me.P3.Location = New System.Drawing.Point(4, 29)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(3)
        Me.P3.Size = New System.Drawing.Size(752, 631)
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
        Me.grdConsulenti.Location = New System.Drawing.Point(3, 24)
        Me.grdConsulenti.MultiSelect = False
        Me.grdConsulenti.Name = "grdConsulenti"
        Me.grdConsulenti.OwnerDraw = True
        Me.grdConsulenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdConsulenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdConsulenti.ShowCommandMenuOnRightClick = True
        Me.grdConsulenti.Size = New System.Drawing.Size(746, 604)
        Me.grdConsulenti.TabIndex = 7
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
        Me.labConsulente.Size = New System.Drawing.Size(308, 21)
        Me.labConsulente.TabIndex = 6
        Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
        '
        'P4
        '
        Me.P4.Controls.Add(Me.uClassAva)
        Me.P4.Location = New System.Drawing.Point(4, 29)
        Me.P4.Name = "P4"
        Me.P4.Padding = New System.Windows.Forms.Padding(3)
        Me.P4.Size = New System.Drawing.Size(752, 631)
        Me.P4.TabIndex = 3
        Me.P4.Text = "Classificazione avanzata"
        Me.P4.UseVisualStyleBackColor = True
        '
        'uClassAva
        '
        Me.uClassAva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uClassAva.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.uClassAva.Localizzazione = "it"
        Me.uClassAva.Location = New System.Drawing.Point(3, 3)
        Me.uClassAva.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.uClassAva.Name = "uClassAva"
        Me.uClassAva.Size = New System.Drawing.Size(746, 625)
        Me.uClassAva.TabIndex = 0
        '
        'panRiepilogo
        '
        Me.panRiepilogo.ColumnCount = 1
        Me.panRiepilogo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiepilogo.Controls.Add(Me.buNewDocRifiuto, 0, 0)
        Me.panRiepilogo.Controls.Add(Me.buNewDocRicerca, 0, 1)
        Me.panRiepilogo.Controls.Add(Me.buCancel, 0, 2)
        Me.panRiepilogo.Controls.Add(Me.buHelp, 0, 4)
        Me.panRiepilogo.Controls.Add(Me.uInfo, 0, 3)
        Me.panRiepilogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRiepilogo.Location = New System.Drawing.Point(0, 0)
        Me.panRiepilogo.Name = "panRiepilogo"
        Me.panRiepilogo.RowCount = 5
        Me.panRiepilogo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiepilogo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiepilogo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiepilogo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRiepilogo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panRiepilogo.Size = New System.Drawing.Size(238, 696)
        Me.panRiepilogo.TabIndex = 1
        '
        'buNewDocRifiuto
        '
        Me.buNewDocRifiuto.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.buNewDocRifiuto.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buNewDocRifiuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buNewDocRifiuto.Enabled = False
        Me.buNewDocRifiuto.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.buNewDocRifiuto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.buNewDocRifiuto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.buNewDocRifiuto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buNewDocRifiuto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.buNewDocRifiuto.ForeColor = System.Drawing.Color.White
        Me.buNewDocRifiuto.Image = My.Resources.Resources.tbrNewDocCERs48
        Me.buNewDocRifiuto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buNewDocRifiuto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buNewDocRifiuto.Location = New System.Drawing.Point(3, 3)
        Me.buNewDocRifiuto.Name = "buNewDocRifiuto"
        Me.buNewDocRifiuto.Size = New System.Drawing.Size(232, 60)
        Me.buNewDocRifiuto.TabIndex = 2
        Me.buNewDocRifiuto.Text = "Compila Tremcards Rifiuto"
        Me.buNewDocRifiuto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buNewDocRifiuto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.buNewDocRifiuto.UseVisualStyleBackColor = False
        '
        'buNewDocRicerca
        '
        Me.buNewDocRicerca.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.buNewDocRicerca.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buNewDocRicerca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buNewDocRicerca.Enabled = False
        Me.buNewDocRicerca.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.buNewDocRicerca.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.buNewDocRicerca.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.buNewDocRicerca.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buNewDocRicerca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.buNewDocRicerca.ForeColor = System.Drawing.Color.White
        Me.buNewDocRicerca.Image = My.Resources.Resources.tbrNewDocCLAs48
        Me.buNewDocRicerca.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buNewDocRicerca.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buNewDocRicerca.Location = New System.Drawing.Point(3, 69)
        Me.buNewDocRicerca.Name = "buNewDocRicerca"
        Me.buNewDocRicerca.Size = New System.Drawing.Size(232, 60)
        Me.buNewDocRicerca.TabIndex = 5
        Me.buNewDocRicerca.Text = "Classificazione Rifiuto"
        Me.buNewDocRicerca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buNewDocRicerca.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.buNewDocRicerca.UseVisualStyleBackColor = False
        '
        'buCancel
        '
        Me.buCancel.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buCancel.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.buCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.buCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.buCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.buCancel.ForeColor = System.Drawing.Color.White
        Me.buCancel.Image = My.Resources.Resources.tbrCancels48
        Me.buCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buCancel.Location = New System.Drawing.Point(3, 135)
        Me.buCancel.Name = "buCancel"
        Me.buCancel.Size = New System.Drawing.Size(232, 60)
        Me.buCancel.TabIndex = 3
        Me.buCancel.Text = "&Annulla classificazione"
        Me.buCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.buCancel.UseVisualStyleBackColor = False
        '
        'buHelp
        '
        Me.buHelp.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.buHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buHelp.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.buHelp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.buHelp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.buHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.buHelp.ForeColor = System.Drawing.Color.White
        Me.buHelp.Image = My.Resources.Resources.tbrHelps48
        Me.buHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buHelp.Location = New System.Drawing.Point(3, 633)
        Me.buHelp.Name = "buHelp"
        Me.buHelp.Size = New System.Drawing.Size(232, 60)
        Me.buHelp.TabIndex = 4
        Me.buHelp.Text = "&Guida in linea"
        Me.buHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.buHelp.UseVisualStyleBackColor = False
        '
        'uInfo
        '
        Me.uInfo.AutoScroll = True
        Me.uInfo.AutoScrollMinSize = New System.Drawing.Size(232, 30)
        Me.uInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.uInfo.BaseStylesheet = Nothing
        Me.uInfo.BoxDisclaimer = False
        Me.uInfo.BoxMateria = True
        Me.uInfo.BoxRifiuto = True
        Me.uInfo.CALVIVAN = ""
        Me.uInfo.CERDS = ""
        Me.uInfo.CisterneADRCodice = ""
        Me.uInfo.CisterneADRDisposizioniSpeciali = ""
        Me.uInfo.CisterneDisposizioniSpeciali = ""
        Me.uInfo.CisterneIstruzioni = ""
        Me.uInfo.Classe = ""
        Me.uInfo.CodiceClassificazione = ""
        Me.uInfo.CodiceRestrizioneGalleria = ""
        Me.uInfo.CP = ""
        Me.uInfo.CPSec = ""
        Me.uInfo.DisposizioniSpeciali = ""
        Me.uInfo.DisposizioniSpecialiCaricoScarico = ""
        Me.uInfo.DisposizioniSpecialiColli = ""
        Me.uInfo.DisposizioniSpecialiEsercizio = ""
        Me.uInfo.DisposizioniSpecialiRinfusa = ""
        Me.uInfo.Divieto = ""
        Me.uInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uInfo.GI = ""
        Me.uInfo.ImballaggioDisposizioniInComune = ""
        Me.uInfo.ImballaggioDisposizioniSpeciali = ""
        Me.uInfo.ImballaggioIstruzioni = ""
        Me.uInfo.Kemler = ""
        Me.uInfo.Location = New System.Drawing.Point(3, 201)
        Me.uInfo.Name = "uInfo"
        Me.uInfo.NoSelectionMessage = ""
        Me.uInfo.ONU = ""
        Me.uInfo.ONUDS = ""
        Me.uInfo.QtaEsenti = ""
        Me.uInfo.QtaLimitate = ""
        Me.uInfo.Size = New System.Drawing.Size(232, 426)
        Me.uInfo.StatoFisico = ""
        Me.uInfo.SuspendUpdate = False
        Me.uInfo.TabIndex = 0
        Me.uInfo.Text = "UcClassRiepilogoHtml1"
        Me.uInfo.VeicoliTrasportoInCisterna = ""
        '
        'errProv
        '
        Me.errProv.ContainerControl = Me
        '
        'uHeaderPage
        '
        Me.uHeaderPage.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.BorderStyle = Jallavik.Framework.UI.BorderStyles.SingleLine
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
        Me.uHeaderPage.Location = New System.Drawing.Point(0, 0)
        Me.uHeaderPage.Name = "uHeaderPage"
        Me.uHeaderPage.PanelIcon = Nothing
        Me.uHeaderPage.PanelIconImageList = Nothing
        Me.uHeaderPage.PanelIconIndex = 0
        Me.uHeaderPage.PanelIconVisible = True
        Me.uHeaderPage.Size = New System.Drawing.Size(1178, 48)
        Me.uHeaderPage.TabIndex = 9
        Me.uHeaderPage.TextAntialias = True
        '
        'frmCALVIVANClass
        '
        Me.AcceptButton = Me.buNewDocRifiuto
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.ClientSize = New System.Drawing.Size(1178, 744)
        Me.Controls.Add(Me.conMain)
        Me.Controls.Add(Me.uHeaderPage)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmCALVIVANClass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCALVIVANClass"
        Me.conMain.Panel1.ResumeLayout(False)
        Me.conMain.Panel2.ResumeLayout(False)
        CType(Me.conMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conMain.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P4.ResumeLayout(False)
        Me.panRiepilogo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents conMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents uClass As Jallavik.ADR.Core.UI.ucClassBase
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents panRiepilogo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buNewDocRifiuto As System.Windows.Forms.Button
    Friend WithEvents uInfo As Jallavik.ADR.Core.UI.ucClassRiepilogoHtml
    Friend WithEvents uClassAva As Jallavik.ADR.Core.UI.ucClassAva
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Protected Friend WithEvents tipError As System.Windows.Forms.ToolTip
    Protected Friend WithEvents errProv As System.Windows.Forms.ErrorProvider
    Protected WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents uHeaderPage As Jallavik.Framework.UI.ucHeaderPanel
    Friend WithEvents buNewDocRicerca As System.Windows.Forms.Button

End Class
End Namespace
