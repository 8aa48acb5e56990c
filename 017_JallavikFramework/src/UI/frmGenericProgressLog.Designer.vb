Namespace Jallavik.Framework.UI
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmGenericProgressLog
        Inherits System.Windows.Forms.Form

        'Form esegue l'override del metodo Dispose per pulire la lista dei componenti.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose( _
            ByVal disposing As Boolean)
            Try
                If disposing Then
                    If Not (components Is Nothing) Then
                        components.Dispose()
                    End If
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Richiesto da Progettazione Windows Form
        Private components As System.ComponentModel.IContainer

        'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
        'Può essere modificata solo in Progettazione Windows Form.  
        'Non modificarla nell'editor del codice.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.panTitolo = New System.Windows.Forms.Panel
            Me.labJunk = New System.Windows.Forms.Label
            Me.picIco = New System.Windows.Forms.PictureBox
            Me.panMain = New System.Windows.Forms.TableLayoutPanel
            Me.buCancel = New System.Windows.Forms.Button
            Me.labLink01 = New System.Windows.Forms.LinkLabel
            Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar
            Me.labText = New System.Windows.Forms.Label
            Me.T1 = New System.Windows.Forms.TabControl
            Me.P1 = New System.Windows.Forms.TabPage
            Me.grdProgresso = New Jallavik.Framework.UI.ucDataListView
            Me.P2 = New System.Windows.Forms.TabPage
            Me.txtLog = New System.Windows.Forms.TextBox
            Me.panTitolo.SuspendLayout()
            CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panMain.SuspendLayout()
            Me.T1.SuspendLayout()
            Me.P1.SuspendLayout()
            CType(Me.grdProgresso, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.P2.SuspendLayout()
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
            Me.panTitolo.Size = New System.Drawing.Size(624, 45)
            Me.panTitolo.TabIndex = 16
            '
            'labJunk
            '
            Me.labJunk.BackColor = System.Drawing.Color.Transparent
            Me.labJunk.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labJunk.Font = New System.Drawing.Font("Verdana", 14.25!)
            Me.labJunk.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.labJunk.Location = New System.Drawing.Point(45, 0)
            Me.labJunk.Name = "labJunk"
            Me.labJunk.Size = New System.Drawing.Size(579, 45)
            Me.labJunk.TabIndex = 1
            Me.labJunk.Text = "Attendere, operazione in corso..."
            Me.labJunk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'picIco
            '
            Me.picIco.BackColor = System.Drawing.Color.Transparent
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
            'panMain
            '
            Me.panMain.ColumnCount = 2
            Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
            Me.panMain.Controls.Add(Me.buCancel, 2, 4)
            Me.panMain.Controls.Add(Me.labLink01, 0, 3)
            Me.panMain.Controls.Add(Me.proProgresso, 0, 1)
            Me.panMain.Controls.Add(Me.labText, 0, 0)
            Me.panMain.Controls.Add(Me.T1, 0, 2)
            Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panMain.Location = New System.Drawing.Point(0, 45)
            Me.panMain.Name = "panMain"
            Me.panMain.Padding = New System.Windows.Forms.Padding(3)
            Me.panMain.RowCount = 5
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
            Me.panMain.Size = New System.Drawing.Size(624, 396)
            Me.panMain.TabIndex = 17
            '
            'buCancel
            '
            Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.buCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.buCancel.Location = New System.Drawing.Point(488, 353)
            Me.buCancel.Name = "buCancel"
            Me.buCancel.Size = New System.Drawing.Size(130, 37)
            Me.buCancel.TabIndex = 23
            Me.buCancel.Text = "&Annulla"
            Me.buCancel.UseVisualStyleBackColor = True
            '
            'labLink01
            '
            Me.labLink01.AutoSize = True
            Me.panMain.SetColumnSpan(Me.labLink01, 2)
            Me.labLink01.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labLink01.Image = My.Resources.Resources.tbrSaves16
            Me.labLink01.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.labLink01.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.labLink01.LinkArea = New System.Windows.Forms.LinkArea(6, 54)
            Me.labLink01.Location = New System.Drawing.Point(6, 332)
            Me.labLink01.Name = "labLink01"
            Me.labLink01.Size = New System.Drawing.Size(612, 18)
            Me.labLink01.TabIndex = 22
            Me.labLink01.TabStop = True
            Me.labLink01.Text = "      Salva il log completo su file..."
            Me.labLink01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.labLink01.UseCompatibleTextRendering = True
            Me.labLink01.Visible = False
            '
            'proProgresso
            '
            Me.panMain.SetColumnSpan(Me.proProgresso, 2)
            Me.proProgresso.Dock = System.Windows.Forms.DockStyle.Fill
            Me.proProgresso.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.proProgresso.Location = New System.Drawing.Point(6, 19)
            Me.proProgresso.MinimumSize = New System.Drawing.Size(0, 40)
            Me.proProgresso.Name = "proProgresso"
            Me.proProgresso.Size = New System.Drawing.Size(612, 40)
            Me.proProgresso.TabIndex = 19
            '
            'labText
            '
            Me.labText.AutoSize = True
            Me.panMain.SetColumnSpan(Me.labText, 2)
            Me.labText.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labText.Location = New System.Drawing.Point(6, 3)
            Me.labText.Name = "labText"
            Me.labText.Size = New System.Drawing.Size(612, 13)
            Me.labText.TabIndex = 20
            '
            'T1
            '
            Me.panMain.SetColumnSpan(Me.T1, 2)
            Me.T1.Controls.Add(Me.P1)
            Me.T1.Controls.Add(Me.P2)
            Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.T1.Location = New System.Drawing.Point(6, 65)
            Me.T1.Multiline = True
            Me.T1.Name = "T1"
            Me.T1.SelectedIndex = 0
            Me.T1.Size = New System.Drawing.Size(612, 264)
            Me.T1.TabIndex = 21
            '
            'P1
            '
            Me.P1.Controls.Add(Me.grdProgresso)
            Me.P1.Location = New System.Drawing.Point(4, 22)
            Me.P1.Name = "P1"
            Me.P1.Size = New System.Drawing.Size(604, 238)
            Me.P1.TabIndex = 0
            Me.P1.Text = "Avanzamento"
            Me.P1.UseVisualStyleBackColor = True
            '
            'grdProgresso
            '
            Me.grdProgresso.BackColor = System.Drawing.SystemColors.Control
            Me.grdProgresso.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.grdProgresso.DataSource = Nothing
            Me.grdProgresso.Dock = System.Windows.Forms.DockStyle.Fill
            Me.grdProgresso.FullRowSelect = True
            Me.grdProgresso.GridLines = True
            Me.grdProgresso.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
            Me.grdProgresso.HideSelection = False
            Me.grdProgresso.HighlightBackgroundColor = System.Drawing.SystemColors.Control
            Me.grdProgresso.HighlightForegroundColor = System.Drawing.SystemColors.WindowText
            Me.grdProgresso.Location = New System.Drawing.Point(0, 0)
            Me.grdProgresso.MenuLabelColumns = "Colonne"
            Me.grdProgresso.MenuLabelGroupBy = "Raggruppa per '{0}'"
            Me.grdProgresso.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
            Me.grdProgresso.MenuLabelSelectColumns = "Seleziona colonne..."
            Me.grdProgresso.MenuLabelSortAscending = "Ordine crescente per '{0}'"
            Me.grdProgresso.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
            Me.grdProgresso.MenuLabelTurnOffGroups = "Disattiva i gruppi"
            Me.grdProgresso.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
            Me.grdProgresso.MenuLabelUnsort = "Nessun ordinamento"
            Me.grdProgresso.MultiSelect = False
            Me.grdProgresso.Name = "grdProgresso"
            Me.grdProgresso.OwnerDraw = True
            Me.grdProgresso.RowHeight = 20
            Me.grdProgresso.Scrollable = False
            Me.grdProgresso.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
            Me.grdProgresso.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
            Me.grdProgresso.ShowCommandMenuOnRightClick = True
            Me.grdProgresso.ShowGroups = False
            Me.grdProgresso.ShowItemToolTips = True
            Me.grdProgresso.Size = New System.Drawing.Size(604, 238)
            Me.grdProgresso.TabIndex = 20
            Me.grdProgresso.TintSortColumn = True
            Me.grdProgresso.UseCompatibleStateImageBehavior = False
            Me.grdProgresso.UseCustomSelectionColors = True
            Me.grdProgresso.UseFiltering = True
            Me.grdProgresso.View = System.Windows.Forms.View.Details
            '
            'P2
            '
            Me.P2.Controls.Add(Me.txtLog)
            Me.P2.Location = New System.Drawing.Point(4, 22)
            Me.P2.Name = "P2"
            Me.P2.Size = New System.Drawing.Size(604, 238)
            Me.P2.TabIndex = 1
            Me.P2.Text = "Dettagli"
            Me.P2.UseVisualStyleBackColor = True
            '
            'txtLog
            '
            Me.txtLog.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.txtLog.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtLog.Font = New System.Drawing.Font("Lucida Console", 8.25!)
            Me.txtLog.Location = New System.Drawing.Point(0, 0)
            Me.txtLog.Multiline = True
            Me.txtLog.Name = "txtLog"
            Me.txtLog.ReadOnly = True
            Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.txtLog.Size = New System.Drawing.Size(604, 238)
            Me.txtLog.TabIndex = 1
            Me.txtLog.WordWrap = False
            '
            'frmGenericProgressLog
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.buCancel
            Me.ClientSize = New System.Drawing.Size(624, 441)
            Me.Controls.Add(Me.panMain)
            Me.Controls.Add(Me.panTitolo)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.MaximizeBox = False
            Me.MinimumSize = New System.Drawing.Size(640, 480)
            Me.Name = "frmGenericProgressLog"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Attendere, operazione in corso"
            Me.panTitolo.ResumeLayout(False)
            CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panMain.ResumeLayout(False)
            Me.panMain.PerformLayout()
            Me.T1.ResumeLayout(False)
            Me.P1.ResumeLayout(False)
            CType(Me.grdProgresso, System.ComponentModel.ISupportInitialize).EndInit()
            Me.P2.ResumeLayout(False)
            Me.P2.PerformLayout()
            Me.ResumeLayout(False)

        End Sub

        Protected WithEvents panTitolo As System.Windows.Forms.Panel
        Protected WithEvents labJunk As System.Windows.Forms.Label
        Protected WithEvents picIco As System.Windows.Forms.PictureBox
        Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
        Friend WithEvents labText As System.Windows.Forms.Label
        Friend WithEvents T1 As System.Windows.Forms.TabControl
        Friend WithEvents P1 As System.Windows.Forms.TabPage
        Friend WithEvents P2 As System.Windows.Forms.TabPage
        Friend WithEvents labLink01 As System.Windows.Forms.LinkLabel
        Friend WithEvents txtLog As System.Windows.Forms.TextBox
        Friend WithEvents buCancel As System.Windows.Forms.Button
        Friend WithEvents grdProgresso As Jallavik.Framework.UI.ucDataListView
    End Class
End Namespace
