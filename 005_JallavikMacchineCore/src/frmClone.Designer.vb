<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClone
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer


    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClone))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panCopie = New System.Windows.Forms.TableLayoutPanel()
        Me.labCopie = New System.Windows.Forms.Label()
        Me.txtCopie = New System.Windows.Forms.TextBox()
        Me.cheRename = New System.Windows.Forms.CheckBox()
        Me.txtNewName = New System.Windows.Forms.TextBox()
        Me.cheRevision = New System.Windows.Forms.CheckBox()
        Me.cheSubClona = New System.Windows.Forms.CheckBox()
        Me.cheRedate = New System.Windows.Forms.CheckBox()
        Me.comNewDate = New System.Windows.Forms.DateTimePicker()
        Me.labSubClonaBLOB = New System.Windows.Forms.Label()
        Me.comSubClonaBLOB = New System.Windows.Forms.ComboBox()
        Me.cheCustom = New System.Windows.Forms.CheckBox()
        Me.cheSimulation = New System.Windows.Forms.CheckBox()
        Me.grdDestino = New Jallavik.Framework.UI.List.ucDataListView()
        Me.fraDestino = New System.Windows.Forms.GroupBox()
        Me.panDestino = New System.Windows.Forms.TableLayoutPanel()
        Me.buAddDestino = New System.Windows.Forms.Button()
        Me.fraOpzioni = New System.Windows.Forms.GroupBox()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCopie.SuspendLayout()
        CType(Me.grdDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDestino.SuspendLayout()
        Me.panDestino.SuspendLayout()
        Me.fraOpzioni.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panConsole.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Location = New System.Drawing.Point(0, 0)
        Me.panTitolo.Name = "panTitolo"
        Me.panTitolo.Size = New System.Drawing.Size(604, 45)
        Me.panTitolo.TabIndex = 11
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labJunk.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.labJunk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labJunk.Location = New System.Drawing.Point(45, 0)
        Me.labJunk.Name = "labJunk"
        Me.labJunk.Size = New System.Drawing.Size(559, 45)
        Me.labJunk.TabIndex = 1
        Me.labJunk.Text = "Scegli dove copiare l'elemento."
        Me.labJunk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s32
        Me.picIco.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picIco.Dock = System.Windows.Forms.DockStyle.Left
        Me.picIco.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picIco.Location = New System.Drawing.Point(0, 0)
        Me.picIco.Name = "picIco"
        Me.picIco.Size = New System.Drawing.Size(45, 45)
        Me.picIco.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIco.TabIndex = 0
        Me.picIco.TabStop = False
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buOk.Enabled = False
        Me.buOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buOk.Location = New System.Drawing.Point(332, 6)
        Me.buOk.Name = "buOk"
        Me.buOk.Size = New System.Drawing.Size(130, 37)
        Me.buOk.TabIndex = 4
        Me.buOk.Text = "Avvia c&opia"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buCancel.Location = New System.Drawing.Point(468, 6)
        Me.buCancel.Name = "buCancel"
        Me.buCancel.Size = New System.Drawing.Size(130, 37)
        Me.buCancel.TabIndex = 5
        Me.buCancel.Text = "&Annulla"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panCopie
        '
        Me.panCopie.AutoSize = True
        Me.panCopie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panCopie.ColumnCount = 5
        Me.panCopie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCopie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCopie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCopie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.panCopie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.panCopie.Controls.Add(Me.labCopie, 0, 0)
        Me.panCopie.Controls.Add(Me.txtCopie, 1, 0)
        Me.panCopie.Controls.Add(Me.cheRename, 2, 0)
        Me.panCopie.Controls.Add(Me.txtNewName, 3, 0)
        Me.panCopie.Controls.Add(Me.cheRevision, 2, 1)
        Me.panCopie.Controls.Add(Me.cheSubClona, 2, 2)
        Me.panCopie.Controls.Add(Me.cheRedate, 2, 4)
        Me.panCopie.Controls.Add(Me.comNewDate, 4, 4)
        Me.panCopie.Controls.Add(Me.labSubClonaBLOB, 0, 5)
        Me.panCopie.Controls.Add(Me.comSubClonaBLOB, 2, 5)
        Me.panCopie.Controls.Add(Me.cheCustom, 2, 3)
        Me.panCopie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCopie.Location = New System.Drawing.Point(3, 17)
        Me.panCopie.Name = "panCopie"
        Me.panCopie.RowCount = 7
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCopie.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.panCopie.Size = New System.Drawing.Size(586, 131)
        Me.panCopie.TabIndex = 1
        '
        'labCopie
        '
        Me.labCopie.AutoSize = True
        Me.labCopie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCopie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labCopie.Location = New System.Drawing.Point(1, 1)
        Me.labCopie.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
        Me.labCopie.Name = "labCopie"
        Me.labCopie.Size = New System.Drawing.Size(87, 21)
        Me.labCopie.TabIndex = 0
        Me.labCopie.Text = "Numero di copie:"
        Me.labCopie.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCopie
        '
        Me.txtCopie.Location = New System.Drawing.Point(94, 1)
        Me.txtCopie.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtCopie.MaxLength = 4
        Me.txtCopie.Name = "txtCopie"
        Me.txtCopie.Size = New System.Drawing.Size(53, 21)
        Me.txtCopie.TabIndex = 1
        Me.txtCopie.Text = "1"
        Me.txtCopie.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cheRename
        '
        Me.cheRename.AutoSize = True
        Me.cheRename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheRename.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cheRename.Location = New System.Drawing.Point(153, 1)
        Me.cheRename.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cheRename.Name = "cheRename"
        Me.cheRename.Size = New System.Drawing.Size(112, 21)
        Me.cheRename.TabIndex = 2
        Me.cheRename.Text = "Rinomina la copia:"
        Me.cheRename.UseVisualStyleBackColor = True
        '
        'txtNewName
        '
        Me.panCopie.SetColumnSpan(Me.txtNewName, 2)
        Me.txtNewName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNewName.Location = New System.Drawing.Point(271, 1)
        Me.txtNewName.Margin = New System.Windows.Forms.Padding(3, 1, 1, 1)
        Me.txtNewName.MaxLength = 255
        Me.txtNewName.Name = "txtNewName"
        Me.txtNewName.ReadOnly = True
        Me.txtNewName.Size = New System.Drawing.Size(314, 21)
        Me.txtNewName.TabIndex = 3
        '
        'cheRevision
        '
        Me.cheRevision.AutoSize = True
        Me.panCopie.SetColumnSpan(Me.cheRevision, 3)
        Me.cheRevision.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheRevision.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cheRevision.Location = New System.Drawing.Point(153, 24)
        Me.cheRevision.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cheRevision.Name = "cheRevision"
        Me.cheRevision.Size = New System.Drawing.Size(430, 17)
        Me.cheRevision.TabIndex = 4
        Me.cheRevision.Text = "Crea una nuova revisione"
        Me.cheRevision.UseVisualStyleBackColor = True
        '
        'cheSubClona
        '
        Me.cheSubClona.AutoSize = True
        Me.cheSubClona.Checked = True
        Me.cheSubClona.CheckState = System.Windows.Forms.CheckState.Checked
        Me.panCopie.SetColumnSpan(Me.cheSubClona, 3)
        Me.cheSubClona.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheSubClona.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cheSubClona.Location = New System.Drawing.Point(153, 43)
        Me.cheSubClona.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cheSubClona.Name = "cheSubClona"
        Me.cheSubClona.Size = New System.Drawing.Size(430, 17)
        Me.cheSubClona.TabIndex = 5
        Me.cheSubClona.Text = "Copia gli elementi contenuti all'interno"
        Me.cheSubClona.UseVisualStyleBackColor = True
        '
        'cheRedate
        '
        Me.cheRedate.AutoSize = True
        Me.panCopie.SetColumnSpan(Me.cheRedate, 2)
        Me.cheRedate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheRedate.Location = New System.Drawing.Point(153, 81)
        Me.cheRedate.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cheRedate.Name = "cheRedate"
        Me.cheRedate.Size = New System.Drawing.Size(239, 21)
        Me.cheRedate.TabIndex = 6
        Me.cheRedate.Text = "Assegna una nuova data alle copie:"
        Me.cheRedate.UseVisualStyleBackColor = True
        '
        'comNewDate
        '
        Me.comNewDate.CustomFormat = ""
        Me.comNewDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comNewDate.Enabled = False
        Me.comNewDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.comNewDate.Location = New System.Drawing.Point(398, 81)
        Me.comNewDate.Margin = New System.Windows.Forms.Padding(3, 1, 1, 1)
        Me.comNewDate.Name = "comNewDate"
        Me.comNewDate.Size = New System.Drawing.Size(187, 21)
        Me.comNewDate.TabIndex = 7
        '
        'labSubClonaBLOB
        '
        Me.labSubClonaBLOB.AutoSize = True
        Me.panCopie.SetColumnSpan(Me.labSubClonaBLOB, 2)
        Me.labSubClonaBLOB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSubClonaBLOB.Location = New System.Drawing.Point(1, 104)
        Me.labSubClonaBLOB.Margin = New System.Windows.Forms.Padding(1, 1, 3, 1)
        Me.labSubClonaBLOB.Name = "labSubClonaBLOB"
        Me.labSubClonaBLOB.Size = New System.Drawing.Size(146, 23)
        Me.labSubClonaBLOB.TabIndex = 8
        Me.labSubClonaBLOB.Text = "Immagini allegate:"
        Me.labSubClonaBLOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comSubClonaBLOB
        '
        Me.panCopie.SetColumnSpan(Me.comSubClonaBLOB, 3)
        Me.comSubClonaBLOB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comSubClonaBLOB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comSubClonaBLOB.FormattingEnabled = True
        Me.comSubClonaBLOB.Location = New System.Drawing.Point(153, 104)
        Me.comSubClonaBLOB.Margin = New System.Windows.Forms.Padding(3, 1, 1, 3)
        Me.comSubClonaBLOB.Name = "comSubClonaBLOB"
        Me.comSubClonaBLOB.Size = New System.Drawing.Size(432, 21)
        Me.comSubClonaBLOB.TabIndex = 9
        '
        'cheCustom
        '
        Me.cheCustom.AutoSize = True
        Me.panCopie.SetColumnSpan(Me.cheCustom, 3)
        Me.cheCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheCustom.Location = New System.Drawing.Point(153, 62)
        Me.cheCustom.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cheCustom.Name = "cheCustom"
        Me.cheCustom.Size = New System.Drawing.Size(430, 17)
        Me.cheCustom.TabIndex = 10
        Me.cheCustom.Text = "Copia personalizzata"
        Me.cheCustom.UseVisualStyleBackColor = True
        Me.cheCustom.Visible = False
        '
        'cheSimulation
        '
        Me.cheSimulation.AutoSize = True
        Me.cheSimulation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheSimulation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cheSimulation.Location = New System.Drawing.Point(6, 6)
        Me.cheSimulation.Name = "cheSimulation"
        Me.cheSimulation.Size = New System.Drawing.Size(320, 37)
        Me.cheSimulation.TabIndex = 3
        Me.cheSimulation.Text = "Esegui una simulazione senza modificare il database"
        Me.cheSimulation.UseVisualStyleBackColor = True
        Me.cheSimulation.Visible = False
        '
        'grdDestino
        '
        Me.panDestino.SetColumnSpan(Me.grdDestino, 2)
        Me.grdDestino.DataSource = Nothing
        Me.grdDestino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdDestino.EmptyListMsg = "Nessun elemento trovato"
        Me.grdDestino.FullRowSelect = True
        Me.grdDestino.GridLines = True
        Me.grdDestino.HideSelection = False
        Me.grdDestino.Location = New System.Drawing.Point(3, 3)
        Me.grdDestino.MenuLabelColumns = "Colonne"
        Me.grdDestino.MenuLabelGroupBy = "Raggruppa per '{0}'"
        Me.grdDestino.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
        Me.grdDestino.MenuLabelSelectColumns = "Seleziona colonne..."
        Me.grdDestino.MenuLabelSortAscending = "Ordine crescente per '{0}'"
        Me.grdDestino.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
        Me.grdDestino.MenuLabelTurnOffGroups = "Disattiva i gruppi"
        Me.grdDestino.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
        Me.grdDestino.MenuLabelUnsort = "Nessun ordinamento"
        Me.grdDestino.MultiSelect = False
        Me.grdDestino.Name = "grdDestino"
        Me.grdDestino.OwnerDraw = True
        Me.grdDestino.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdDestino.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdDestino.ShowCommandMenuOnRightClick = True
        Me.grdDestino.ShowGroups = False
        Me.grdDestino.Size = New System.Drawing.Size(580, 297)
        Me.grdDestino.TabIndex = 1
        Me.grdDestino.TintSortColumn = True
        Me.grdDestino.UseCompatibleStateImageBehavior = False
        Me.grdDestino.UseCustomSelectionColors = True
        Me.grdDestino.UseFiltering = True
        Me.grdDestino.View = System.Windows.Forms.View.Details
        '
        'fraDestino
        '
        Me.fraDestino.Controls.Add(Me.panDestino)
        Me.fraDestino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraDestino.Location = New System.Drawing.Point(6, 6)
        Me.fraDestino.Name = "fraDestino"
        Me.fraDestino.Size = New System.Drawing.Size(592, 352)
        Me.fraDestino.TabIndex = 1
        Me.fraDestino.TabStop = False
        Me.fraDestino.Text = " Destinazione "
        '
        'panDestino
        '
        Me.panDestino.ColumnCount = 2
        Me.panDestino.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panDestino.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panDestino.Controls.Add(Me.grdDestino, 0, 0)
        Me.panDestino.Controls.Add(Me.buAddDestino, 1, 1)
        Me.panDestino.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDestino.Location = New System.Drawing.Point(3, 17)
        Me.panDestino.Name = "panDestino"
        Me.panDestino.RowCount = 2
        Me.panDestino.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panDestino.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panDestino.Size = New System.Drawing.Size(586, 332)
        Me.panDestino.TabIndex = 1
        '
        'buAddDestino
        '
        Me.buAddDestino.AutoSize = True
        Me.buAddDestino.Dock = System.Windows.Forms.DockStyle.Top
        Me.buAddDestino.Location = New System.Drawing.Point(476, 306)
        Me.buAddDestino.Name = "buAddDestino"
        Me.buAddDestino.Size = New System.Drawing.Size(107, 23)
        Me.buAddDestino.TabIndex = 2
        Me.buAddDestino.Text = "Nuovo elemento..."
        Me.buAddDestino.UseVisualStyleBackColor = True
        '
        'fraOpzioni
        '
        Me.fraOpzioni.AutoSize = True
        Me.fraOpzioni.Controls.Add(Me.panCopie)
        Me.fraOpzioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraOpzioni.Location = New System.Drawing.Point(6, 364)
        Me.fraOpzioni.Name = "fraOpzioni"
        Me.fraOpzioni.Size = New System.Drawing.Size(592, 151)
        Me.fraOpzioni.TabIndex = 2
        Me.fraOpzioni.TabStop = False
        Me.fraOpzioni.Text = " Opzioni "
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Controls.Add(Me.fraDestino, 0, 0)
        Me.panMain.Controls.Add(Me.fraOpzioni, 0, 1)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 45)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(3)
        Me.panMain.RowCount = 2
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.Size = New System.Drawing.Size(604, 521)
        Me.panMain.TabIndex = 12
        '
        'panConsole
        '
        Me.panConsole.AutoSize = True
        Me.panConsole.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panConsole.ColumnCount = 3
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panConsole.Controls.Add(Me.buOk, 1, 0)
        Me.panConsole.Controls.Add(Me.cheSimulation, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 2, 0)
        Me.panConsole.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panConsole.Location = New System.Drawing.Point(0, 566)
        Me.panConsole.Name = "panConsole"
        Me.panConsole.Padding = New System.Windows.Forms.Padding(3)
        Me.panConsole.RowCount = 2
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.panConsole.Size = New System.Drawing.Size(604, 50)
        Me.panConsole.TabIndex = 13
        '
        'frmClone
        '
        Me.AcceptButton = Me.buOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.ClientSize = New System.Drawing.Size(604, 616)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(620, 300)
        Me.Name = "frmClone"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Copia elementi"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCopie.ResumeLayout(False)
        Me.panCopie.PerformLayout()
        CType(Me.grdDestino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDestino.ResumeLayout(False)
        Me.panDestino.ResumeLayout(False)
        Me.panDestino.PerformLayout()
        Me.fraOpzioni.ResumeLayout(False)
        Me.fraOpzioni.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents grdDestino As Framework.UI.List.ucDataListView
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panCopie As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCopie As System.Windows.Forms.Label
    Friend WithEvents txtCopie As System.Windows.Forms.TextBox
    Friend WithEvents cheSubClona As System.Windows.Forms.CheckBox
    Friend WithEvents cheRevision As System.Windows.Forms.CheckBox
    Friend WithEvents cheSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents cheRename As System.Windows.Forms.CheckBox
    Friend WithEvents txtNewName As System.Windows.Forms.TextBox
    Friend WithEvents cheRedate As System.Windows.Forms.CheckBox
    Friend WithEvents comNewDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraDestino As System.Windows.Forms.GroupBox
    Friend WithEvents fraOpzioni As System.Windows.Forms.GroupBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labSubClonaBLOB As System.Windows.Forms.Label
    Friend WithEvents comSubClonaBLOB As System.Windows.Forms.ComboBox
    Friend WithEvents panDestino As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buAddDestino As System.Windows.Forms.Button
    Friend WithEvents cheCustom As System.Windows.Forms.CheckBox
End Class
