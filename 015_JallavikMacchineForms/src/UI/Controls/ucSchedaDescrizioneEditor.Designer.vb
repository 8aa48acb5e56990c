Namespace UI.Controls

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ucSchedaDescrizioneEditor
        Inherits System.Windows.Forms.UserControl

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
            Me.panMain = New System.Windows.Forms.TableLayoutPanel
            Me.picIcona = New System.Windows.Forms.PictureBox
            Me.labScheda = New System.Windows.Forms.Label
            Me.panEditor = New System.Windows.Forms.Panel
            Me.panMain.SuspendLayout()
            CType(Me.picIcona, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'panMain
            '
            Me.panMain.ColumnCount = 2
            Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
            Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panMain.Controls.Add(Me.labScheda, 0, 1)
            Me.panMain.Controls.Add(Me.picIcona, 0, 0)
            Me.panMain.Controls.Add(Me.panEditor, 1, 0)
            Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panMain.Location = New System.Drawing.Point(0, 0)
            Me.panMain.Name = "panMain"
            Me.panMain.RowCount = 3
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
            Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panMain.Size = New System.Drawing.Size(406, 278)
            Me.panMain.TabIndex = 0
            '
            'picIcona
            '
            Me.picIcona.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
            Me.picIcona.Dock = System.Windows.Forms.DockStyle.Fill
            Me.picIcona.Image = My.Resources.Resources.ReqApp000s48
            Me.picIcona.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.picIcona.Location = New System.Drawing.Point(3, 3)
            Me.picIcona.MaximumSize = New System.Drawing.Size(66, 52)
            Me.picIcona.MinimumSize = New System.Drawing.Size(52, 52)
            Me.picIcona.Name = "picIcona"
            Me.picIcona.Size = New System.Drawing.Size(58, 52)
            Me.picIcona.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
            Me.picIcona.TabIndex = 1
            Me.picIcona.TabStop = False
            '
            'labScheda
            '
            Me.labScheda.Dock = System.Windows.Forms.DockStyle.Fill
            Me.labScheda.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.labScheda.Location = New System.Drawing.Point(3, 58)
            Me.labScheda.Name = "labScheda"
            Me.labScheda.Size = New System.Drawing.Size(58, 29)
            Me.labScheda.TabIndex = 2
            Me.labScheda.Text = "Scheda"
            Me.labScheda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'panEditor
            '
            Me.panEditor.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panEditor.Location = New System.Drawing.Point(67, 3)
            Me.panEditor.Name = "panEditor"
            Me.panMain.SetRowSpan(Me.panEditor, 3)
            Me.panEditor.Size = New System.Drawing.Size(336, 272)
            Me.panEditor.TabIndex = 3
            '
            'ucSchedaDescrizioneEditor
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.SystemColors.Window
            Me.Controls.Add(Me.panMain)
            Me.Name = "ucSchedaDescrizioneEditor"
            Me.Size = New System.Drawing.Size(406, 278)
            Me.panMain.ResumeLayout(False)
            CType(Me.picIcona, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents picIcona As System.Windows.Forms.PictureBox
        Friend WithEvents labScheda As System.Windows.Forms.Label
        Friend WithEvents panEditor As System.Windows.Forms.Panel

    End Class

End Namespace
