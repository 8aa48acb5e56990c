Namespace Core.UI.Grid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGrdONU
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle112 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle113 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle114 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucGrdONU))
        Me.grdList = New System.Windows.Forms.DataGridView
        Me.colDivieto = New System.Windows.Forms.DataGridViewImageColumn
        Me.colONU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colONUDS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colClasse = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCodiceClassificazione = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colGI = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEtichetta1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEtichetta2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEtichetta3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEtichetta4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpeciali = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colQTALimitate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colQTAEsenti = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colImballaggioIstruzioni = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colImballaggioDisposizioniSpeciali = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colImballaggioDisposizioniInComune = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCisterneIstruzioni = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCisterneDisposizioniSpeciali = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCisterneADRCodice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCisterneADRDisposizioniSpeciali = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colVeicoliTrasportoInCisterna = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colQTAMAx = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCodiceRestrizioneGalleria = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiColli = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiRinfusa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiCaricoScarico = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiEsercizio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colKemler = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.labCI = New System.Windows.Forms.Label
        Me.txtCI = New System.Windows.Forms.TextBox
        Me.labDS = New System.Windows.Forms.Label
        Me.txtDS = New System.Windows.Forms.TextBox
        Me.buFind = New System.Windows.Forms.Button
        Me.tabFiltro = New Jallavik.Framework.UI.Tabs.TabStrip
        Me.pagFilter = New Jallavik.Framework.UI.Tabs.TabStripButton
        Me.pagFind = New Jallavik.Framework.UI.Tabs.TabStripButton
        Me.panMain = New System.Windows.Forms.TableLayoutPanel
        Me.panFilter = New System.Windows.Forms.TableLayoutPanel
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFiltro.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdList
        '
        Me.grdList.AllowUserToAddRows = False
        Me.grdList.AllowUserToDeleteRows = False
        Me.grdList.AllowUserToResizeRows = False
        Me.grdList.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle112.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle112.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle112.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle112.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle112.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle112.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle112.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle112
        Me.grdList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDivieto, Me.colONU, Me.colONUDS, Me.colClasse, Me.colCodiceClassificazione, Me.colGI, Me.colEtichetta1, Me.colEtichetta2, Me.colEtichetta3, Me.colEtichetta4, Me.colDisposizioniSpeciali, Me.colQTALimitate, Me.colQTAEsenti, Me.colImballaggioIstruzioni, Me.colImballaggioDisposizioniSpeciali, Me.colImballaggioDisposizioniInComune, Me.colCisterneIstruzioni, Me.colCisterneDisposizioniSpeciali, Me.colCisterneADRCodice, Me.colCisterneADRDisposizioniSpeciali, Me.colVeicoliTrasportoInCisterna, Me.colCT, Me.colQTAMAx, Me.colCodiceRestrizioneGalleria, Me.colDisposizioniSpecialiColli, Me.colDisposizioniSpecialiRinfusa, Me.colDisposizioniSpecialiCaricoScarico, Me.colDisposizioniSpecialiEsercizio, Me.colKemler})
        DataGridViewCellStyle113.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle113.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle113.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle113.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle113.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle113.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle113.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdList.DefaultCellStyle = DataGridViewCellStyle113
        resources.ApplyResources(Me.grdList, "grdList")
        Me.grdList.GridColor = System.Drawing.SystemColors.Control
        Me.grdList.MultiSelect = False
        Me.grdList.Name = "grdList"
        Me.grdList.ReadOnly = True
        Me.grdList.RowHeadersVisible = False
        Me.grdList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdList.ShowCellErrors = False
        Me.grdList.ShowEditingIcon = False
        Me.grdList.VirtualMode = True
        '
        'colDivieto
        '
        DataGridViewCellStyle114.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle114.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        DataGridViewCellStyle114.NullValue = resources.GetObject("DataGridViewCellStyle20.NullValue")
        Me.colDivieto.DefaultCellStyle = DataGridViewCellStyle114
        resources.ApplyResources(Me.colDivieto, "colDivieto")
        Me.colDivieto.Name = "colDivieto"
        Me.colDivieto.ReadOnly = True
        Me.colDivieto.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDivieto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colONU
        '
        resources.ApplyResources(Me.colONU, "colONU")
        Me.colONU.MaxInputLength = 4
        Me.colONU.Name = "colONU"
        Me.colONU.ReadOnly = True
        Me.colONU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colONUDS
        '
        Me.colONUDS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colONUDS.FillWeight = 99.0!
        resources.ApplyResources(Me.colONUDS, "colONUDS")
        Me.colONUDS.Name = "colONUDS"
        Me.colONUDS.ReadOnly = True
        Me.colONUDS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colClasse
        '
        resources.ApplyResources(Me.colClasse, "colClasse")
        Me.colClasse.MaxInputLength = 5
        Me.colClasse.Name = "colClasse"
        Me.colClasse.ReadOnly = True
        Me.colClasse.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colCodiceClassificazione
        '
        resources.ApplyResources(Me.colCodiceClassificazione, "colCodiceClassificazione")
        Me.colCodiceClassificazione.Name = "colCodiceClassificazione"
        Me.colCodiceClassificazione.ReadOnly = True
        '
        'colGI
        '
        resources.ApplyResources(Me.colGI, "colGI")
        Me.colGI.MaxInputLength = 5
        Me.colGI.Name = "colGI"
        Me.colGI.ReadOnly = True
        Me.colGI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colEtichetta1
        '
        resources.ApplyResources(Me.colEtichetta1, "colEtichetta1")
        Me.colEtichetta1.MaxInputLength = 5
        Me.colEtichetta1.Name = "colEtichetta1"
        Me.colEtichetta1.ReadOnly = True
        Me.colEtichetta1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colEtichetta2
        '
        resources.ApplyResources(Me.colEtichetta2, "colEtichetta2")
        Me.colEtichetta2.MaxInputLength = 5
        Me.colEtichetta2.Name = "colEtichetta2"
        Me.colEtichetta2.ReadOnly = True
        Me.colEtichetta2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colEtichetta3
        '
        resources.ApplyResources(Me.colEtichetta3, "colEtichetta3")
        Me.colEtichetta3.MaxInputLength = 5
        Me.colEtichetta3.Name = "colEtichetta3"
        Me.colEtichetta3.ReadOnly = True
        Me.colEtichetta3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colEtichetta4
        '
        resources.ApplyResources(Me.colEtichetta4, "colEtichetta4")
        Me.colEtichetta4.MaxInputLength = 5
        Me.colEtichetta4.Name = "colEtichetta4"
        Me.colEtichetta4.ReadOnly = True
        Me.colEtichetta4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colDisposizioniSpeciali
        '
        resources.ApplyResources(Me.colDisposizioniSpeciali, "colDisposizioniSpeciali")
        Me.colDisposizioniSpeciali.Name = "colDisposizioniSpeciali"
        Me.colDisposizioniSpeciali.ReadOnly = True
        '
        'colQTALimitate
        '
        resources.ApplyResources(Me.colQTALimitate, "colQTALimitate")
        Me.colQTALimitate.Name = "colQTALimitate"
        Me.colQTALimitate.ReadOnly = True
        '
        'colQTAEsenti
        '
        resources.ApplyResources(Me.colQTAEsenti, "colQTAEsenti")
        Me.colQTAEsenti.Name = "colQTAEsenti"
        Me.colQTAEsenti.ReadOnly = True
        '
        'colImballaggioIstruzioni
        '
        resources.ApplyResources(Me.colImballaggioIstruzioni, "colImballaggioIstruzioni")
        Me.colImballaggioIstruzioni.Name = "colImballaggioIstruzioni"
        Me.colImballaggioIstruzioni.ReadOnly = True
        '
        'colImballaggioDisposizioniSpeciali
        '
        resources.ApplyResources(Me.colImballaggioDisposizioniSpeciali, "colImballaggioDisposizioniSpeciali")
        Me.colImballaggioDisposizioniSpeciali.Name = "colImballaggioDisposizioniSpeciali"
        Me.colImballaggioDisposizioniSpeciali.ReadOnly = True
        '
        'colImballaggioDisposizioniInComune
        '
        resources.ApplyResources(Me.colImballaggioDisposizioniInComune, "colImballaggioDisposizioniInComune")
        Me.colImballaggioDisposizioniInComune.Name = "colImballaggioDisposizioniInComune"
        Me.colImballaggioDisposizioniInComune.ReadOnly = True
        '
        'colCisterneIstruzioni
        '
        resources.ApplyResources(Me.colCisterneIstruzioni, "colCisterneIstruzioni")
        Me.colCisterneIstruzioni.Name = "colCisterneIstruzioni"
        Me.colCisterneIstruzioni.ReadOnly = True
        '
        'colCisterneDisposizioniSpeciali
        '
        resources.ApplyResources(Me.colCisterneDisposizioniSpeciali, "colCisterneDisposizioniSpeciali")
        Me.colCisterneDisposizioniSpeciali.Name = "colCisterneDisposizioniSpeciali"
        Me.colCisterneDisposizioniSpeciali.ReadOnly = True
        '
        'colCisterneADRCodice
        '
        resources.ApplyResources(Me.colCisterneADRCodice, "colCisterneADRCodice")
        Me.colCisterneADRCodice.Name = "colCisterneADRCodice"
        Me.colCisterneADRCodice.ReadOnly = True
        '
        'colCisterneADRDisposizioniSpeciali
        '
        resources.ApplyResources(Me.colCisterneADRDisposizioniSpeciali, "colCisterneADRDisposizioniSpeciali")
        Me.colCisterneADRDisposizioniSpeciali.Name = "colCisterneADRDisposizioniSpeciali"
        Me.colCisterneADRDisposizioniSpeciali.ReadOnly = True
        '
        'colVeicoliTrasportoInCisterna
        '
        resources.ApplyResources(Me.colVeicoliTrasportoInCisterna, "colVeicoliTrasportoInCisterna")
        Me.colVeicoliTrasportoInCisterna.Name = "colVeicoliTrasportoInCisterna"
        Me.colVeicoliTrasportoInCisterna.ReadOnly = True
        '
        'colCT
        '
        resources.ApplyResources(Me.colCT, "colCT")
        Me.colCT.MaxInputLength = 10
        Me.colCT.Name = "colCT"
        Me.colCT.ReadOnly = True
        Me.colCT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colQTAMAx
        '
        resources.ApplyResources(Me.colQTAMAx, "colQTAMAx")
        Me.colQTAMAx.MaxInputLength = 10
        Me.colQTAMAx.Name = "colQTAMAx"
        Me.colQTAMAx.ReadOnly = True
        '
        'colCodiceRestrizioneGalleria
        '
        resources.ApplyResources(Me.colCodiceRestrizioneGalleria, "colCodiceRestrizioneGalleria")
        Me.colCodiceRestrizioneGalleria.Name = "colCodiceRestrizioneGalleria"
        Me.colCodiceRestrizioneGalleria.ReadOnly = True
        '
        'colDisposizioniSpecialiColli
        '
        resources.ApplyResources(Me.colDisposizioniSpecialiColli, "colDisposizioniSpecialiColli")
        Me.colDisposizioniSpecialiColli.Name = "colDisposizioniSpecialiColli"
        Me.colDisposizioniSpecialiColli.ReadOnly = True
        '
        'colDisposizioniSpecialiRinfusa
        '
        resources.ApplyResources(Me.colDisposizioniSpecialiRinfusa, "colDisposizioniSpecialiRinfusa")
        Me.colDisposizioniSpecialiRinfusa.Name = "colDisposizioniSpecialiRinfusa"
        Me.colDisposizioniSpecialiRinfusa.ReadOnly = True
        '
        'colDisposizioniSpecialiCaricoScarico
        '
        resources.ApplyResources(Me.colDisposizioniSpecialiCaricoScarico, "colDisposizioniSpecialiCaricoScarico")
        Me.colDisposizioniSpecialiCaricoScarico.Name = "colDisposizioniSpecialiCaricoScarico"
        Me.colDisposizioniSpecialiCaricoScarico.ReadOnly = True
        '
        'colDisposizioniSpecialiEsercizio
        '
        resources.ApplyResources(Me.colDisposizioniSpecialiEsercizio, "colDisposizioniSpecialiEsercizio")
        Me.colDisposizioniSpecialiEsercizio.Name = "colDisposizioniSpecialiEsercizio"
        Me.colDisposizioniSpecialiEsercizio.ReadOnly = True
        '
        'colKemler
        '
        resources.ApplyResources(Me.colKemler, "colKemler")
        Me.colKemler.MaxInputLength = 10
        Me.colKemler.Name = "colKemler"
        Me.colKemler.ReadOnly = True
        Me.colKemler.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        '
        'txtCI
        '
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.labDS.Name = "labDS"
        '
        'txtDS
        '
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        '
        'buFind
        '
        resources.ApplyResources(Me.buFind, "buFind")
        Me.buFind.Image = My.Resources.Resources.tbrFilters16
        Me.buFind.Name = "buFind"
        Me.buFind.UseVisualStyleBackColor = True
        '
        'tabFiltro
        '
        resources.ApplyResources(Me.tabFiltro, "tabFiltro")
        Me.tabFiltro.FlipButtons = False
        Me.tabFiltro.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFiltro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pagFilter, Me.pagFind})
        Me.tabFiltro.Name = "tabFiltro"
        Me.tabFiltro.RenderStyle = System.Windows.Forms.ToolStripRenderMode.Custom
        Me.tabFiltro.SelectedTab = Me.pagFilter
        Me.tabFiltro.UseVisualStyles = True
        '
        'pagFilter
        '
        Me.pagFilter.Checked = True
        Me.pagFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pagFilter.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pagFilter, "pagFilter")
        Me.pagFilter.IsSelected = True
        Me.pagFilter.Margin = New System.Windows.Forms.Padding(0)
        Me.pagFilter.Name = "pagFilter"
        Me.pagFilter.Padding = New System.Windows.Forms.Padding(0)
        Me.pagFilter.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pagFilter.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'pagFind
        '
        Me.pagFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pagFind.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pagFind, "pagFind")
        Me.pagFind.IsSelected = False
        Me.pagFind.Margin = New System.Windows.Forms.Padding(0)
        Me.pagFind.Name = "pagFind"
        Me.pagFind.Padding = New System.Windows.Forms.Padding(0)
        Me.pagFind.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pagFind.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panFilter, 0, 0)
        Me.panMain.Controls.Add(Me.grdList, 0, 2)
        Me.panMain.Controls.Add(Me.tabFiltro, 0, 1)
        Me.panMain.Name = "panMain"
        '
        'panFilter
        '
        resources.ApplyResources(Me.panFilter, "panFilter")
        Me.panFilter.Controls.Add(Me.labCI, 0, 0)
        Me.panFilter.Controls.Add(Me.txtCI, 1, 0)
        Me.panFilter.Controls.Add(Me.labDS, 2, 0)
        Me.panFilter.Controls.Add(Me.txtDS, 3, 0)
        Me.panFilter.Controls.Add(Me.buFind, 4, 0)
        Me.panFilter.Name = "panFilter"
        '
        'ucgrdONU
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "ucgrdONU"
        CType(Me.grdList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFiltro.ResumeLayout(False)
        Me.tabFiltro.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panFilter.ResumeLayout(False)
        Me.panFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdList As System.Windows.Forms.DataGridView
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents buFind As System.Windows.Forms.Button
    Friend WithEvents tabFiltro As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents pagFilter As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents pagFind As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panFilter As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents colDivieto As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colONU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colONUDS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClasse As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCodiceClassificazione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colGI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEtichetta1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEtichetta2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEtichetta3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEtichetta4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpeciali As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQTALimitate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQTAEsenti As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImballaggioIstruzioni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImballaggioDisposizioniSpeciali As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImballaggioDisposizioniInComune As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCisterneIstruzioni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCisterneDisposizioniSpeciali As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCisterneADRCodice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCisterneADRDisposizioniSpeciali As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVeicoliTrasportoInCisterna As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQTAMAx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCodiceRestrizioneGalleria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiColli As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiRinfusa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiCaricoScarico As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiEsercizio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKemler As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
End Namespace
