Namespace Core.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucIndirizzi(Of TEntityParent As Jallavik.Framework.Data.Entities.EntityBase)
    Inherits UserControl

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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        barIndirizzi = New Jallavik.Framework.UI.Tabs.TabStrip()
        panIndirizzo = New System.Windows.Forms.TableLayoutPanel()
        labIndirizzo = New System.Windows.Forms.Label()
        txtIndirizzo = New System.Windows.Forms.TextBox()
        labCitta = New System.Windows.Forms.Label()
        txtCitta = New System.Windows.Forms.TextBox()
        labCap = New System.Windows.Forms.Label()
        txtCap = New System.Windows.Forms.TextBox()
        labProvincia = New System.Windows.Forms.Label()
        txtProvincia = New System.Windows.Forms.TextBox()
        labNazione = New System.Windows.Forms.Label()
        txtNazione = New System.Windows.Forms.TextBox()
        panIndirizzo.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' barIndirizzi
        ' 
        barIndirizzi.FlipButtons = False
        barIndirizzi.GripStyle = ToolStripGripStyle.Hidden
        barIndirizzi.Location = New System.Drawing.Point(0, 0)
        barIndirizzi.Name = "barIndirizzi"
        barIndirizzi.RenderStyle = ToolStripRenderMode.Professional
        barIndirizzi.SelectedTab = Nothing
        barIndirizzi.Size = New System.Drawing.Size(396, 28)
        barIndirizzi.TabIndex = 0
        barIndirizzi.Text = "Indirizzi"
        barIndirizzi.UseVisualStyles = True
        ' 
        ' panIndirizzo
        ' 
        panIndirizzo.ColumnCount = 6
        panIndirizzo.ColumnStyles.Add(New ColumnStyle())
        panIndirizzo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        panIndirizzo.ColumnStyles.Add(New ColumnStyle())
        panIndirizzo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 30F))
        panIndirizzo.ColumnStyles.Add(New ColumnStyle())
        panIndirizzo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 20F))
        panIndirizzo.Controls.Add(labIndirizzo, 0, 0)
        panIndirizzo.Controls.Add(txtIndirizzo, 1, 0)
        panIndirizzo.Controls.Add(labCitta, 0, 1)
        panIndirizzo.Controls.Add(txtCitta, 1, 1)
        panIndirizzo.Controls.Add(labCap, 2, 1)
        panIndirizzo.Controls.Add(txtCap, 3, 1)
        panIndirizzo.Controls.Add(labProvincia, 4, 1)
        panIndirizzo.Controls.Add(txtProvincia, 5, 1)
        panIndirizzo.Controls.Add(labNazione, 0, 2)
        panIndirizzo.Controls.Add(txtNazione, 1, 2)
        panIndirizzo.Dock = DockStyle.Fill
        panIndirizzo.Location = New System.Drawing.Point(0, 28)
        panIndirizzo.Name = "panIndirizzo"
        panIndirizzo.RowCount = 3
        panIndirizzo.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        panIndirizzo.RowStyles.Add(New RowStyle())
        panIndirizzo.RowStyles.Add(New RowStyle())
        panIndirizzo.Size = New System.Drawing.Size(396, 256)
        panIndirizzo.TabIndex = 1
        ' 
        ' labIndirizzo
        ' 
        labIndirizzo.AutoSize = True
        labIndirizzo.Dock = DockStyle.Fill
        labIndirizzo.Location = New System.Drawing.Point(3, 0)
        labIndirizzo.Name = "labIndirizzo"
        labIndirizzo.Size = New System.Drawing.Size(79, 190)
        labIndirizzo.TabIndex = 0
        labIndirizzo.Text = "Indirizzo:"
        labIndirizzo.TextAlign = System.Drawing.ContentAlignment.TopRight
        ' 
        ' txtIndirizzo
        ' 
        panIndirizzo.SetColumnSpan(txtIndirizzo, 5)
        txtIndirizzo.Dock = DockStyle.Fill
        txtIndirizzo.Location = New System.Drawing.Point(88, 3)
        txtIndirizzo.MaxLength = 512
        txtIndirizzo.Multiline = True
        txtIndirizzo.Name = "txtIndirizzo"
        txtIndirizzo.Size = New System.Drawing.Size(305, 184)
        txtIndirizzo.TabIndex = 1
        txtIndirizzo.Tag = "Indirizzo1"
        ' 
        ' labCitta
        ' 
        labCitta.AutoSize = True
        labCitta.Dock = DockStyle.Fill
        labCitta.Location = New System.Drawing.Point(3, 190)
        labCitta.Name = "labCitta"
        labCitta.Size = New System.Drawing.Size(79, 33)
        labCitta.TabIndex = 2
        labCitta.Tag = ""
        labCitta.Text = "Città:"
        labCitta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' txtCitta
        ' 
        txtCitta.Dock = DockStyle.Fill
        txtCitta.Location = New System.Drawing.Point(88, 193)
        txtCitta.MaxLength = 100
        txtCitta.Name = "txtCitta"
        txtCitta.Size = New System.Drawing.Size(94, 27)
        txtCitta.TabIndex = 3
        txtCitta.Tag = "Citta"
        ' 
        ' labCap
        ' 
        labCap.AutoSize = True
        labCap.Dock = DockStyle.Fill
        labCap.Location = New System.Drawing.Point(188, 190)
        labCap.Name = "labCap"
        labCap.Size = New System.Drawing.Size(46, 33)
        labCap.TabIndex = 4
        labCap.Text = "CAP:"
        labCap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' txtCap
        ' 
        txtCap.Dock = DockStyle.Fill
        txtCap.Location = New System.Drawing.Point(240, 193)
        txtCap.MaxLength = 10
        txtCap.Name = "txtCap"
        txtCap.Size = New System.Drawing.Size(54, 27)
        txtCap.TabIndex = 5
        txtCap.Tag = "Cap"
        ' 
        ' labProvincia
        ' 
        labProvincia.AutoSize = True
        labProvincia.Dock = DockStyle.Fill
        labProvincia.Location = New System.Drawing.Point(300, 190)
        labProvincia.Name = "labProvincia"
        labProvincia.Size = New System.Drawing.Size(53, 33)
        labProvincia.TabIndex = 6
        labProvincia.Text = "Prov.:"
        labProvincia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' txtProvincia
        ' 
        txtProvincia.Dock = DockStyle.Fill
        txtProvincia.Location = New System.Drawing.Point(359, 193)
        txtProvincia.MaxLength = 4
        txtProvincia.Name = "txtProvincia"
        txtProvincia.Size = New System.Drawing.Size(34, 27)
        txtProvincia.TabIndex = 7
        txtProvincia.Tag = "Provincia"
        ' 
        ' labNazione
        ' 
        labNazione.AutoSize = True
        labNazione.Dock = DockStyle.Fill
        labNazione.Location = New System.Drawing.Point(3, 223)
        labNazione.Name = "labNazione"
        labNazione.Size = New System.Drawing.Size(79, 33)
        labNazione.TabIndex = 8
        labNazione.Text = "Nazione:"
        labNazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' txtNazione
        ' 
        panIndirizzo.SetColumnSpan(txtNazione, 5)
        txtNazione.Dock = DockStyle.Fill
        txtNazione.Location = New System.Drawing.Point(88, 226)
        txtNazione.MaxLength = 100
        txtNazione.Name = "txtNazione"
        txtNazione.Size = New System.Drawing.Size(305, 27)
        txtNazione.TabIndex = 9
        txtNazione.Tag = "Nazione"
        ' 
        ' ucIndirizzi
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(9F, 21F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(panIndirizzo)
        Controls.Add(barIndirizzi)
        Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Name = "ucIndirizzi"
        Size = New System.Drawing.Size(396, 284)
        panIndirizzo.ResumeLayout(False)
        panIndirizzo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents barIndirizzi As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents panIndirizzo As TableLayoutPanel
    Friend WithEvents labIndirizzo As Label
    Friend WithEvents txtIndirizzo As TextBox
    Friend WithEvents labCitta As Label
    Friend WithEvents txtCitta As TextBox
    Friend WithEvents labCap As Label
    Friend WithEvents txtCap As TextBox
    Friend WithEvents labProvincia As Label
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents labNazione As Label
    Friend WithEvents txtNazione As TextBox
End Class
End Namespace
