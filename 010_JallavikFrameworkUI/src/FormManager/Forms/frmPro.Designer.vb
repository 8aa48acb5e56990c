Namespace FormManager.Forms
Partial Class frmPro

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Me.buOk = New Button()
        Me.txtHint = New TextBox()
        Me.buHelp = New Button()
        Me.buCancel = New Button()
        Me.panTitolo = New ucHeaderPanel()
        Me.tipError = New ToolTip(Me.components)
        Me.panConsole = New TableLayoutPanel()
        Me.errProv = New ErrorProvider(Me.components)
        Me.hlpProv = New HelpProvider()
        Me.panConsole.SuspendLayout()
        CType(Me.errProv, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'buOk
        '
        Me.buOk.DialogResult = DialogResult.OK
        Me.buOk.Dock = DockStyle.Fill
        Me.buOk.Enabled = False
        Me.buOk.Location = New Drawing.Point(6, 6)
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, True)
        Me.buOk.Size = New Drawing.Size(130, 37)
        Me.buOk.TabIndex = 1
        Me.buOk.Text = "&OK"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'txtHint
        '
        Me.txtHint.BorderStyle = BorderStyle.None
        Me.txtHint.Dock = DockStyle.Fill
        Me.txtHint.Location = New Drawing.Point(6, 92)
        Me.txtHint.Multiline = True
        Me.txtHint.Name = "txtHint"
        Me.txtHint.ReadOnly = True
        Me.txtHint.Size = New Drawing.Size(130, 227)
        Me.txtHint.TabIndex = 4
        Me.txtHint.TabStop = False
        '
        'buHelp
        '
        Me.buHelp.Dock = DockStyle.Fill
        Me.buHelp.ImeMode = ImeMode.NoControl
        Me.buHelp.Location = New Drawing.Point(6, 325)
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, True)
        Me.buHelp.Size = New Drawing.Size(130, 37)
        Me.buHelp.TabIndex = 3
        Me.buHelp.Text = "&Guida"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = DialogResult.Cancel
        Me.buCancel.Dock = DockStyle.Fill
        Me.buCancel.Location = New Drawing.Point(6, 49)
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, True)
        Me.buCancel.Size = New Drawing.Size(130, 37)
        Me.buCancel.TabIndex = 2
        Me.buCancel.Text = "&Annulla"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = Drawing.Color.FromArgb(230, 230, 255)
        Me.panTitolo.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.panTitolo.BorderStyle = BorderStyles.Bottom
        Me.panTitolo.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.panTitolo.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.panTitolo.CaptionFont = New Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.panTitolo.CaptionGradientDirection = Drawing2D.LinearGradientMode.Vertical
        Me.panTitolo.CaptionHeight = 46
        Me.panTitolo.CaptionPosition = CaptionPositions.Left
        Me.panTitolo.CaptionText = ""
        Me.panTitolo.CaptionVisible = True
        Me.panTitolo.Dock = DockStyle.Top
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.GradientDirection = Drawing2D.LinearGradientMode.Vertical
        Me.panTitolo.GradientEnd = System.Drawing.SystemColors.Window
        Me.panTitolo.GradientStart = System.Drawing.SystemColors.Window
        Me.panTitolo.Location = New Drawing.Point(0, 0)
        Me.panTitolo.Name = "panTitolo"
        Me.panTitolo.PanelIcon = Nothing
        Me.panTitolo.PanelIconImageList = Nothing
        Me.panTitolo.PanelIconIndex = 0
        Me.panTitolo.PanelIconVisible = True
        Me.hlpProv.SetShowHelp(Me.panTitolo, True)
        Me.panTitolo.Size = New Drawing.Size(582, 48)
        Me.panTitolo.TabIndex = 6
        Me.panTitolo.TextAntialias = True
        '
        'panConsole
        '
        Me.panConsole.AutoSize = True
        Me.panConsole.ColumnCount = 1
        Me.panConsole.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.txtHint, 0, 2)
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Dock = DockStyle.Right
        Me.panConsole.Location = New Drawing.Point(440, 48)
        Me.panConsole.Name = "panConsole"
        Me.panConsole.Padding = New Padding(3)
        Me.panConsole.RowCount = 4
        Me.panConsole.RowStyles.Add(New RowStyle())
        Me.panConsole.RowStyles.Add(New RowStyle())
        Me.panConsole.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        Me.panConsole.RowStyles.Add(New RowStyle())
        Me.hlpProv.SetShowHelp(Me.panConsole, True)
        Me.panConsole.Size = New Drawing.Size(142, 368)
        Me.panConsole.TabIndex = 2
        '
        'errProv
        '
        Me.errProv.ContainerControl = Me
        '
        'frmPro
        '
        Me.AcceptButton = Me.buOk
        Me.AutoScaleDimensions = New Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.ClientSize = New Drawing.Size(582, 416)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.Font = New Drawing.Font("Tahoma", 8.25!)
        Me.MinimumSize = New Drawing.Size(598, 455)
        Me.Name = "frmPro"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "frmPro"
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        CType(Me.errProv, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents buOk As Button
    Friend WithEvents txtHint As TextBox
    Friend WithEvents buHelp As Button
    Friend WithEvents buCancel As Button
    Protected Friend WithEvents panTitolo As ucHeaderPanel
    Friend WithEvents tipError As ToolTip
    Friend WithEvents panConsole As TableLayoutPanel
    Protected Friend WithEvents errProv As ErrorProvider
    Protected Friend WithEvents hlpProv As HelpProvider

End Class
End Namespace
