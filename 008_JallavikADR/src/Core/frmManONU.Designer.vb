Namespace Core
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManONU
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManONU))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.barONU = New System.Windows.Forms.ToolStrip
        Me.buLoad = New System.Windows.Forms.ToolStripButton
        Me.buSave = New System.Windows.Forms.ToolStripButton
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator
        Me.buAdd = New System.Windows.Forms.ToolStripButton
        Me.buPro = New System.Windows.Forms.ToolStripButton
        Me.sep2 = New System.Windows.Forms.ToolStripSeparator
        Me.buCopia = New System.Windows.Forms.ToolStripButton
        Me.buDel = New System.Windows.Forms.ToolStripButton
        Me.buRiepilogo = New System.Windows.Forms.ToolStripButton
        Me.labRevisione = New System.Windows.Forms.ToolStripLabel
        Me.sep3 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton
        Me.tbrPreview = New System.Windows.Forms.ToolStripButton
        Me.sep4 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrPDF = New System.Windows.Forms.ToolStripButton
        Me.tbrSQLite = New System.Windows.Forms.ToolStripButton
        Me.proExport = New System.Windows.Forms.ToolStripProgressBar
        Me.sep5 = New System.Windows.Forms.ToolStripSeparator
        Me.buFilter = New System.Windows.Forms.ToolStripDropDownButton
        Me.comFilterColumn = New System.Windows.Forms.ToolStripComboBox
        Me.comFilterCond = New System.Windows.Forms.ToolStripComboBox
        Me.txtFilterValue = New System.Windows.Forms.ToolStripTextBox
        Me.sep51 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFilterCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilterApply = New System.Windows.Forms.ToolStripMenuItem
        Me.grdONU = New System.Windows.Forms.DataGridView
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colONU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDivieto = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colIDRevisione = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStato = New System.Windows.Forms.DataGridViewTextBoxColumn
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
        Me.colCoefficiente = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colQTAMax = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCodiceRestrizioneGalleria = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiColli = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiRinfusa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiCaricoScarico = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDisposizioniSpecialiEsercizio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colKemler = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsONU = New System.Windows.Forms.BindingSource(Me.components)
        Me.dsADR = New Jallavik.ADR.Datasets.adrfuDataSet
        Me.panMain = New System.Windows.Forms.SplitContainer
        Me.uInfo = New Jallavik.ADR.Core.UI.ucClassRiepilogoHtml
        Me.diaFolder = New System.Windows.Forms.FolderBrowserDialog
        Me.barONU.SuspendLayout()
        CType(Me.grdONU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsONU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsADR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'barONU
        '
        Me.barONU.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.barONU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buLoad, Me.buSave, Me.sep1, Me.buAdd, Me.buPro, Me.sep2, Me.buCopia, Me.buDel, Me.buRiepilogo, Me.labRevisione, Me.sep3, Me.tbrPrint, Me.tbrPreview, Me.sep4, Me.tbrPDF, Me.tbrSQLite, Me.proExport, Me.sep5, Me.buFilter})
        Me.barONU.Location = New System.Drawing.Point(0, 0)
        Me.barONU.Name = "barONU"
        Me.barONU.Size = New System.Drawing.Size(857, 54)
        Me.barONU.TabIndex = 1
        Me.barONU.Text = "ToolStrip1"
        '
        'buLoad
        '
        Me.buLoad.Image = My.Resources.Resources.tbrManages32
        Me.buLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buLoad.Name = "buLoad"
        Me.buLoad.Size = New System.Drawing.Size(52, 51)
        Me.buLoad.Text = "Ricarica"
        Me.buLoad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buLoad.ToolTipText = "Ricarica la tabella dal database"
        '
        'buSave
        '
        Me.buSave.Enabled = False
        Me.buSave.Image = My.Resources.Resources.tbrSaves32
        Me.buSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSave.Name = "buSave"
        Me.buSave.Size = New System.Drawing.Size(38, 51)
        Me.buSave.Text = "Salva"
        Me.buSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buSave.ToolTipText = "Salva le modifiche sul database"
        '
        'sep1
        '
        Me.sep1.Name = "sep1"
        Me.sep1.Size = New System.Drawing.Size(6, 54)
        '
        'buAdd
        '
        Me.buAdd.Enabled = False
        Me.buAdd.Image = My.Resources.Resources.tbrAdds32
        Me.buAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buAdd.Name = "buAdd"
        Me.buAdd.Size = New System.Drawing.Size(60, 51)
        Me.buAdd.Text = "Aggiungi"
        Me.buAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'buPro
        '
        Me.buPro.Enabled = False
        Me.buPro.Image = My.Resources.Resources.tbrPro01s32
        Me.buPro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buPro.Name = "buPro"
        Me.buPro.Size = New System.Drawing.Size(59, 51)
        Me.buPro.Text = "Proprietà"
        Me.buPro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'sep2
        '
        Me.sep2.Name = "sep2"
        Me.sep2.Size = New System.Drawing.Size(6, 54)
        '
        'buCopia
        '
        Me.buCopia.Image = My.Resources.Resources.tbrCopys32
        Me.buCopia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buCopia.Name = "buCopia"
        Me.buCopia.Size = New System.Drawing.Size(42, 51)
        Me.buCopia.Text = "Copia"
        Me.buCopia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'buDel
        '
        Me.buDel.Enabled = False
        Me.buDel.Image = My.Resources.Resources.tbrDels32
        Me.buDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buDel.Name = "buDel"
        Me.buDel.Size = New System.Drawing.Size(50, 51)
        Me.buDel.Text = "Elimina"
        Me.buDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'buRiepilogo
        '
        Me.buRiepilogo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buRiepilogo.CheckOnClick = True
        Me.buRiepilogo.Image = My.Resources.Resources.tbrDocInfos32
        Me.buRiepilogo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buRiepilogo.Name = "buRiepilogo"
        Me.buRiepilogo.Size = New System.Drawing.Size(61, 51)
        Me.buRiepilogo.Text = "Riepilogo"
        Me.buRiepilogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'labRevisione
        '
        Me.labRevisione.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.labRevisione.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.labRevisione.Name = "labRevisione"
        Me.labRevisione.Size = New System.Drawing.Size(77, 51)
        Me.labRevisione.Text = "Revisione: {0}"
        '
        'sep3
        '
        Me.sep3.Name = "sep3"
        Me.sep3.Size = New System.Drawing.Size(6, 54)
        '
        'tbrPrint
        '
        Me.tbrPrint.Enabled = False
        Me.tbrPrint.Image = My.Resources.Resources.tbrPrints32
        Me.tbrPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrPrint.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tbrPrint.MergeIndex = 52
        Me.tbrPrint.Name = "tbrPrint"
        Me.tbrPrint.Size = New System.Drawing.Size(51, 51)
        Me.tbrPrint.Text = "Stampa"
        Me.tbrPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrPrint.ToolTipText = "Stampa i documenti selezionati"
        '
        'tbrPreview
        '
        Me.tbrPreview.Enabled = False
        Me.tbrPreview.Image = My.Resources.Resources.tbrPrintPreviews32
        Me.tbrPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrPreview.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tbrPreview.MergeIndex = 53
        Me.tbrPreview.Name = "tbrPreview"
        Me.tbrPreview.Size = New System.Drawing.Size(67, 51)
        Me.tbrPreview.Text = "Anteprima"
        Me.tbrPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrPreview.ToolTipText = "Mostra l'anteprima di stampa dei documenti selezionati"
        '
        'sep4
        '
        Me.sep4.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.sep4.MergeIndex = 54
        Me.sep4.Name = "sep4"
        Me.sep4.Size = New System.Drawing.Size(6, 54)
        '
        'tbrPDF
        '
        Me.tbrPDF.Enabled = False
        Me.tbrPDF.Image = My.Resources.Resources.tbrExports32
        Me.tbrPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrPDF.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tbrPDF.MergeIndex = 55
        Me.tbrPDF.Name = "tbrPDF"
        Me.tbrPDF.Size = New System.Drawing.Size(50, 51)
        Me.tbrPDF.Text = "Esporta"
        Me.tbrPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrPDF.ToolTipText = "Esporta i documenti selezionati su file esterno"
        '
        'tbrSQLite
        '
        Me.tbrSQLite.Image = My.Resources.Resources.tbrSQLites24
        Me.tbrSQLite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrSQLite.Name = "tbrSQLite"
        Me.tbrSQLite.Size = New System.Drawing.Size(45, 51)
        Me.tbrSQLite.Text = "SQLite"
        Me.tbrSQLite.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrSQLite.ToolTipText = "Esporta il database in SQLite"
        '
        'proExport
        '
        Me.proExport.Name = "proExport"
        Me.proExport.Size = New System.Drawing.Size(100, 51)
        Me.proExport.ToolTipText = "Avanzamento operazione di esportazione"
        Me.proExport.Visible = False
        '
        'sep5
        '
        Me.sep5.Name = "sep5"
        Me.sep5.Size = New System.Drawing.Size(6, 54)
        '
        'buFilter
        '
        Me.buFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.comFilterColumn, Me.comFilterCond, Me.txtFilterValue, Me.sep51, Me.mnuFilterCancel, Me.mnuFilterApply})
        Me.buFilter.Enabled = False
        Me.buFilter.Image = CType(resources.GetObject("buFilter.Image"), System.Drawing.Image)
        Me.buFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buFilter.Name = "buFilter"
        Me.buFilter.Size = New System.Drawing.Size(47, 51)
        Me.buFilter.Text = "Filtro"
        Me.buFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'comFilterColumn
        '
        Me.comFilterColumn.Name = "comFilterColumn"
        Me.comFilterColumn.Size = New System.Drawing.Size(121, 23)
        '
        'comFilterCond
        '
        Me.comFilterCond.Name = "comFilterCond"
        Me.comFilterCond.Size = New System.Drawing.Size(121, 23)
        '
        'txtFilterValue
        '
        Me.txtFilterValue.Name = "txtFilterValue"
        Me.txtFilterValue.Size = New System.Drawing.Size(121, 23)
        '
        'sep51
        '
        Me.sep51.Name = "sep51"
        Me.sep51.Size = New System.Drawing.Size(178, 6)
        '
        'mnuFilterCancel
        '
        Me.mnuFilterCancel.Image = My.Resources.Resources.tbrDels16
        Me.mnuFilterCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuFilterCancel.Name = "mnuFilterCancel"
        Me.mnuFilterCancel.Size = New System.Drawing.Size(181, 22)
        Me.mnuFilterCancel.Text = "&Elimina filtro"
        '
        'mnuFilterApply
        '
        Me.mnuFilterApply.Image = My.Resources.Resources.tbrFilters16
        Me.mnuFilterApply.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuFilterApply.Name = "mnuFilterApply"
        Me.mnuFilterApply.Size = New System.Drawing.Size(181, 22)
        Me.mnuFilterApply.Text = "&Applica filtro"
        '
        'grdONU
        '
        Me.grdONU.AllowUserToAddRows = False
        Me.grdONU.AllowUserToDeleteRows = False
        Me.grdONU.AllowUserToOrderColumns = True
        Me.grdONU.AllowUserToResizeRows = False
        Me.grdONU.AutoGenerateColumns = False
        Me.grdONU.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader
        Me.grdONU.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdONU.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdONU.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdONU.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdONU.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colONU, Me.colDivieto, Me.colIDRevisione, Me.colStato, Me.colONUDS, Me.colClasse, Me.colCodiceClassificazione, Me.colGI, Me.colEtichetta1, Me.colEtichetta2, Me.colEtichetta3, Me.colEtichetta4, Me.colDisposizioniSpeciali, Me.colQTALimitate, Me.colQTAEsenti, Me.colImballaggioIstruzioni, Me.colImballaggioDisposizioniSpeciali, Me.colImballaggioDisposizioniInComune, Me.colCisterneIstruzioni, Me.colCisterneDisposizioniSpeciali, Me.colCisterneADRCodice, Me.colCisterneADRDisposizioniSpeciali, Me.colVeicoliTrasportoInCisterna, Me.colCT, Me.colCoefficiente, Me.colQTAMax, Me.colCodiceRestrizioneGalleria, Me.colDisposizioniSpecialiColli, Me.colDisposizioniSpecialiRinfusa, Me.colDisposizioniSpecialiCaricoScarico, Me.colDisposizioniSpecialiEsercizio, Me.colKemler, Me.colDescription})
        Me.grdONU.DataSource = Me.bsONU
        Me.grdONU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdONU.GridColor = System.Drawing.SystemColors.ButtonFace
        Me.grdONU.Location = New System.Drawing.Point(0, 0)
        Me.grdONU.MultiSelect = False
        Me.grdONU.Name = "grdONU"
        Me.grdONU.ReadOnly = True
        Me.grdONU.RowHeadersVisible = False
        Me.grdONU.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.grdONU.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdONU.RowTemplate.Height = 17
        Me.grdONU.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdONU.Size = New System.Drawing.Size(857, 417)
        Me.grdONU.TabIndex = 2
        '
        'colID
        '
        Me.colID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colID.DataPropertyName = "ID"
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.colID.DefaultCellStyle = DataGridViewCellStyle2
        Me.colID.Frozen = True
        Me.colID.HeaderText = "ID"
        Me.colID.MaxInputLength = 5
        Me.colID.MinimumWidth = 32
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        Me.colID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colID.ToolTipText = "Riferimento univoco alla materia ONU"
        Me.colID.Width = 32
        '
        'colONU
        '
        Me.colONU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colONU.DataPropertyName = "ONU"
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.colONU.DefaultCellStyle = DataGridViewCellStyle3
        Me.colONU.Frozen = True
        Me.colONU.HeaderText = "ONU (1)"
        Me.colONU.MaxInputLength = 4
        Me.colONU.MinimumWidth = 32
        Me.colONU.Name = "colONU"
        Me.colONU.ReadOnly = True
        Me.colONU.ToolTipText = "(1) Numero ONU"
        Me.colONU.Width = 32
        '
        'colDivieto
        '
        Me.colDivieto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colDivieto.DataPropertyName = "Divieto"
        Me.colDivieto.HeaderText = "Divieto"
        Me.colDivieto.MaxInputLength = 1
        Me.colDivieto.MinimumWidth = 16
        Me.colDivieto.Name = "colDivieto"
        Me.colDivieto.ReadOnly = True
        Me.colDivieto.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDivieto.ToolTipText = "Eventuali divieti di trasporto"
        Me.colDivieto.Width = 16
        '
        'colIDRevisione
        '
        Me.colIDRevisione.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colIDRevisione.DataPropertyName = "IDRevisione"
        Me.colIDRevisione.HeaderText = "Rev."
        Me.colIDRevisione.MaxInputLength = 2
        Me.colIDRevisione.MinimumWidth = 16
        Me.colIDRevisione.Name = "colIDRevisione"
        Me.colIDRevisione.ReadOnly = True
        Me.colIDRevisione.ToolTipText = "Numero di revisione materia ONU"
        Me.colIDRevisione.Width = 16
        '
        'colStato
        '
        Me.colStato.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colStato.DataPropertyName = "Stato"
        Me.colStato.HeaderText = "Stato"
        Me.colStato.MaxInputLength = 3
        Me.colStato.MinimumWidth = 32
        Me.colStato.Name = "colStato"
        Me.colStato.ReadOnly = True
        Me.colStato.ToolTipText = "Stato della materia (INU / DEL)"
        Me.colStato.Width = 32
        '
        'colONUDS
        '
        Me.colONUDS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colONUDS.DataPropertyName = "ONUDS"
        Me.colONUDS.FillWeight = 70.0!
        Me.colONUDS.HeaderText = "Denominazione (2)"
        Me.colONUDS.MinimumWidth = 500
        Me.colONUDS.Name = "colONUDS"
        Me.colONUDS.ReadOnly = True
        Me.colONUDS.ToolTipText = "(2) Denominazione e descrizione"
        '
        'colClasse
        '
        Me.colClasse.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colClasse.DataPropertyName = "Classe"
        Me.colClasse.HeaderText = "Classe (3a)"
        Me.colClasse.MaxInputLength = 5
        Me.colClasse.MinimumWidth = 32
        Me.colClasse.Name = "colClasse"
        Me.colClasse.ReadOnly = True
        Me.colClasse.ToolTipText = "(3a) Classe"
        Me.colClasse.Width = 32
        '
        'colCodiceClassificazione
        '
        Me.colCodiceClassificazione.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCodiceClassificazione.DataPropertyName = "CodiceClassificazione"
        Me.colCodiceClassificazione.HeaderText = "Codice classificazione (3b)"
        Me.colCodiceClassificazione.MaxInputLength = 7
        Me.colCodiceClassificazione.MinimumWidth = 32
        Me.colCodiceClassificazione.Name = "colCodiceClassificazione"
        Me.colCodiceClassificazione.ReadOnly = True
        Me.colCodiceClassificazione.ToolTipText = "(3b) Codice di classificazione"
        Me.colCodiceClassificazione.Width = 32
        '
        'colGI
        '
        Me.colGI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colGI.DataPropertyName = "GI"
        Me.colGI.HeaderText = "GI (4)"
        Me.colGI.MaxInputLength = 5
        Me.colGI.MinimumWidth = 32
        Me.colGI.Name = "colGI"
        Me.colGI.ReadOnly = True
        Me.colGI.ToolTipText = "(4) Gruppo imballaggio"
        Me.colGI.Width = 32
        '
        'colEtichetta1
        '
        Me.colEtichetta1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colEtichetta1.DataPropertyName = "Etichetta1"
        Me.colEtichetta1.HeaderText = "E1 (5)"
        Me.colEtichetta1.MaxInputLength = 5
        Me.colEtichetta1.MinimumWidth = 32
        Me.colEtichetta1.Name = "colEtichetta1"
        Me.colEtichetta1.ReadOnly = True
        Me.colEtichetta1.ToolTipText = "(5) Etichetta 1"
        Me.colEtichetta1.Width = 32
        '
        'colEtichetta2
        '
        Me.colEtichetta2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colEtichetta2.DataPropertyName = "Etichetta2"
        Me.colEtichetta2.HeaderText = "E2 (5)"
        Me.colEtichetta2.MaxInputLength = 5
        Me.colEtichetta2.MinimumWidth = 32
        Me.colEtichetta2.Name = "colEtichetta2"
        Me.colEtichetta2.ReadOnly = True
        Me.colEtichetta2.ToolTipText = "(5) Etichetta 2"
        Me.colEtichetta2.Width = 32
        '
        'colEtichetta3
        '
        Me.colEtichetta3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colEtichetta3.DataPropertyName = "Etichetta3"
        Me.colEtichetta3.HeaderText = "E3 (5)"
        Me.colEtichetta3.MaxInputLength = 5
        Me.colEtichetta3.MinimumWidth = 32
        Me.colEtichetta3.Name = "colEtichetta3"
        Me.colEtichetta3.ReadOnly = True
        Me.colEtichetta3.ToolTipText = "(5) Etichetta 3"
        Me.colEtichetta3.Width = 32
        '
        'colEtichetta4
        '
        Me.colEtichetta4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colEtichetta4.DataPropertyName = "Etichetta4"
        Me.colEtichetta4.HeaderText = "E4 (5)"
        Me.colEtichetta4.MinimumWidth = 32
        Me.colEtichetta4.Name = "colEtichetta4"
        Me.colEtichetta4.ReadOnly = True
        Me.colEtichetta4.ToolTipText = "(5) Etichetta 4"
        Me.colEtichetta4.Width = 32
        '
        'colDisposizioniSpeciali
        '
        Me.colDisposizioniSpeciali.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colDisposizioniSpeciali.DataPropertyName = "DisposizioniSpeciali"
        Me.colDisposizioniSpeciali.HeaderText = "Disposizioni speciali (6)"
        Me.colDisposizioniSpeciali.MaxInputLength = 15
        Me.colDisposizioniSpeciali.MinimumWidth = 32
        Me.colDisposizioniSpeciali.Name = "colDisposizioniSpeciali"
        Me.colDisposizioniSpeciali.ReadOnly = True
        Me.colDisposizioniSpeciali.ToolTipText = "(6) Disposizioni speciali"
        Me.colDisposizioniSpeciali.Width = 32
        '
        'colQTALimitate
        '
        Me.colQTALimitate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colQTALimitate.DataPropertyName = "QTALimitate"
        Me.colQTALimitate.HeaderText = "QTA limitate (7a)"
        Me.colQTALimitate.MaxInputLength = 9
        Me.colQTALimitate.MinimumWidth = 32
        Me.colQTALimitate.Name = "colQTALimitate"
        Me.colQTALimitate.ReadOnly = True
        Me.colQTALimitate.ToolTipText = "(7a) Quantità limitate"
        Me.colQTALimitate.Width = 32
        '
        'colQTAEsenti
        '
        Me.colQTAEsenti.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colQTAEsenti.DataPropertyName = "QTAEsenti"
        Me.colQTAEsenti.HeaderText = "QTA esenti (7b)"
        Me.colQTAEsenti.MaxInputLength = 5
        Me.colQTAEsenti.MinimumWidth = 32
        Me.colQTAEsenti.Name = "colQTAEsenti"
        Me.colQTAEsenti.ReadOnly = True
        Me.colQTAEsenti.ToolTipText = "(7b) Quantità esenti"
        Me.colQTAEsenti.Width = 32
        '
        'colImballaggioIstruzioni
        '
        Me.colImballaggioIstruzioni.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colImballaggioIstruzioni.DataPropertyName = "ImballaggioIstruzioni"
        Me.colImballaggioIstruzioni.HeaderText = "Istruzioni (imballaggio) (8)"
        Me.colImballaggioIstruzioni.MaxInputLength = 50
        Me.colImballaggioIstruzioni.MinimumWidth = 32
        Me.colImballaggioIstruzioni.Name = "colImballaggioIstruzioni"
        Me.colImballaggioIstruzioni.ReadOnly = True
        Me.colImballaggioIstruzioni.ToolTipText = "(8) IMBALLAGGIO (Istruzioni di imballaggio)"
        Me.colImballaggioIstruzioni.Width = 32
        '
        'colImballaggioDisposizioniSpeciali
        '
        Me.colImballaggioDisposizioniSpeciali.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colImballaggioDisposizioniSpeciali.DataPropertyName = "ImballaggioDisposizioniSpeciali"
        Me.colImballaggioDisposizioniSpeciali.HeaderText = "Disposizioni speciali (imballaggio) (9a)"
        Me.colImballaggioDisposizioniSpeciali.MaxInputLength = 50
        Me.colImballaggioDisposizioniSpeciali.MinimumWidth = 32
        Me.colImballaggioDisposizioniSpeciali.Name = "colImballaggioDisposizioniSpeciali"
        Me.colImballaggioDisposizioniSpeciali.ReadOnly = True
        Me.colImballaggioDisposizioniSpeciali.ToolTipText = "(9a) IMBALLAGGIO (Disposizioni speciali di imballaggio)"
        Me.colImballaggioDisposizioniSpeciali.Width = 32
        '
        'colImballaggioDisposizioniInComune
        '
        Me.colImballaggioDisposizioniInComune.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colImballaggioDisposizioniInComune.DataPropertyName = "ImballaggioDisposizioniInComune"
        Me.colImballaggioDisposizioniInComune.HeaderText = "Imballaggio in comune (imballaggio) (9b)"
        Me.colImballaggioDisposizioniInComune.MaxInputLength = 50
        Me.colImballaggioDisposizioniInComune.MinimumWidth = 32
        Me.colImballaggioDisposizioniInComune.Name = "colImballaggioDisposizioniInComune"
        Me.colImballaggioDisposizioniInComune.ReadOnly = True
        Me.colImballaggioDisposizioniInComune.ToolTipText = "(9b) IMBALLAGGIO (Disposizioni imballaggio in comune)"
        Me.colImballaggioDisposizioniInComune.Width = 32
        '
        'colCisterneIstruzioni
        '
        Me.colCisterneIstruzioni.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCisterneIstruzioni.DataPropertyName = "CisterneIstruzioni"
        Me.colCisterneIstruzioni.HeaderText = "Istruzioni (cisterne) (10)"
        Me.colCisterneIstruzioni.MaxInputLength = 50
        Me.colCisterneIstruzioni.MinimumWidth = 32
        Me.colCisterneIstruzioni.Name = "colCisterneIstruzioni"
        Me.colCisterneIstruzioni.ReadOnly = True
        Me.colCisterneIstruzioni.ToolTipText = "(10) CISTERNE MOBILI E CONTENITORI PER TRASPORTO ALLA RINFUSA (Istruzioni di tras" & _
            "porto)"
        Me.colCisterneIstruzioni.Width = 32
        '
        'colCisterneDisposizioniSpeciali
        '
        Me.colCisterneDisposizioniSpeciali.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCisterneDisposizioniSpeciali.DataPropertyName = "CisterneDisposizioniSpeciali"
        Me.colCisterneDisposizioniSpeciali.HeaderText = "Disposizioni speciali (cisterne) (11)"
        Me.colCisterneDisposizioniSpeciali.MaxInputLength = 50
        Me.colCisterneDisposizioniSpeciali.MinimumWidth = 32
        Me.colCisterneDisposizioniSpeciali.Name = "colCisterneDisposizioniSpeciali"
        Me.colCisterneDisposizioniSpeciali.ReadOnly = True
        Me.colCisterneDisposizioniSpeciali.ToolTipText = "(11) CISTERNE MOBILI E CONTENITORI PER TRASPORTO ALLA RINFUSA (Disposizioni specia" & _
            "li)"
        Me.colCisterneDisposizioniSpeciali.Width = 32
        '
        'colCisterneADRCodice
        '
        Me.colCisterneADRCodice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCisterneADRCodice.DataPropertyName = "CisterneADRCodice"
        Me.colCisterneADRCodice.HeaderText = "Codice cisterna (cisterne ADR) (12)"
        Me.colCisterneADRCodice.MaxInputLength = 50
        Me.colCisterneADRCodice.MinimumWidth = 32
        Me.colCisterneADRCodice.Name = "colCisterneADRCodice"
        Me.colCisterneADRCodice.ReadOnly = True
        Me.colCisterneADRCodice.ToolTipText = "(12) CISTERNE ADR (Codice cisterna per cisterna ADR)"
        Me.colCisterneADRCodice.Width = 32
        '
        'colCisterneADRDisposizioniSpeciali
        '
        Me.colCisterneADRDisposizioniSpeciali.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCisterneADRDisposizioniSpeciali.DataPropertyName = "CisterneADRDisposizioniSpeciali"
        Me.colCisterneADRDisposizioniSpeciali.HeaderText = "Disposizioni speciali (cisterne ADR) (13)"
        Me.colCisterneADRDisposizioniSpeciali.MaxInputLength = 50
        Me.colCisterneADRDisposizioniSpeciali.MinimumWidth = 32
        Me.colCisterneADRDisposizioniSpeciali.Name = "colCisterneADRDisposizioniSpeciali"
        Me.colCisterneADRDisposizioniSpeciali.ReadOnly = True
        Me.colCisterneADRDisposizioniSpeciali.ToolTipText = "(13) CISTERNE ADR (Disposizioni speciali per cisterna ADR)"
        Me.colCisterneADRDisposizioniSpeciali.Width = 32
        '
        'colVeicoliTrasportoInCisterna
        '
        Me.colVeicoliTrasportoInCisterna.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colVeicoliTrasportoInCisterna.DataPropertyName = "VeicoliTrasportoInCisterna"
        Me.colVeicoliTrasportoInCisterna.HeaderText = "Veicoli trasporto in cisterna (14)"
        Me.colVeicoliTrasportoInCisterna.MaxInputLength = 50
        Me.colVeicoliTrasportoInCisterna.MinimumWidth = 32
        Me.colVeicoliTrasportoInCisterna.Name = "colVeicoliTrasportoInCisterna"
        Me.colVeicoliTrasportoInCisterna.ReadOnly = True
        Me.colVeicoliTrasportoInCisterna.ToolTipText = "(14) Veicoli per il trasporto in cisterna"
        Me.colVeicoliTrasportoInCisterna.Width = 32
        '
        'colCT
        '
        Me.colCT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCT.DataPropertyName = "CT"
        Me.colCT.HeaderText = "CT (15)"
        Me.colCT.MaxInputLength = 1
        Me.colCT.MinimumWidth = 32
        Me.colCT.Name = "colCT"
        Me.colCT.ReadOnly = True
        Me.colCT.ToolTipText = "(15) Categoria di trasporto / QT Max"
        Me.colCT.Width = 32
        '
        'colCoefficiente
        '
        Me.colCoefficiente.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCoefficiente.DataPropertyName = "Coefficiente"
        Me.colCoefficiente.HeaderText = "Coefficiente"
        Me.colCoefficiente.MaxInputLength = 50
        Me.colCoefficiente.MinimumWidth = 32
        Me.colCoefficiente.Name = "colCoefficiente"
        Me.colCoefficiente.ReadOnly = True
        Me.colCoefficiente.ToolTipText = "Coefficiente (per CT)"
        Me.colCoefficiente.Width = 32
        '
        'colQTAMax
        '
        Me.colQTAMax.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colQTAMax.DataPropertyName = "QTAMax"
        Me.colQTAMax.HeaderText = "QTA Max"
        Me.colQTAMax.MaxInputLength = 50
        Me.colQTAMax.MinimumWidth = 32
        Me.colQTAMax.Name = "colQTAMax"
        Me.colQTAMax.ReadOnly = True
        Me.colQTAMax.ToolTipText = "Quantità massima (per CT)"
        Me.colQTAMax.Width = 32
        '
        'colCodiceRestrizioneGalleria
        '
        Me.colCodiceRestrizioneGalleria.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colCodiceRestrizioneGalleria.DataPropertyName = "CodiceRestrizioneGalleria"
        Me.colCodiceRestrizioneGalleria.HeaderText = "Codice restrizione galleria (15a)"
        Me.colCodiceRestrizioneGalleria.MaxInputLength = 10
        Me.colCodiceRestrizioneGalleria.MinimumWidth = 32
        Me.colCodiceRestrizioneGalleria.Name = "colCodiceRestrizioneGalleria"
        Me.colCodiceRestrizioneGalleria.ReadOnly = True
        Me.colCodiceRestrizioneGalleria.ToolTipText = "(15a) Codice di restrizione in galleria"
        Me.colCodiceRestrizioneGalleria.Width = 32
        '
        'colDisposizioniSpecialiColli
        '
        Me.colDisposizioniSpecialiColli.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colDisposizioniSpecialiColli.DataPropertyName = "DisposizioniSpecialiColli"
        Me.colDisposizioniSpecialiColli.HeaderText = "Colli (disposizioni speciali) (16)"
        Me.colDisposizioniSpecialiColli.MaxInputLength = 50
        Me.colDisposizioniSpecialiColli.MinimumWidth = 32
        Me.colDisposizioniSpecialiColli.Name = "colDisposizioniSpecialiColli"
        Me.colDisposizioniSpecialiColli.ReadOnly = True
        Me.colDisposizioniSpecialiColli.ToolTipText = "(16) DISPOSIZIONI SPECIALI DI TRASPORTO (In colli)"
        Me.colDisposizioniSpecialiColli.Width = 32
        '
        'colDisposizioniSpecialiRinfusa
        '
        Me.colDisposizioniSpecialiRinfusa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colDisposizioniSpecialiRinfusa.DataPropertyName = "DisposizioniSpecialiRinfusa"
        Me.colDisposizioniSpecialiRinfusa.HeaderText = "Rinfusa (disposizioni speciali) (17)"
        Me.colDisposizioniSpecialiRinfusa.MaxInputLength = 50
        Me.colDisposizioniSpecialiRinfusa.MinimumWidth = 32
        Me.colDisposizioniSpecialiRinfusa.Name = "colDisposizioniSpecialiRinfusa"
        Me.colDisposizioniSpecialiRinfusa.ReadOnly = True
        Me.colDisposizioniSpecialiRinfusa.ToolTipText = "(17) DISPOSIZIONI SPECIALI DI TRASPORTO (Alla rinfusa)"
        Me.colDisposizioniSpecialiRinfusa.Width = 32
        '
        'colDisposizioniSpecialiCaricoScarico
        '
        Me.colDisposizioniSpecialiCaricoScarico.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colDisposizioniSpecialiCaricoScarico.DataPropertyName = "DisposizioniSpecialiCaricoScarico"
        Me.colDisposizioniSpecialiCaricoScarico.HeaderText = "Carico/scarico (disposizioni speciali) (18)"
        Me.colDisposizioniSpecialiCaricoScarico.MaxInputLength = 50
        Me.colDisposizioniSpecialiCaricoScarico.MinimumWidth = 32
        Me.colDisposizioniSpecialiCaricoScarico.Name = "colDisposizioniSpecialiCaricoScarico"
        Me.colDisposizioniSpecialiCaricoScarico.ReadOnly = True
        Me.colDisposizioniSpecialiCaricoScarico.ToolTipText = "(18) DISPOSIZIONI SPECIALI DI TRASPORTO (Carico, scarico, movimentazione)"
        Me.colDisposizioniSpecialiCaricoScarico.Width = 32
        '
        'colDisposizioniSpecialiEsercizio
        '
        Me.colDisposizioniSpecialiEsercizio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colDisposizioniSpecialiEsercizio.DataPropertyName = "DisposizioniSpecialiEsercizio"
        Me.colDisposizioniSpecialiEsercizio.HeaderText = "Esercizio (disposizioni speciali) (19)"
        Me.colDisposizioniSpecialiEsercizio.MaxInputLength = 50
        Me.colDisposizioniSpecialiEsercizio.MinimumWidth = 32
        Me.colDisposizioniSpecialiEsercizio.Name = "colDisposizioniSpecialiEsercizio"
        Me.colDisposizioniSpecialiEsercizio.ReadOnly = True
        Me.colDisposizioniSpecialiEsercizio.ToolTipText = "(19) DISPOSIZIONI SPECIALI DI TRASPORTO (Esercizio)"
        Me.colDisposizioniSpecialiEsercizio.Width = 32
        '
        'colKemler
        '
        Me.colKemler.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colKemler.DataPropertyName = "Kemler"
        Me.colKemler.HeaderText = "Kemler (20)"
        Me.colKemler.MaxInputLength = 10
        Me.colKemler.MinimumWidth = 32
        Me.colKemler.Name = "colKemler"
        Me.colKemler.ReadOnly = True
        Me.colKemler.ToolTipText = "(20) Numero di Identificazione del pericolo (KEMLER)"
        Me.colKemler.Width = 32
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDescription.DataPropertyName = "Description"
        Me.colDescription.FillWeight = 70.0!
        Me.colDescription.HeaderText = "Description (2)"
        Me.colDescription.MinimumWidth = 500
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.ToolTipText = "(2) Name and description "
        '
        'bsONU
        '
        Me.bsONU.DataMember = "ONU"
        Me.bsONU.DataSource = Me.dsADR
        '
        'dsADR
        '
        Me.dsADR.DataSetName = "adrfuDataSet"
        Me.dsADR.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panMain.Location = New System.Drawing.Point(0, 54)
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.grdONU)
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.uInfo)
        Me.panMain.Panel2Collapsed = True
        Me.panMain.Size = New System.Drawing.Size(857, 417)
        Me.panMain.SplitterDistance = 427
        Me.panMain.TabIndex = 3
        '
        'uInfo
        '
        Me.uInfo.AutoScroll = True
        Me.uInfo.AutoScrollMinSize = New System.Drawing.Size(96, 16)
        Me.uInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.uInfo.BaseStylesheet = Nothing
        Me.uInfo.BoxDisclaimer = False
        Me.uInfo.BoxMateria = False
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
        Me.uInfo.Size = New System.Drawing.Size(96, 100)
        Me.uInfo.StatoFisico = ""
        Me.uInfo.SuspendUpdate = False
        Me.uInfo.TabIndex = 0
        Me.uInfo.Text = "<html>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<head>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<link rel=""Stylesheet"" href=""property:" & _
            "Jallavik.ADR.UI.Bridge.Stylesheet"" />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</head>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<body>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</body>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</html>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.uInfo.VeicoliTrasportoInCisterna = ""
        '
        'diaFolder
        '
        Me.diaFolder.Description = "Dove vuoi salvare il database SQLite?"
        Me.diaFolder.ShowNewFolderButton = False
        '
        'frmManONU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(857, 471)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barONU)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmManONU"
        Me.Text = "Gestione tabella ONU"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.barONU.ResumeLayout(False)
        Me.barONU.PerformLayout()
        CType(Me.grdONU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsONU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsADR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barONU As System.Windows.Forms.ToolStrip
    Friend WithEvents buLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents buSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents buDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents buPro As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dsADR As Jallavik.ADR.Datasets.adrfuDataSet
    Friend WithEvents bsONU As System.Windows.Forms.BindingSource
    Friend WithEvents grdONU As System.Windows.Forms.DataGridView
    Friend WithEvents labRevisione As System.Windows.Forms.ToolStripLabel
    Friend WithEvents buRiepilogo As System.Windows.Forms.ToolStripButton
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents uInfo As Jallavik.ADR.Core.UI.ucClassRiepilogoHtml
    Friend WithEvents sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrSQLite As System.Windows.Forms.ToolStripButton
    Friend WithEvents proExport As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents diaFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents sep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buFilter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents comFilterColumn As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents comFilterCond As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents sep51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilterCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilterApply As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtFilterValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents buCopia As System.Windows.Forms.ToolStripButton
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colONU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDivieto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIDRevisione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStato As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents colCoefficiente As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colQTAMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCodiceRestrizioneGalleria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiColli As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiRinfusa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiCaricoScarico As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisposizioniSpecialiEsercizio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKemler As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
