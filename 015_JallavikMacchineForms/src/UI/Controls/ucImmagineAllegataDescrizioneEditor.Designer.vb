Namespace UI.Controls

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ucImmagineAllegataDescrizioneEditor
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
            Me.panPreview = New System.Windows.Forms.TableLayoutPanel
            Me.panScroller = New System.Windows.Forms.Panel
            Me.picAllegato = New System.Windows.Forms.PictureBox
            Me.T1 = New Jallavik.Framework.UI.Tabs.TabStrip
            Me.P0 = New Jallavik.Framework.UI.Tabs.TabStripButton
            Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton
            Me.barDS = New System.Windows.Forms.ToolStrip
            Me.panPreview.SuspendLayout()
            Me.panScroller.SuspendLayout()
            CType(Me.picAllegato, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.T1.SuspendLayout()
            Me.SuspendLayout()
            '
            'panPreview
            '
            Me.panPreview.ColumnCount = 1
            Me.panPreview.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panPreview.Controls.Add(Me.panScroller, 0, 0)
            Me.panPreview.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panPreview.Location = New System.Drawing.Point(0, 25)
            Me.panPreview.Name = "panPreview"
            Me.panPreview.RowCount = 1
            Me.panPreview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            Me.panPreview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
            Me.panPreview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 250.0!))
            Me.panPreview.Size = New System.Drawing.Size(400, 250)
            Me.panPreview.TabIndex = 9
            '
            'panScroller
            '
            Me.panScroller.AutoScroll = True
            Me.panScroller.Controls.Add(Me.picAllegato)
            Me.panScroller.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panScroller.Location = New System.Drawing.Point(0, 0)
            Me.panScroller.Margin = New System.Windows.Forms.Padding(0)
            Me.panScroller.Name = "panScroller"
            Me.panScroller.Size = New System.Drawing.Size(400, 250)
            Me.panScroller.TabIndex = 2
            '
            'picAllegato
            '
            Me.picAllegato.Location = New System.Drawing.Point(0, 0)
            Me.picAllegato.Name = "picAllegato"
            Me.picAllegato.Size = New System.Drawing.Size(10, 10)
            Me.picAllegato.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            Me.picAllegato.TabIndex = 0
            Me.picAllegato.TabStop = False
            '
            'T1
            '
            Me.T1.AutoSize = False
            Me.T1.FlipButtons = False
            Me.T1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
            Me.T1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0, Me.P1})
            Me.T1.Location = New System.Drawing.Point(0, 0)
            Me.T1.Name = "T1"
            Me.T1.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
            Me.T1.SelectedTab = Me.P0
            Me.T1.Size = New System.Drawing.Size(400, 25)
            Me.T1.TabIndex = 12
            Me.T1.Text = "Filtro cartelli"
            Me.T1.UseVisualStyles = True
            '
            'P0
            '
            Me.P0.Checked = True
            Me.P0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
            Me.P0.ForeColor = System.Drawing.SystemColors.ControlText
            Me.P0.HotTextColor = System.Drawing.SystemColors.ControlText
            Me.P0.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.P0.IsSelected = True
            Me.P0.Margin = New System.Windows.Forms.Padding(0)
            Me.P0.Name = "P0"
            Me.P0.Padding = New System.Windows.Forms.Padding(0)
            Me.P0.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
            Me.P0.SelectedTextColor = System.Drawing.SystemColors.ControlText
            Me.P0.Size = New System.Drawing.Size(67, 25)
            Me.P0.Text = "Anteprima"
            Me.P0.ToolTipText = "Mostra un'anteprima dell'immagine in piccole dimensioni"
            '
            'P1
            '
            Me.P1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
            Me.P1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
            Me.P1.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.P1.IsSelected = False
            Me.P1.Margin = New System.Windows.Forms.Padding(0)
            Me.P1.Name = "P1"
            Me.P1.Padding = New System.Windows.Forms.Padding(0)
            Me.P1.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
            Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
            Me.P1.Size = New System.Drawing.Size(73, 25)
            Me.P1.Text = "Formato A4"
            Me.P1.ToolTipText = "Mostra l'immagine grande da stampare sul report immagini"
            '
            'barDS
            '
            Me.barDS.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.barDS.Location = New System.Drawing.Point(0, 275)
            Me.barDS.Name = "barDS"
            Me.barDS.Size = New System.Drawing.Size(400, 25)
            Me.barDS.TabIndex = 13
            Me.barDS.Text = "Didascalia"
            '
            'ucImmagineAllegataDescrizioneEditor
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.panPreview)
            Me.Controls.Add(Me.barDS)
            Me.Controls.Add(Me.T1)
            Me.Name = "ucImmagineAllegataDescrizioneEditor"
            Me.Size = New System.Drawing.Size(400, 300)
            Me.panPreview.ResumeLayout(False)
            Me.panScroller.ResumeLayout(False)
            Me.panScroller.PerformLayout()
            CType(Me.picAllegato, System.ComponentModel.ISupportInitialize).EndInit()
            Me.T1.ResumeLayout(False)
            Me.T1.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Friend WithEvents panPreview As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents T1 As Jallavik.Framework.UI.Tabs.TabStrip
        Friend WithEvents P0 As Jallavik.Framework.UI.Tabs.TabStripButton
        Friend WithEvents P1 As Jallavik.Framework.UI.Tabs.TabStripButton
        Friend WithEvents panScroller As System.Windows.Forms.Panel
        Friend WithEvents picAllegato As System.Windows.Forms.PictureBox
        Friend WithEvents barDS As System.Windows.Forms.ToolStrip

    End Class

End Namespace
