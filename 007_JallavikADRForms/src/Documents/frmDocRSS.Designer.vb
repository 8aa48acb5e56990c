Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocRSS
    Inherits Framework.UI.FormManager.Forms.frmDoc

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.panTitoloNews = New System.Windows.Forms.TableLayoutPanel()
        Me.linkSito = New System.Windows.Forms.LinkLabel()
        Me.labDescription = New System.Windows.Forms.Label()
        Me.grdNews = New System.Windows.Forms.DataGridView()
        Me.colIcona = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colPubDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTitolo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLink = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.uHeaderPage = New Jallavik.Framework.UI.ucHeaderPanel()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitoloNews.SuspendLayout()
        CType(Me.grdNews, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uHeaderPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitoloNews
        '
        Me.panTitoloNews.ColumnCount = 3
        Me.panTitoloNews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panTitoloNews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panTitoloNews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panTitoloNews.Controls.Add(Me.linkSito, 2, 0)
        Me.panTitoloNews.Controls.Add(Me.labDescription, 1, 0)
        Me.panTitoloNews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTitoloNews.Location = New System.Drawing.Point(0, 0)
        Me.panTitoloNews.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panTitoloNews.Name = "panTitoloNews"
        Me.panTitoloNews.RowCount = 1
        Me.panTitoloNews.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panTitoloNews.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panTitoloNews.Size = New System.Drawing.Size(934, 32)
        Me.panTitoloNews.TabIndex = 4
        '
        'linkSito
        '
        Me.linkSito.AutoSize = True
        Me.linkSito.BackColor = System.Drawing.Color.Transparent
        Me.linkSito.Dock = System.Windows.Forms.DockStyle.Fill
        Me.linkSito.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.linkSito.Location = New System.Drawing.Point(892, 0)
        Me.linkSito.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.linkSito.Name = "linkSito"
        Me.linkSito.Size = New System.Drawing.Size(38, 32)
        Me.linkSito.TabIndex = 3
        Me.linkSito.TabStop = True
        Me.linkSito.Text = "Sito"
        Me.linkSito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labDescription
        '
        Me.labDescription.AutoSize = True
        Me.labDescription.BackColor = System.Drawing.Color.Transparent
        Me.labDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labDescription.Location = New System.Drawing.Point(4, 0)
        Me.labDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.labDescription.Name = "labDescription"
        Me.labDescription.Size = New System.Drawing.Size(880, 32)
        Me.labDescription.TabIndex = 2
        Me.labDescription.Text = "Attendere mentre il programma carica le notizie da Internet..."
        Me.labDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdNews
        '
        Me.grdNews.AllowUserToAddRows = False
        Me.grdNews.AllowUserToDeleteRows = False
        Me.grdNews.AllowUserToResizeRows = False
        Me.grdNews.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdNews.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdNews.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdNews.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIcona, Me.colPubDate, Me.colTitolo, Me.colLink})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdNews.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdNews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdNews.GridColor = System.Drawing.SystemColors.Control
        Me.grdNews.Location = New System.Drawing.Point(0, 129)
        Me.grdNews.Margin = New System.Windows.Forms.Padding(0)
        Me.grdNews.MultiSelect = False
        Me.grdNews.Name = "grdNews"
        Me.grdNews.ReadOnly = True
        Me.grdNews.RowHeadersVisible = False
        Me.grdNews.RowTemplate.Height = 32
        Me.grdNews.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdNews.ShowCellErrors = False
        Me.grdNews.ShowEditingIcon = False
        Me.grdNews.ShowRowErrors = False
        Me.grdNews.Size = New System.Drawing.Size(936, 561)
        Me.grdNews.TabIndex = 6
        '
        'colIcona
        '
        Me.colIcona.HeaderText = ""
        Me.colIcona.MinimumWidth = 28
        Me.colIcona.Name = "colIcona"
        Me.colIcona.ReadOnly = True
        Me.colIcona.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIcona.Width = 28
        '
        'colPubDate
        '
        Me.colPubDate.HeaderText = "Data"
        Me.colPubDate.MinimumWidth = 130
        Me.colPubDate.Name = "colPubDate"
        Me.colPubDate.ReadOnly = True
        Me.colPubDate.Width = 130
        '
        'colTitolo
        '
        Me.colTitolo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colTitolo.HeaderText = "Titolo notizia"
        Me.colTitolo.MinimumWidth = 200
        Me.colTitolo.Name = "colTitolo"
        Me.colTitolo.ReadOnly = True
        '
        'colLink
        '
        Me.colLink.HeaderText = "Link"
        Me.colLink.MinimumWidth = 50
        Me.colLink.Name = "colLink"
        Me.colLink.ReadOnly = True
        Me.colLink.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colLink.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colLink.Width = 50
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
        Me.uHeaderPage.Controls.Add(Me.panTitoloNews)
        Me.uHeaderPage.Dock = System.Windows.Forms.DockStyle.Top
        Me.uHeaderPage.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.GradientEnd = System.Drawing.SystemColors.Window
        Me.uHeaderPage.GradientStart = System.Drawing.SystemColors.Window
        Me.uHeaderPage.Location = New System.Drawing.Point(0, 49)
        Me.uHeaderPage.Name = "uHeaderPage"
        Me.uHeaderPage.PanelIcon = Nothing
        Me.uHeaderPage.PanelIconImageList = Nothing
        Me.uHeaderPage.PanelIconIndex = 0
        Me.uHeaderPage.PanelIconVisible = True
        Me.uHeaderPage.Size = New System.Drawing.Size(936, 80)
        Me.uHeaderPage.TabIndex = 9
        Me.uHeaderPage.TextAntialias = True
        '
        'frmDocRSS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 712)
        Me.Controls.Add(Me.grdNews)
        Me.Controls.Add(Me.uHeaderPage)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmDocRSS"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocRSS"
        Me.Controls.SetChildIndex(Me.uHeaderPage, 0)
        Me.Controls.SetChildIndex(Me.grdNews, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitoloNews.ResumeLayout(False)
        Me.panTitoloNews.PerformLayout()
        CType(Me.grdNews, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uHeaderPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panTitoloNews As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents linkSito As System.Windows.Forms.LinkLabel
    Friend WithEvents labDescription As System.Windows.Forms.Label
    Friend WithEvents grdNews As System.Windows.Forms.DataGridView
    Friend WithEvents colIcona As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colPubDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTitolo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLink As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents uHeaderPage As Framework.UI.ucHeaderPanel
End Class
End Namespace
