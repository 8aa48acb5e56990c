Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocRicerca
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocRicerca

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
        Me.conMain = New System.Windows.Forms.SplitContainer
        Me.T1 = New System.Windows.Forms.TabControl
        Me.P1 = New System.Windows.Forms.TabPage
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel
        Me.txtdtDoc = New System.Windows.Forms.DateTimePicker
        Me.labdtDoc = New System.Windows.Forms.Label
        Me.labCI = New System.Windows.Forms.Label
        Me.panAva = New System.Windows.Forms.Panel
        Me.txtCI = New System.Windows.Forms.TextBox
        Me.P2 = New System.Windows.Forms.TabPage
        Me.grdAziende = New Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
        Me.labAzienda = New System.Windows.Forms.Label
        Me.P3 = New System.Windows.Forms.TabPage
        Me.grdConsulenti = New Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
        Me.labConsulente = New System.Windows.Forms.Label
        Me.P4 = New System.Windows.Forms.TabPage
        Me.panP3 = New System.Windows.Forms.TableLayoutPanel
        Me.labUltInformazioni = New System.Windows.Forms.Label
        Me.txtUltInformazioni = New System.Windows.Forms.TextBox
        Me.P5 = New System.Windows.Forms.TabPage
        Me.uInfo = New Jallavik.ADR.Core.UI.ucClassRiepilogoHtml
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.conMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.conMain.Panel1.SuspendLayout()
        Me.conMain.Panel2.SuspendLayout()
        Me.conMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.grdAziende, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdConsulenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P4.SuspendLayout()
        Me.panP3.SuspendLayout()
        Me.SuspendLayout()
        '
        'conMain
        '
        Me.conMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.conMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.conMain.Location = New System.Drawing.Point(0, 49)
        Me.conMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.conMain.Name = "conMain"
        '
        'conMain.Panel1
        '
        Me.conMain.Panel1.Controls.Add(Me.T1)
        '
        'conMain.Panel2
        '
        Me.conMain.Panel2.Controls.Add(Me.uInfo)
        Me.conMain.Size = New System.Drawing.Size(992, 851)
        Me.conMain.SplitterDistance = 624
        Me.conMain.SplitterWidth = 6
        Me.conMain.TabIndex = 3
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Controls.Add(Me.P4)
        Me.T1.Controls.Add(Me.P5)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(0, 0)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(624, 851)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Size = New System.Drawing.Size(616, 817)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Classificazione"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        Me.panP1.ColumnCount = 4
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.panP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.Controls.Add(Me.txtdtDoc, 3, 0)
        Me.panP1.Controls.Add(Me.labdtDoc, 2, 0)
        Me.panP1.Controls.Add(Me.labCI, 0, 0)
        Me.panP1.Controls.Add(Me.panAva, 0, 1)
        Me.panP1.Controls.Add(Me.txtCI, 1, 0)
        Me.panP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP1.Location = New System.Drawing.Point(4, 5)
        Me.panP1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panP1.Name = "panP1"
        Me.panP1.RowCount = 2
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panP1.Size = New System.Drawing.Size(608, 807)
        Me.panP1.TabIndex = 4
        '
        'txtdtDoc
        '
        Me.txtdtDoc.CustomFormat = ""
        Me.txtdtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtdtDoc.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtdtDoc.Location = New System.Drawing.Point(387, 5)
        Me.txtdtDoc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtdtDoc.Name = "txtdtDoc"
        Me.txtdtDoc.Size = New System.Drawing.Size(217, 27)
        Me.txtdtDoc.TabIndex = 5
        Me.txtdtDoc.Tag = "Doc.dtDoc"
        '
        'labdtDoc
        '
        Me.labdtDoc.AutoSize = True
        Me.labdtDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labdtDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labdtDoc.Location = New System.Drawing.Point(327, 5)
        Me.labdtDoc.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.labdtDoc.Name = "labdtDoc"
        Me.labdtDoc.Size = New System.Drawing.Size(52, 27)
        Me.labdtDoc.TabIndex = 4
        Me.labdtDoc.Text = "Data:"
        Me.labdtDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labCI
        '
        Me.labCI.AutoSize = True
        Me.labCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCI.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labCI.Location = New System.Drawing.Point(4, 0)
        Me.labCI.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labCI.Name = "labCI"
        Me.labCI.Size = New System.Drawing.Size(102, 37)
        Me.labCI.TabIndex = 0
        Me.labCI.Text = "Riferimento:"
        Me.labCI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panAva
        '
        Me.panAva.AutoScroll = True
        Me.panAva.AutoScrollMinSize = New System.Drawing.Size(600, 500)
        Me.panP1.SetColumnSpan(Me.panAva, 4)
        Me.panAva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAva.Location = New System.Drawing.Point(0, 37)
        Me.panAva.Margin = New System.Windows.Forms.Padding(0)
        Me.panAva.Name = "panAva"
        Me.panAva.Size = New System.Drawing.Size(608, 770)
        Me.panAva.TabIndex = 2
        '
        'txtCI
        '
        Me.txtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCI.Location = New System.Drawing.Point(114, 5)
        Me.txtCI.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCI.MaxLength = 15
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Size = New System.Drawing.Size(205, 27)
        Me.txtCI.TabIndex = 1
        Me.txtCI.Tag = "Doc.CI"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.grdAziende)
        Me.P2.Controls.Add(Me.labAzienda)
        Me.P2.Location = New System.Drawing.Point(4, 30)
        Me.P2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Size = New System.Drawing.Size(618, 817)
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
        Me.grdAziende.Size = New System.Drawing.Size(610, 786)
        Me.grdAziende.TabIndex = 6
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
        Me.labAzienda.Location = New System.Drawing.Point(4, 5)
        Me.labAzienda.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labAzienda.Name = "labAzienda"
        Me.labAzienda.Size = New System.Drawing.Size(280, 21)
        Me.labAzienda.TabIndex = 7
        Me.labAzienda.Text = "Seleziona l'azienda di appartenenza:"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdConsulenti)
        Me.P3.Controls.Add(Me.labConsulente)
        Me.P3.Location = New System.Drawing.Point(4, 30)
        Me.P3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Size = New System.Drawing.Size(618, 817)
        Me.P3.TabIndex = 4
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
        Me.grdConsulenti.Location = New System.Drawing.Point(4, 26)
        Me.grdConsulenti.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdConsulenti.MultiSelect = False
        Me.grdConsulenti.Name = "grdConsulenti"
        Me.grdConsulenti.OwnerDraw = True
        Me.grdConsulenti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdConsulenti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdConsulenti.ShowCommandMenuOnRightClick = True
        Me.grdConsulenti.Size = New System.Drawing.Size(610, 786)
        Me.grdConsulenti.TabIndex = 9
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
        Me.labConsulente.Location = New System.Drawing.Point(4, 5)
        Me.labConsulente.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labConsulente.Name = "labConsulente"
        Me.labConsulente.Size = New System.Drawing.Size(308, 21)
        Me.labConsulente.TabIndex = 8
        Me.labConsulente.Text = "Seleziona il consulente di appartenenza:"
        '
        'P4
        '
        Me.P4.Controls.Add(Me.panP3)
        Me.P4.Location = New System.Drawing.Point(4, 30)
        Me.P4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P4.Name = "P4"
        Me.P4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P4.Size = New System.Drawing.Size(618, 817)
        Me.P4.TabIndex = 2
        Me.P4.Text = "Note"
        Me.P4.UseVisualStyleBackColor = True
        '
        'panP3
        '
        Me.panP3.ColumnCount = 1
        Me.panP3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP3.Controls.Add(Me.labUltInformazioni, 0, 0)
        Me.panP3.Controls.Add(Me.txtUltInformazioni, 0, 1)
        Me.panP3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panP3.Location = New System.Drawing.Point(4, 5)
        Me.panP3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panP3.Name = "panP3"
        Me.panP3.RowCount = 2
        Me.panP3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panP3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panP3.Size = New System.Drawing.Size(610, 807)
        Me.panP3.TabIndex = 5
        '
        'labUltInformazioni
        '
        Me.labUltInformazioni.AutoSize = True
        Me.labUltInformazioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labUltInformazioni.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labUltInformazioni.Location = New System.Drawing.Point(0, 0)
        Me.labUltInformazioni.Margin = New System.Windows.Forms.Padding(0)
        Me.labUltInformazioni.Name = "labUltInformazioni"
        Me.labUltInformazioni.Size = New System.Drawing.Size(610, 21)
        Me.labUltInformazioni.TabIndex = 3
        Me.labUltInformazioni.Text = "Inserisci eventuali note:"
        '
        'txtUltInformazioni
        '
        Me.txtUltInformazioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUltInformazioni.Location = New System.Drawing.Point(4, 26)
        Me.txtUltInformazioni.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtUltInformazioni.Multiline = True
        Me.txtUltInformazioni.Name = "txtUltInformazioni"
        Me.txtUltInformazioni.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtUltInformazioni.Size = New System.Drawing.Size(602, 776)
        Me.txtUltInformazioni.TabIndex = 2
        Me.txtUltInformazioni.Tag = "UltInformazioni"
        '
        'P5
        '
        Me.P5.Location = New System.Drawing.Point(4, 30)
        Me.P5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P5.Name = "P5"
        Me.P5.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P5.Size = New System.Drawing.Size(616, 817)
        Me.P5.TabIndex = 3
        Me.P5.Text = "Anteprima rapida"
        Me.P5.UseVisualStyleBackColor = True
        '
        'uInfo
        '
        Me.uInfo.AutoScroll = True
        Me.uInfo.AutoScrollMinSize = New System.Drawing.Size(362, 30)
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
        Me.uInfo.Location = New System.Drawing.Point(0, 0)
        Me.uInfo.Name = "uInfo"
        Me.uInfo.NoSelectionMessage = ""
        Me.uInfo.ONU = ""
        Me.uInfo.ONUDS = ""
        Me.uInfo.QtaEsenti = ""
        Me.uInfo.QtaLimitate = ""
        Me.uInfo.Size = New System.Drawing.Size(362, 851)
        Me.uInfo.StatoFisico = ""
        Me.uInfo.SuspendUpdate = False
        Me.uInfo.TabIndex = 0
        Me.uInfo.Text = "UcClassRiepilogoHtml1"
        Me.uInfo.VeicoliTrasportoInCisterna = ""
        '
        'frmDocRicerca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 922)
        Me.Controls.Add(Me.conMain)
        Me.Name = "frmDocRicerca"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocRicerca"
        Me.Controls.SetChildIndex(Me.conMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conMain.Panel1.ResumeLayout(False)
        Me.conMain.Panel2.ResumeLayout(False)
        CType(Me.conMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.conMain.ResumeLayout(False)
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
        Me.P4.ResumeLayout(False)
        Me.panP3.ResumeLayout(False)
        Me.panP3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents conMain As System.Windows.Forms.SplitContainer
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P4 As System.Windows.Forms.TabPage
    Friend WithEvents P5 As System.Windows.Forms.TabPage
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents panAva As System.Windows.Forms.Panel
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents panP3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labUltInformazioni As System.Windows.Forms.Label
    Friend WithEvents txtUltInformazioni As System.Windows.Forms.TextBox
    Friend WithEvents uInfo As Jallavik.ADR.Core.UI.ucClassRiepilogoHtml
    Friend WithEvents grdAziende As Jallavik.ADR.Forms.Helpers.ucGrdAziendeDoc
    Friend WithEvents labAzienda As System.Windows.Forms.Label
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents grdConsulenti As Jallavik.ADR.Core.UI.Grid.ucGrdConsulenti
    Friend WithEvents labConsulente As System.Windows.Forms.Label
    Friend WithEvents labdtDoc As System.Windows.Forms.Label
    Friend WithEvents txtdtDoc As System.Windows.Forms.DateTimePicker
End Class
End Namespace
