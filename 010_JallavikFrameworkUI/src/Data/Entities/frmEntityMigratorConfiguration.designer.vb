Namespace Data.Entities
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class frmEntityMigratorConfiguration
    Inherits System.Windows.Forms.Form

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
            Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
            Me.buOk = New System.Windows.Forms.Button()
            Me.buCancel = New System.Windows.Forms.Button()
            Me.txtHint = New System.Windows.Forms.TextBox()
            Me.buHelp = New System.Windows.Forms.Button()
            Me.panMain = New System.Windows.Forms.TableLayoutPanel()
            Me.fraSource = New System.Windows.Forms.GroupBox()
            Me.panSource = New System.Windows.Forms.TableLayoutPanel()
            Me.labSource = New System.Windows.Forms.Label()
            Me.txtSource = New System.Windows.Forms.TextBox()
            Me.buSourceDB = New System.Windows.Forms.Button()
            Me.buSourceBrowse = New System.Windows.Forms.Button()
            Me.opiSelectAll = New System.Windows.Forms.RadioButton()
            Me.opiSelectSome = New System.Windows.Forms.RadioButton()
            Me.panSelection = New System.Windows.Forms.GroupBox()
            Me.grdSelection = New Jallavik.Framework.UI.List.ucDataListView()
            Me.barSelection = New System.Windows.Forms.ToolStrip()
            Me.fraDestination = New System.Windows.Forms.GroupBox()
            Me.panDestination = New System.Windows.Forms.TableLayoutPanel()
            Me.labDestination = New System.Windows.Forms.Label()
            Me.txtDestination = New System.Windows.Forms.TextBox()
            Me.buDestinationDB = New System.Windows.Forms.Button()
            Me.buDestinationBrowse = New System.Windows.Forms.Button()
            Me.panDestinationOverwriteFile = New System.Windows.Forms.TableLayoutPanel()
            Me.labDestinationOverwriteFile = New System.Windows.Forms.Label()
            Me.opiDestinationOverwriteFileOverwrite = New System.Windows.Forms.RadioButton()
            Me.opiDestinationOverwriteFileMerge = New System.Windows.Forms.RadioButton()
            Me.panDestinationOverwriteItem = New System.Windows.Forms.TableLayoutPanel()
            Me.labDestinationOverwriteItem = New System.Windows.Forms.Label()
            Me.opiDestinationOverwriteItemOverwrite = New System.Windows.Forms.RadioButton()
            Me.opiDestinationOverwriteItemSkip = New System.Windows.Forms.RadioButton()
            Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
            Me.diaSave = New System.Windows.Forms.SaveFileDialog()
            Me.panTitolo = New ucHeaderPanel()
            Me.hlpProv = New System.Windows.Forms.HelpProvider()
            Me.panConsole.SuspendLayout()
            Me.panMain.SuspendLayout()
            Me.fraSource.SuspendLayout()
            Me.panSource.SuspendLayout()
            Me.panSelection.SuspendLayout()
            CType(Me.grdSelection, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.fraDestination.SuspendLayout()
            Me.panDestination.SuspendLayout()
            Me.panDestinationOverwriteFile.SuspendLayout()
            Me.panDestinationOverwriteItem.SuspendLayout()
            Me.SuspendLayout()
            '
            'panConsole
            '
            Me.panConsole.AutoSize = True
            Me.panConsole.ColumnCount = 1
            Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panConsole.Controls.Add(Me.buOk, 0, 0)
            Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
            Me.panConsole.Controls.Add(Me.txtHint, 0, 2)
            Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
            Me.panConsole.Dock = System.Windows.Forms.DockStyle.Right
            Me.panConsole.Location = New System.Drawing.Point(860, 48)
            Me.panConsole.Name = "panConsole"
            Me.panConsole.Padding = New System.Windows.Forms.Padding(3)
            Me.panConsole.RowCount = 4
            Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panConsole.Size = New System.Drawing.Size(142, 696)
            Me.panConsole.TabIndex = 3
            '
            'buOk
            '
            Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.buOk.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buOk.Enabled = False
            Me.buOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buOk.Location = New System.Drawing.Point(6, 6)
            Me.buOk.Name = "buOk"
            Me.buOk.Size = New System.Drawing.Size(130, 37)
            Me.buOk.TabIndex = 1
            Me.buOk.Text = "&OK"
            Me.buOk.UseVisualStyleBackColor = True
            '
            'buCancel
            '
            Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buCancel.Location = New System.Drawing.Point(6, 49)
            Me.buCancel.Name = "buCancel"
            Me.buCancel.Size = New System.Drawing.Size(130, 37)
            Me.buCancel.TabIndex = 2
            Me.buCancel.Text = "&Annulla"
            Me.buCancel.UseVisualStyleBackColor = True
            '
            'txtHint
            '
            Me.txtHint.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.txtHint.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtHint.Location = New System.Drawing.Point(9, 97)
            Me.txtHint.Margin = New System.Windows.Forms.Padding(6, 8, 6, 8)
            Me.txtHint.Multiline = True
            Me.txtHint.Name = "txtHint"
            Me.txtHint.ReadOnly = True
            Me.txtHint.Size = New System.Drawing.Size(124, 545)
            Me.txtHint.TabIndex = 4
            Me.txtHint.TabStop = False
            '
            'buHelp
            '
            Me.buHelp.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buHelp.Location = New System.Drawing.Point(6, 653)
            Me.buHelp.Name = "buHelp"
            Me.buHelp.Size = New System.Drawing.Size(130, 37)
            Me.buHelp.TabIndex = 3
            Me.buHelp.Text = "&Guida"
            Me.buHelp.UseVisualStyleBackColor = True
            '
            'panMain
            '
            Me.panMain.ColumnCount = 1
            Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panMain.Controls.Add(Me.fraSource, 0, 0)
            Me.panMain.Controls.Add(Me.opiSelectAll, 0, 1)
            Me.panMain.Controls.Add(Me.opiSelectSome, 0, 2)
            Me.panMain.Controls.Add(Me.panSelection, 0, 3)
            Me.panMain.Controls.Add(Me.fraDestination, 0, 4)
            Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panMain.Location = New System.Drawing.Point(0, 48)
            Me.panMain.Name = "panMain"
            Me.panMain.Padding = New System.Windows.Forms.Padding(3)
            Me.panMain.RowCount = 5
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panMain.Size = New System.Drawing.Size(860, 696)
            Me.panMain.TabIndex = 8
            '
            'fraSource
            '
            Me.fraSource.AutoSize = True
            Me.fraSource.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.fraSource.Controls.Add(Me.panSource)
            Me.fraSource.Dock = System.Windows.Forms.DockStyle.Fill
            Me.fraSource.Location = New System.Drawing.Point(6, 6)
            Me.fraSource.Name = "fraSource"
            Me.fraSource.Size = New System.Drawing.Size(848, 66)
            Me.fraSource.TabIndex = 0
            Me.fraSource.TabStop = False
            Me.fraSource.Text = " Sorgente "
            '
            'panSource
            '
            Me.panSource.AutoSize = True
            Me.panSource.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.panSource.ColumnCount = 4
            Me.panSource.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panSource.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panSource.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panSource.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panSource.Controls.Add(Me.labSource, 0, 0)
            Me.panSource.Controls.Add(Me.txtSource, 1, 0)
            Me.panSource.Controls.Add(Me.buSourceDB, 2, 0)
            Me.panSource.Controls.Add(Me.buSourceBrowse, 3, 0)
            Me.panSource.Dock = System.Windows.Forms.DockStyle.Top
            Me.panSource.Location = New System.Drawing.Point(3, 23)
            Me.panSource.Name = "panSource"
            Me.panSource.RowCount = 2
            Me.panSource.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panSource.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
            Me.panSource.Size = New System.Drawing.Size(842, 40)
            Me.panSource.TabIndex = 0
            '
            'labSource
            '
            Me.labSource.AutoSize = True
            Me.labSource.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labSource.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.labSource.Location = New System.Drawing.Point(3, 0)
            Me.labSource.Name = "labSource"
            Me.labSource.Size = New System.Drawing.Size(182, 37)
            Me.labSource.TabIndex = 3
            Me.labSource.Text = "Stringa di connessione:"
            Me.labSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'txtSource
            '
            Me.txtSource.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtSource.Location = New System.Drawing.Point(191, 3)
            Me.txtSource.Name = "txtSource"
            Me.txtSource.ReadOnly = True
            Me.txtSource.Size = New System.Drawing.Size(406, 27)
            Me.txtSource.TabIndex = 0
            '
            'buSourceDB
            '
            Me.buSourceDB.AutoSize = True
            Me.buSourceDB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.buSourceDB.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buSourceDB.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buSourceDB.Location = New System.Drawing.Point(603, 3)
            Me.buSourceDB.Name = "buSourceDB"
            Me.buSourceDB.Size = New System.Drawing.Size(146, 31)
            Me.buSourceDB.TabIndex = 1
            Me.buSourceDB.Text = "Questo database"
            Me.buSourceDB.UseVisualStyleBackColor = True
            '
            'buSourceBrowse
            '
            Me.buSourceBrowse.AutoSize = True
            Me.buSourceBrowse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.buSourceBrowse.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buSourceBrowse.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buSourceBrowse.Location = New System.Drawing.Point(755, 3)
            Me.buSourceBrowse.Name = "buSourceBrowse"
            Me.buSourceBrowse.Size = New System.Drawing.Size(84, 31)
            Me.buSourceBrowse.TabIndex = 2
            Me.buSourceBrowse.Text = "Sfoglia..."
            Me.buSourceBrowse.UseVisualStyleBackColor = True
            '
            'opiSelectAll
            '
            Me.opiSelectAll.AutoSize = True
            Me.opiSelectAll.Checked = True
            Me.opiSelectAll.Dock = System.Windows.Forms.DockStyle.Fill
            Me.opiSelectAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.opiSelectAll.Location = New System.Drawing.Point(6, 78)
            Me.opiSelectAll.Name = "opiSelectAll"
            Me.opiSelectAll.Size = New System.Drawing.Size(848, 25)
            Me.opiSelectAll.TabIndex = 1
            Me.opiSelectAll.TabStop = True
            Me.opiSelectAll.Text = "Trasferisci tutto il database"
            Me.opiSelectAll.UseVisualStyleBackColor = True
            '
            'opiSelectSome
            '
            Me.opiSelectSome.AutoSize = True
            Me.opiSelectSome.Dock = System.Windows.Forms.DockStyle.Fill
            Me.opiSelectSome.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.opiSelectSome.Location = New System.Drawing.Point(6, 109)
            Me.opiSelectSome.Name = "opiSelectSome"
            Me.opiSelectSome.Size = New System.Drawing.Size(848, 25)
            Me.opiSelectSome.TabIndex = 2
            Me.opiSelectSome.Text = "Trasferisci solo gli elementi selezionati"
            Me.opiSelectSome.UseVisualStyleBackColor = True
            '
            'panSelection
            '
            Me.panSelection.Controls.Add(Me.grdSelection)
            Me.panSelection.Controls.Add(Me.barSelection)
            Me.panSelection.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panSelection.Location = New System.Drawing.Point(6, 140)
            Me.panSelection.Name = "panSelection"
            Me.panSelection.Size = New System.Drawing.Size(848, 404)
            Me.panSelection.TabIndex = 3
            Me.panSelection.TabStop = False
            Me.panSelection.Text = " Elementi selezionati per la migrazione "
            '
            'grdSelection
            '
            Me.grdSelection.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.grdSelection.DataSource = Nothing
            Me.grdSelection.Dock = System.Windows.Forms.DockStyle.Fill
            Me.grdSelection.Enabled = False
            Me.grdSelection.FullRowSelect = True
            Me.grdSelection.GridLines = True
            Me.grdSelection.HideSelection = False
            Me.grdSelection.Location = New System.Drawing.Point(3, 48)
            Me.grdSelection.MultiSelect = False
            Me.grdSelection.Name = "grdSelection"
            Me.grdSelection.OwnerDraw = True
            Me.grdSelection.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
            Me.grdSelection.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
            Me.grdSelection.ShowCommandMenuOnRightClick = True
            Me.grdSelection.Size = New System.Drawing.Size(842, 353)
            Me.grdSelection.TabIndex = 1
            Me.grdSelection.TintSortColumn = True
            Me.grdSelection.UseCompatibleStateImageBehavior = False
            Me.grdSelection.UseCustomSelectionColors = True
            Me.grdSelection.UseFiltering = True
            Me.grdSelection.View = System.Windows.Forms.View.Details
            '
            'barSelection
            '
            Me.barSelection.Enabled = False
            Me.barSelection.ImageScalingSize = New System.Drawing.Size(24, 24)
            Me.barSelection.Location = New System.Drawing.Point(3, 23)
            Me.barSelection.Name = "barSelection"
            Me.barSelection.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
            Me.barSelection.Size = New System.Drawing.Size(842, 39)
            Me.barSelection.TabIndex = 0
            Me.barSelection.Text = "ToolStrip1"
            '
            'fraDestination
            '
            Me.fraDestination.AutoSize = True
            Me.fraDestination.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.fraDestination.Controls.Add(Me.panDestination)
            Me.fraDestination.Dock = System.Windows.Forms.DockStyle.Fill
            Me.fraDestination.Location = New System.Drawing.Point(6, 550)
            Me.fraDestination.Name = "fraDestination"
            Me.fraDestination.Size = New System.Drawing.Size(848, 140)
            Me.fraDestination.TabIndex = 4
            Me.fraDestination.TabStop = False
            Me.fraDestination.Text = " Destinazione "
            '
            'panDestination
            '
            Me.panDestination.AutoSize = True
            Me.panDestination.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.panDestination.ColumnCount = 4
            Me.panDestination.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestination.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panDestination.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestination.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestination.Controls.Add(Me.labDestination, 0, 0)
            Me.panDestination.Controls.Add(Me.txtDestination, 1, 0)
            Me.panDestination.Controls.Add(Me.buDestinationDB, 2, 0)
            Me.panDestination.Controls.Add(Me.buDestinationBrowse, 3, 0)
            Me.panDestination.Controls.Add(Me.panDestinationOverwriteFile, 0, 1)
            Me.panDestination.Controls.Add(Me.panDestinationOverwriteItem, 0, 2)
            Me.panDestination.Dock = System.Windows.Forms.DockStyle.Top
            Me.panDestination.Location = New System.Drawing.Point(3, 23)
            Me.panDestination.Name = "panDestination"
            Me.panDestination.RowCount = 4
            Me.panDestination.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panDestination.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panDestination.RowStyles.Add(New System.Windows.Forms.RowStyle())
            Me.panDestination.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
            Me.panDestination.Size = New System.Drawing.Size(842, 114)
            Me.panDestination.TabIndex = 0
            '
            'labDestination
            '
            Me.labDestination.AutoSize = True
            Me.labDestination.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDestination.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.labDestination.Location = New System.Drawing.Point(3, 0)
            Me.labDestination.Name = "labDestination"
            Me.labDestination.Size = New System.Drawing.Size(182, 37)
            Me.labDestination.TabIndex = 3
            Me.labDestination.Text = "Stringa di connessione:"
            Me.labDestination.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'txtDestination
            '
            Me.txtDestination.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtDestination.Location = New System.Drawing.Point(191, 3)
            Me.txtDestination.Name = "txtDestination"
            Me.txtDestination.ReadOnly = True
            Me.txtDestination.Size = New System.Drawing.Size(406, 27)
            Me.txtDestination.TabIndex = 0
            '
            'buDestinationDB
            '
            Me.buDestinationDB.AutoSize = True
            Me.buDestinationDB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.buDestinationDB.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buDestinationDB.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buDestinationDB.Location = New System.Drawing.Point(603, 3)
            Me.buDestinationDB.Name = "buDestinationDB"
            Me.buDestinationDB.Size = New System.Drawing.Size(146, 31)
            Me.buDestinationDB.TabIndex = 1
            Me.buDestinationDB.Text = "Questo database"
            Me.buDestinationDB.UseVisualStyleBackColor = True
            '
            'buDestinationBrowse
            '
            Me.buDestinationBrowse.AutoSize = True
            Me.buDestinationBrowse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.buDestinationBrowse.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buDestinationBrowse.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buDestinationBrowse.Location = New System.Drawing.Point(755, 3)
            Me.buDestinationBrowse.Name = "buDestinationBrowse"
            Me.buDestinationBrowse.Size = New System.Drawing.Size(84, 31)
            Me.buDestinationBrowse.TabIndex = 2
            Me.buDestinationBrowse.Text = "Sfoglia..."
            Me.buDestinationBrowse.UseVisualStyleBackColor = True
            '
            'panDestinationOverwriteFile
            '
            Me.panDestinationOverwriteFile.AutoSize = True
            Me.panDestinationOverwriteFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.panDestinationOverwriteFile.ColumnCount = 3
            Me.panDestination.SetColumnSpan(Me.panDestinationOverwriteFile, 4)
            Me.panDestinationOverwriteFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panDestinationOverwriteFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestinationOverwriteFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestinationOverwriteFile.Controls.Add(Me.labDestinationOverwriteFile, 0, 0)
            Me.panDestinationOverwriteFile.Controls.Add(Me.opiDestinationOverwriteFileOverwrite, 1, 0)
            Me.panDestinationOverwriteFile.Controls.Add(Me.opiDestinationOverwriteFileMerge, 2, 0)
            Me.panDestinationOverwriteFile.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panDestinationOverwriteFile.Location = New System.Drawing.Point(3, 40)
            Me.panDestinationOverwriteFile.Name = "panDestinationOverwriteFile"
            Me.panDestinationOverwriteFile.RowCount = 1
            Me.panDestinationOverwriteFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panDestinationOverwriteFile.Size = New System.Drawing.Size(836, 31)
            Me.panDestinationOverwriteFile.TabIndex = 6
            '
            'labDestinationOverwriteFile
            '
            Me.labDestinationOverwriteFile.AutoSize = True
            Me.labDestinationOverwriteFile.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDestinationOverwriteFile.Location = New System.Drawing.Point(3, 0)
            Me.labDestinationOverwriteFile.Name = "labDestinationOverwriteFile"
            Me.labDestinationOverwriteFile.Size = New System.Drawing.Size(409, 31)
            Me.labDestinationOverwriteFile.TabIndex = 0
            Me.labDestinationOverwriteFile.Text = "Se il file di destinazione esiste già:"
            Me.labDestinationOverwriteFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'opiDestinationOverwriteFileOverwrite
            '
            Me.opiDestinationOverwriteFileOverwrite.AutoSize = True
            Me.opiDestinationOverwriteFileOverwrite.Checked = True
            Me.opiDestinationOverwriteFileOverwrite.Location = New System.Drawing.Point(418, 3)
            Me.opiDestinationOverwriteFileOverwrite.Name = "opiDestinationOverwriteFileOverwrite"
            Me.opiDestinationOverwriteFileOverwrite.Size = New System.Drawing.Size(247, 25)
            Me.opiDestinationOverwriteFileOverwrite.TabIndex = 1
            Me.opiDestinationOverwriteFileOverwrite.TabStop = True
            Me.opiDestinationOverwriteFileOverwrite.Text = "Sovrascrivilo completamente"
            Me.opiDestinationOverwriteFileOverwrite.UseVisualStyleBackColor = True
            '
            'opiDestinationOverwriteFileMerge
            '
            Me.opiDestinationOverwriteFileMerge.AutoSize = True
            Me.opiDestinationOverwriteFileMerge.Location = New System.Drawing.Point(671, 3)
            Me.opiDestinationOverwriteFileMerge.Name = "opiDestinationOverwriteFileMerge"
            Me.opiDestinationOverwriteFileMerge.Size = New System.Drawing.Size(162, 25)
            Me.opiDestinationOverwriteFileMerge.TabIndex = 2
            Me.opiDestinationOverwriteFileMerge.Text = "Unisci i contenuti"
            Me.opiDestinationOverwriteFileMerge.UseVisualStyleBackColor = True
            '
            'panDestinationOverwriteItem
            '
            Me.panDestinationOverwriteItem.AutoSize = True
            Me.panDestinationOverwriteItem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.panDestinationOverwriteItem.ColumnCount = 3
            Me.panDestination.SetColumnSpan(Me.panDestinationOverwriteItem, 4)
            Me.panDestinationOverwriteItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panDestinationOverwriteItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestinationOverwriteItem.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
            Me.panDestinationOverwriteItem.Controls.Add(Me.labDestinationOverwriteItem, 0, 0)
            Me.panDestinationOverwriteItem.Controls.Add(Me.opiDestinationOverwriteItemOverwrite, 1, 0)
            Me.panDestinationOverwriteItem.Controls.Add(Me.opiDestinationOverwriteItemSkip, 2, 0)
            Me.panDestinationOverwriteItem.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panDestinationOverwriteItem.Location = New System.Drawing.Point(3, 77)
            Me.panDestinationOverwriteItem.Name = "panDestinationOverwriteItem"
            Me.panDestinationOverwriteItem.RowCount = 1
            Me.panDestinationOverwriteItem.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panDestinationOverwriteItem.Size = New System.Drawing.Size(836, 31)
            Me.panDestinationOverwriteItem.TabIndex = 7
            '
            'labDestinationOverwriteItem
            '
            Me.labDestinationOverwriteItem.AutoSize = True
            Me.labDestinationOverwriteItem.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labDestinationOverwriteItem.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.labDestinationOverwriteItem.Location = New System.Drawing.Point(3, 0)
            Me.labDestinationOverwriteItem.Name = "labDestinationOverwriteItem"
            Me.labDestinationOverwriteItem.Size = New System.Drawing.Size(606, 31)
            Me.labDestinationOverwriteItem.TabIndex = 0
            Me.labDestinationOverwriteItem.Text = "Se un elemento esiste già nella destinazione:"
            Me.labDestinationOverwriteItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'opiDestinationOverwriteItemOverwrite
            '
            Me.opiDestinationOverwriteItemOverwrite.AutoSize = True
            Me.opiDestinationOverwriteItemOverwrite.Checked = True
            Me.opiDestinationOverwriteItemOverwrite.Location = New System.Drawing.Point(615, 3)
            Me.opiDestinationOverwriteItemOverwrite.Name = "opiDestinationOverwriteItemOverwrite"
            Me.opiDestinationOverwriteItemOverwrite.Size = New System.Drawing.Size(127, 25)
            Me.opiDestinationOverwriteItemOverwrite.TabIndex = 1
            Me.opiDestinationOverwriteItemOverwrite.TabStop = True
            Me.opiDestinationOverwriteItemOverwrite.Text = "Sovrascrivilo"
            Me.opiDestinationOverwriteItemOverwrite.UseVisualStyleBackColor = True
            '
            'opiDestinationOverwriteItemSkip
            '
            Me.opiDestinationOverwriteItemSkip.AutoSize = True
            Me.opiDestinationOverwriteItemSkip.Location = New System.Drawing.Point(748, 3)
            Me.opiDestinationOverwriteItemSkip.Name = "opiDestinationOverwriteItemSkip"
            Me.opiDestinationOverwriteItemSkip.Size = New System.Drawing.Size(85, 25)
            Me.opiDestinationOverwriteItemSkip.TabIndex = 2
            Me.opiDestinationOverwriteItemSkip.Text = "Saltalo"
            Me.opiDestinationOverwriteItemSkip.UseVisualStyleBackColor = True
            '
            'panTitolo
            '
            Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panTitolo.BorderColor = System.Drawing.SystemColors.ActiveCaption
            Me.panTitolo.BorderStyle = BorderStyles.None
            Me.panTitolo.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
            Me.panTitolo.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
            Me.panTitolo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
            Me.panTitolo.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
            Me.panTitolo.CaptionHeight = 46
            Me.panTitolo.CaptionPosition = CaptionPositions.Left
            Me.panTitolo.CaptionText = ""
            Me.panTitolo.CaptionVisible = True
            Me.panTitolo.Dock = System.Windows.Forms.DockStyle.Top
            Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
            Me.panTitolo.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
            Me.panTitolo.GradientEnd = System.Drawing.SystemColors.Window
            Me.panTitolo.GradientStart = System.Drawing.SystemColors.Window
            Me.panTitolo.Location = New System.Drawing.Point(0, 0)
            Me.panTitolo.Name = "panTitolo"
            Me.panTitolo.PanelIcon = Nothing
            Me.panTitolo.PanelIconImageList = Nothing
            Me.panTitolo.PanelIconIndex = 0
            Me.panTitolo.PanelIconVisible = True
            Me.panTitolo.Size = New System.Drawing.Size(1002, 48)
            Me.panTitolo.TabIndex = 7
            Me.panTitolo.TextAntialias = True
            '
            'frmEntityMigratorConfiguration
            '
            Me.AcceptButton = Me.buOk
            Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.buCancel
            Me.ClientSize = New System.Drawing.Size(1002, 744)
            Me.Controls.Add(Me.panMain)
            Me.Controls.Add(Me.panConsole)
            Me.Controls.Add(Me.panTitolo)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
            Me.MinimumSize = New System.Drawing.Size(1024, 800)
            Me.Name = "frmEntityMigratorConfiguration"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Impostazioni trasferimento dati"
            Me.panConsole.ResumeLayout(False)
            Me.panConsole.PerformLayout()
            Me.panMain.ResumeLayout(False)
            Me.panMain.PerformLayout()
            Me.fraSource.ResumeLayout(False)
            Me.fraSource.PerformLayout()
            Me.panSource.ResumeLayout(False)
            Me.panSource.PerformLayout()
            Me.panSelection.ResumeLayout(False)
            Me.panSelection.PerformLayout()
            CType(Me.grdSelection, System.ComponentModel.ISupportInitialize).EndInit()
            Me.fraDestination.ResumeLayout(False)
            Me.fraDestination.PerformLayout()
            Me.panDestination.ResumeLayout(False)
            Me.panDestination.PerformLayout()
            Me.panDestinationOverwriteFile.ResumeLayout(False)
            Me.panDestinationOverwriteFile.PerformLayout()
            Me.panDestinationOverwriteItem.ResumeLayout(False)
            Me.panDestinationOverwriteItem.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Protected Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
        Protected Friend WithEvents buOk As System.Windows.Forms.Button
        Protected Friend WithEvents buCancel As System.Windows.Forms.Button
        Protected Friend WithEvents txtHint As System.Windows.Forms.TextBox
        Protected Friend WithEvents buHelp As System.Windows.Forms.Button
        Protected Friend WithEvents panTitolo As ucHeaderPanel
        Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents fraSource As System.Windows.Forms.GroupBox
        Friend WithEvents opiSelectAll As System.Windows.Forms.RadioButton
        Friend WithEvents opiSelectSome As System.Windows.Forms.RadioButton
        Friend WithEvents panSelection As System.Windows.Forms.GroupBox
        Friend WithEvents panSource As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents labSource As System.Windows.Forms.Label
        Friend WithEvents txtSource As System.Windows.Forms.TextBox
        Friend WithEvents buSourceDB As System.Windows.Forms.Button
        Friend WithEvents buSourceBrowse As System.Windows.Forms.Button
        Friend WithEvents fraDestination As System.Windows.Forms.GroupBox
        Friend WithEvents panDestination As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents labDestination As System.Windows.Forms.Label
        Friend WithEvents txtDestination As System.Windows.Forms.TextBox
        Friend WithEvents buDestinationDB As System.Windows.Forms.Button
        Friend WithEvents buDestinationBrowse As System.Windows.Forms.Button
        Friend WithEvents barSelection As System.Windows.Forms.ToolStrip
        Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
        Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
        Friend WithEvents panDestinationOverwriteFile As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents labDestinationOverwriteFile As System.Windows.Forms.Label
        Friend WithEvents opiDestinationOverwriteFileOverwrite As System.Windows.Forms.RadioButton
        Friend WithEvents opiDestinationOverwriteFileMerge As System.Windows.Forms.RadioButton
        Friend WithEvents panDestinationOverwriteItem As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents labDestinationOverwriteItem As System.Windows.Forms.Label
        Friend WithEvents opiDestinationOverwriteItemOverwrite As System.Windows.Forms.RadioButton
        Friend WithEvents opiDestinationOverwriteItemSkip As System.Windows.Forms.RadioButton
        Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
        Public WithEvents grdSelection As Jallavik.Framework.UI.List.ucDataListView

  End Class
End Namespace
