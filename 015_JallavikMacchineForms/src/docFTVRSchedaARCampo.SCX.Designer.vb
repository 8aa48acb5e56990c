<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProVRSchedaARCampoSCX
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmPro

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
        Me.components = New System.ComponentModel.Container()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panCI = New System.Windows.Forms.TableLayoutPanel()
        Me.comFormato = New System.Windows.Forms.ComboBox()
        Me.labFormato = New System.Windows.Forms.Label()
        Me.comTipo = New System.Windows.Forms.ComboBox()
        Me.labTipo = New System.Windows.Forms.Label()
        Me.labOrdine = New System.Windows.Forms.Label()
        Me.comStato = New System.Windows.Forms.ComboBox()
        Me.txtOrdine = New System.Windows.Forms.TextBox()
        Me.labStato = New System.Windows.Forms.Label()
        Me.txtTitolo = New System.Windows.Forms.TextBox()
        Me.labTitolo = New System.Windows.Forms.Label()
        Me.fraDS = New System.Windows.Forms.GroupBox()
        Me.panDS = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleTipo = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleFormato = New System.Windows.Forms.BindingSource(Me.components)
        Me.labValore = New System.Windows.Forms.Label()
        Me.txtValore = New System.Windows.Forms.TextBox()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panCI.SuspendLayout()
        Me.fraDS.SuspendLayout()
        Me.panDS.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleFormato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIco
        '
        Me.picIco.Size = New System.Drawing.Size(45, 73)
        '
        'panTitolo
        '
        Me.panTitolo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panTitolo.Size = New System.Drawing.Size(899, 73)
        '
        'labJunk
        '
        Me.labJunk.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labJunk.Size = New System.Drawing.Size(854, 73)
        Me.labJunk.Text = "Proprietà del campo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Scheda ""Generale"": tipo e descrizione " & _
    "del campo dello schema."
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 73)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(899, 688)
        Me.panMain.TabIndex = 7
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(8, 10)
        Me.T1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(883, 668)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panCI)
        Me.P1.Location = New System.Drawing.Point(4, 30)
        Me.P1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(875, 634)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Generale"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panCI
        '
        Me.panCI.ColumnCount = 4
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panCI.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panCI.Controls.Add(Me.comFormato, 3, 2)
        Me.panCI.Controls.Add(Me.labFormato, 2, 2)
        Me.panCI.Controls.Add(Me.comTipo, 1, 2)
        Me.panCI.Controls.Add(Me.labTipo, 0, 2)
        Me.panCI.Controls.Add(Me.labOrdine, 2, 1)
        Me.panCI.Controls.Add(Me.comStato, 1, 1)
        Me.panCI.Controls.Add(Me.txtOrdine, 3, 1)
        Me.panCI.Controls.Add(Me.labStato, 0, 1)
        Me.panCI.Controls.Add(Me.txtTitolo, 1, 0)
        Me.panCI.Controls.Add(Me.labTitolo, 0, 0)
        Me.panCI.Controls.Add(Me.fraDS, 0, 3)
        Me.panCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCI.Location = New System.Drawing.Point(0, 0)
        Me.panCI.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panCI.Name = "panCI"
        Me.panCI.RowCount = 4
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panCI.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panCI.Size = New System.Drawing.Size(875, 634)
        Me.panCI.TabIndex = 0
        '
        'comFormato
        '
        Me.comFormato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comFormato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comFormato.FormattingEnabled = True
        Me.comFormato.ItemHeight = 21
        Me.comFormato.Location = New System.Drawing.Point(518, 81)
        Me.comFormato.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.comFormato.Name = "comFormato"
        Me.hlpProv.SetShowHelp(Me.comFormato, True)
        Me.comFormato.Size = New System.Drawing.Size(353, 29)
        Me.comFormato.TabIndex = 13
        Me.comFormato.Tag = "Formato"
        '
        'labFormato
        '
        Me.labFormato.AutoSize = True
        Me.labFormato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labFormato.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labFormato.Location = New System.Drawing.Point(432, 76)
        Me.labFormato.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labFormato.Name = "labFormato"
        Me.hlpProv.SetShowHelp(Me.labFormato, True)
        Me.labFormato.Size = New System.Drawing.Size(78, 39)
        Me.labFormato.TabIndex = 12
        Me.labFormato.Text = "Formato:"
        Me.labFormato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comTipo
        '
        Me.comTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTipo.FormattingEnabled = True
        Me.comTipo.ItemHeight = 21
        Me.comTipo.Location = New System.Drawing.Point(71, 81)
        Me.comTipo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.comTipo.Name = "comTipo"
        Me.hlpProv.SetShowHelp(Me.comTipo, True)
        Me.comTipo.Size = New System.Drawing.Size(353, 29)
        Me.comTipo.TabIndex = 11
        Me.comTipo.Tag = "Tipo"
        '
        'labTipo
        '
        Me.labTipo.AutoSize = True
        Me.labTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTipo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTipo.Location = New System.Drawing.Point(4, 76)
        Me.labTipo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTipo.Name = "labTipo"
        Me.hlpProv.SetShowHelp(Me.labTipo, True)
        Me.labTipo.Size = New System.Drawing.Size(59, 39)
        Me.labTipo.TabIndex = 10
        Me.labTipo.Text = "Tipo:"
        Me.labTipo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labOrdine
        '
        Me.labOrdine.AutoSize = True
        Me.labOrdine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labOrdine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labOrdine.Location = New System.Drawing.Point(432, 37)
        Me.labOrdine.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labOrdine.Name = "labOrdine"
        Me.hlpProv.SetShowHelp(Me.labOrdine, True)
        Me.labOrdine.Size = New System.Drawing.Size(78, 39)
        Me.labOrdine.TabIndex = 9
        Me.labOrdine.Text = "Ordine:"
        Me.labOrdine.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comStato
        '
        Me.comStato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.comStato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comStato.FormattingEnabled = True
        Me.comStato.ItemHeight = 21
        Me.comStato.Location = New System.Drawing.Point(71, 42)
        Me.comStato.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.comStato.Name = "comStato"
        Me.hlpProv.SetShowHelp(Me.comStato, True)
        Me.comStato.Size = New System.Drawing.Size(353, 29)
        Me.comStato.TabIndex = 5
        Me.comStato.Tag = "Stato"
        '
        'txtOrdine
        '
        Me.txtOrdine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOrdine.Location = New System.Drawing.Point(518, 42)
        Me.txtOrdine.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtOrdine.MaxLength = 2
        Me.txtOrdine.Name = "txtOrdine"
        Me.hlpProv.SetShowHelp(Me.txtOrdine, True)
        Me.txtOrdine.Size = New System.Drawing.Size(353, 27)
        Me.txtOrdine.TabIndex = 4
        Me.txtOrdine.Tag = "Ordine"
        '
        'labStato
        '
        Me.labStato.AutoSize = True
        Me.labStato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labStato.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labStato.Location = New System.Drawing.Point(4, 37)
        Me.labStato.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labStato.Name = "labStato"
        Me.hlpProv.SetShowHelp(Me.labStato, True)
        Me.labStato.Size = New System.Drawing.Size(59, 39)
        Me.labStato.TabIndex = 3
        Me.labStato.Text = "Stato:"
        Me.labStato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitolo
        '
        Me.panCI.SetColumnSpan(Me.txtTitolo, 3)
        Me.txtTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTitolo.Location = New System.Drawing.Point(71, 5)
        Me.txtTitolo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtTitolo.MaxLength = 512
        Me.txtTitolo.Name = "txtTitolo"
        Me.hlpProv.SetShowHelp(Me.txtTitolo, True)
        Me.txtTitolo.Size = New System.Drawing.Size(800, 27)
        Me.txtTitolo.TabIndex = 2
        Me.txtTitolo.Tag = "Titolo"
        '
        'labTitolo
        '
        Me.labTitolo.AutoSize = True
        Me.labTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTitolo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labTitolo.Location = New System.Drawing.Point(4, 0)
        Me.labTitolo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labTitolo.Name = "labTitolo"
        Me.hlpProv.SetShowHelp(Me.labTitolo, True)
        Me.labTitolo.Size = New System.Drawing.Size(59, 37)
        Me.labTitolo.TabIndex = 1
        Me.labTitolo.Text = "Nome:"
        Me.labTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fraDS
        '
        Me.panCI.SetColumnSpan(Me.fraDS, 4)
        Me.fraDS.Controls.Add(Me.panDS)
        Me.fraDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraDS.Location = New System.Drawing.Point(4, 120)
        Me.fraDS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraDS.Name = "fraDS"
        Me.fraDS.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.fraDS.Size = New System.Drawing.Size(867, 509)
        Me.fraDS.TabIndex = 14
        Me.fraDS.TabStop = False
        Me.fraDS.Text = " Suggerimento "
        '
        'panDS
        '
        Me.panDS.ColumnCount = 1
        Me.panDS.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panDS.Controls.Add(Me.txtDS, 0, 1)
        Me.panDS.Controls.Add(Me.labDS, 0, 0)
        Me.panDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDS.Location = New System.Drawing.Point(4, 25)
        Me.panDS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panDS.Name = "panDS"
        Me.panDS.RowCount = 2
        Me.panDS.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panDS.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panDS.Size = New System.Drawing.Size(859, 479)
        Me.panDS.TabIndex = 0
        '
        'txtDS
        '
        Me.txtDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDS.Location = New System.Drawing.Point(4, 31)
        Me.txtDS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDS.Multiline = True
        Me.txtDS.Name = "txtDS"
        Me.txtDS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.hlpProv.SetShowHelp(Me.txtDS, True)
        Me.txtDS.Size = New System.Drawing.Size(851, 443)
        Me.txtDS.TabIndex = 5
        Me.txtDS.Tag = "DS"
        '
        'labDS
        '
        Me.labDS.AutoSize = True
        Me.labDS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labDS.Location = New System.Drawing.Point(4, 0)
        Me.labDS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDS.Name = "labDS"
        Me.labDS.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labDS, True)
        Me.labDS.Size = New System.Drawing.Size(851, 26)
        Me.labDS.TabIndex = 2
        Me.labDS.Text = "Eventuale suggerimento da mostrare come tooltip:"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.txtValore)
        Me.P2.Controls.Add(Me.labValore)
        Me.P2.Location = New System.Drawing.Point(4, 30)
        Me.P2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P2.Size = New System.Drawing.Size(875, 634)
        Me.P2.TabIndex = 1
        Me.P2.Text = "Valore predefinito"
        Me.P2.UseVisualStyleBackColor = True
        '
        'P3
        '
        Me.P3.Location = New System.Drawing.Point(4, 30)
        Me.P3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.P3.Size = New System.Drawing.Size(875, 634)
        Me.P3.TabIndex = 2
        Me.P3.Text = "Statistiche"
        Me.P3.UseVisualStyleBackColor = True
        '
        'bsLocaleStato
        '
        '
        'bsLocaleTipo
        '
        '
        'bsLocaleFormato
        '
        '
        'labValore
        '
        Me.labValore.AutoSize = True
        Me.labValore.Dock = System.Windows.Forms.DockStyle.Top
        Me.labValore.Location = New System.Drawing.Point(4, 5)
        Me.labValore.Name = "labValore"
        Me.labValore.Size = New System.Drawing.Size(223, 21)
        Me.labValore.TabIndex = 0
        Me.labValore.Text = "Eventuale valore predefinito:"
        '
        'txtValore
        '
        Me.txtValore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtValore.Location = New System.Drawing.Point(4, 26)
        Me.txtValore.Multiline = True
        Me.txtValore.Name = "txtValore"
        Me.txtValore.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtValore.Size = New System.Drawing.Size(867, 603)
        Me.txtValore.TabIndex = 1
        Me.txtValore.Tag = "Valore"
        '
        'frmProVRSchedaARCampoSCX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1041, 761)
        Me.Controls.Add(Me.panMain)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(1054, 789)
        Me.Name = "frmProVRSchedaARCampoSCX"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmProVRSchedaARCampoSCX"
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panCI.ResumeLayout(False)
        Me.panCI.PerformLayout()
        Me.fraDS.ResumeLayout(False)
        Me.panDS.ResumeLayout(False)
        Me.panDS.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleFormato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents panCI As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labTitolo As System.Windows.Forms.Label
    Friend WithEvents txtTitolo As System.Windows.Forms.TextBox
    Friend WithEvents labStato As System.Windows.Forms.Label
    Friend WithEvents txtOrdine As System.Windows.Forms.TextBox
    Friend WithEvents comStato As New System.Windows.Forms.ComboBox
    Friend WithEvents labOrdine As System.Windows.Forms.Label
    Friend WithEvents comTipo As System.Windows.Forms.ComboBox
    Friend WithEvents labTipo As System.Windows.Forms.Label
    Friend WithEvents comFormato As System.Windows.Forms.ComboBox
    Friend WithEvents labFormato As System.Windows.Forms.Label
    Friend WithEvents fraDS As System.Windows.Forms.GroupBox
    Friend WithEvents panDS As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents bsLocaleStato As System.Windows.Forms.BindingSource
    Friend WithEvents bsLocaleTipo As System.Windows.Forms.BindingSource
    Friend WithEvents bsLocaleFormato As System.Windows.Forms.BindingSource
    Friend WithEvents txtValore As System.Windows.Forms.TextBox
    Friend WithEvents labValore As System.Windows.Forms.Label
End Class
