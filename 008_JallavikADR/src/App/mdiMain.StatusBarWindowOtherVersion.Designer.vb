Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    ''' <summary>
    ''' Implementazione attesa IDisposable:
    ''' Esegue il Dispose delle risorse utilizzate sia in managed
    ''' che unmanaged
    ''' </summary>
    ''' <param name="disposing">TRUE per il rilascio delle risorse managed e unmanaged di tutti gli oggetti riferiti.
    ''' FALSE per il rilascio delle sole risorse unmanaged</param>
    ''' <remarks>ALERT: È FONDAMENTALE chiamare MyBase.Dispose per il corretto funzionamento della classe.
    ''' QUESTO IMPATTA SULLA CORRETTA GESTIONE DELLA MEMORIA E DI RI-AVVIO DELL'APPLICAZIONE.</remarks>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                Me.objBuyImageCache = Nothing
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMain))
        Me.sbrMain = New System.Windows.Forms.StatusStrip()
        Me.pnlTasto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.buBuy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlCaps = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlIns = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.panProBar = New System.Windows.Forms.Panel()
        Me.timUpd = New System.Windows.Forms.Timer(Me.components)
        Me.timKeyMon = New System.Windows.Forms.Timer(Me.components)
        Me.pnlExpired = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panProText = New System.Windows.Forms.Panel()
        Me.sbrMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'sbrMain
        '
        Me.sbrMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.sbrMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pnlTasto, Me.buBuy, Me.pnlCaps, Me.pnlIns, Me.pnlDate, Me.pnlExpired})
        Me.sbrMain.Location = New System.Drawing.Point(0, 776)
        Me.sbrMain.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.sbrMain.Name = "sbrMain"
        Me.sbrMain.Size = New System.Drawing.Size(1674, 27)
        Me.sbrMain.TabIndex = 2
        Me.sbrMain.Text = "sbrMain"
        '
        'pnlTasto
        '
        Me.pnlTasto.AutoSize = False
        Me.pnlTasto.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.pnlTasto.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.pnlTasto.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlTasto.Name = "pnlTasto"
        Me.pnlTasto.Size = New System.Drawing.Size(338, 22)
        Me.pnlTasto.Spring = True
        Me.pnlTasto.Text = "Pronto"
        Me.pnlTasto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'buBuy
        '
        Me.buBuy.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.buBuy.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.buBuy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buBuy.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.buBuy.Name = "buBuy"
        Me.buBuy.Size = New System.Drawing.Size(32, 22)
        Me.buBuy.Text = "Butt&on1"
        '
        'pnlCaps
        '
        Me.pnlCaps.AutoSize = False
        Me.pnlCaps.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.pnlCaps.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.pnlCaps.Name = "pnlCaps"
        Me.pnlCaps.Size = New System.Drawing.Size(50, 22)
        Me.pnlCaps.Text = "CAPS"
        Me.pnlCaps.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlIns
        '
        Me.pnlIns.AutoSize = False
        Me.pnlIns.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.pnlIns.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.pnlIns.Name = "pnlIns"
        Me.pnlIns.Size = New System.Drawing.Size(30, 22)
        Me.pnlIns.Text = "INS"
        Me.pnlIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDate
        '
        Me.pnlDate.AutoSize = False
        Me.pnlDate.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.pnlDate.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Size = New System.Drawing.Size(115, 22)
        Me.pnlDate.Text = "2008-10-10 00:00"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'panProBar
        '
        Me.panProBar.BackColor = System.Drawing.SystemColors.Window
        Me.panProBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.panProBar.Location = New System.Drawing.Point(1417, 0)
        Me.panProBar.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.panProBar.Name = "panProBar"
        Me.panProBar.Size = New System.Drawing.Size(8, 776)
        Me.panProBar.TabIndex = 4
        Me.panProBar.Visible = False
        '
        'timUpd
        '
        '
        'timKeyMon
        '
        '
        'pnlExpired
        '
        Me.pnlExpired.AutoSize = False
        Me.pnlExpired.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.pnlExpired.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.pnlExpired.ForeColor = System.Drawing.Color.Red
        Me.pnlExpired.Name = "pnlExpired"
        Me.pnlExpired.Size = New System.Drawing.Size(330, 22)
        Me.pnlExpired.Spring = True
        Me.pnlExpired.Text = "DEMOSCADUTO"
        Me.pnlExpired.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panProText
        '
        Me.panProText.BackColor = System.Drawing.SystemColors.Window
        Me.panProText.Dock = System.Windows.Forms.DockStyle.Left
        Me.panProText.Location = New System.Drawing.Point(1425, 0)
        Me.panProText.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.panProText.Name = "panProText"
        Me.panProText.Size = New System.Drawing.Size(8, 776)
        Me.panProText.TabIndex = 5
        Me.panProText.Visible = False
        '
        'mdiMain
        '
        Me.ClientSize = New System.Drawing.Size(1674, 803)
        Me.Controls.Add(Me.panProText)
        Me.Controls.Add(Me.panProBar)
        Me.Controls.Add(Me.sbrMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.Name = "mdiMain"
        Me.sbrMain.ResumeLayout(False)
        Me.sbrMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents sbrMain As System.Windows.Forms.StatusStrip
    Private WithEvents pnlTasto As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents pnlCaps As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents pnlIns As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents pnlDate As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Private WithEvents panProBar As System.Windows.Forms.Panel
    Private WithEvents timUpd As System.Windows.Forms.Timer
    Private WithEvents buBuy As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents timKeyMon As System.Windows.Forms.Timer
    Private WithEvents pnlExpired As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents panProText As System.Windows.Forms.Panel

End Class
End Namespace
