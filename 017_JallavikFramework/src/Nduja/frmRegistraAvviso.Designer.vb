Namespace Jallavik.Framework.Nduja

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmRegistraAvviso
        Inherits System.Windows.Forms.Form

        Friend WithEvents panTitolo As System.Windows.Forms.Panel
        Friend WithEvents labJunk As System.Windows.Forms.Label
        Friend WithEvents picIco As System.Windows.Forms.PictureBox
        Friend WithEvents panMessage As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents labNomeProdotto As System.Windows.Forms.Label
        Friend WithEvents labInfo2 As System.Windows.Forms.Label
        Friend WithEvents labLink2 As System.Windows.Forms.LinkLabel
        Friend WithEvents labLink3 As System.Windows.Forms.LinkLabel
        Friend WithEvents labLink4 As System.Windows.Forms.LinkLabel
        Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
        Friend WithEvents buCancel As System.Windows.Forms.Button
        Friend WithEvents buBuy As System.Windows.Forms.Button
        Friend WithEvents labLink1 As System.Windows.Forms.LinkLabel
        Friend WithEvents buOK As System.Windows.Forms.Button
        Friend WithEvents labInfo3 As System.Windows.Forms.Label
        Friend WithEvents labMessage As Jallavik.Framework.UI.Html.HtmlPanel
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Clean up the object. 
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    If Not Me.components Is Nothing Then Me.components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        ''' <summary>
        ''' Free type allocation 
        ''' </summary>
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistraAvviso))
            Me.panTitolo = New System.Windows.Forms.Panel
            Me.labJunk = New System.Windows.Forms.Label
            Me.picIco = New System.Windows.Forms.PictureBox
            Me.panMessage = New System.Windows.Forms.TableLayoutPanel
            Me.labMessage = New Jallavik.Framework.UI.Html.HtmlPanel
            Me.labNomeProdotto = New System.Windows.Forms.Label
            Me.labInfo2 = New System.Windows.Forms.Label
            Me.labInfo3 = New System.Windows.Forms.Label
            Me.panConsole = New System.Windows.Forms.TableLayoutPanel
            Me.buOK = New System.Windows.Forms.Button
            Me.buCancel = New System.Windows.Forms.Button
            Me.buBuy = New System.Windows.Forms.Button
            Me.labLink1 = New System.Windows.Forms.LinkLabel
            Me.labLink2 = New System.Windows.Forms.LinkLabel
            Me.labLink3 = New System.Windows.Forms.LinkLabel
            Me.labLink4 = New System.Windows.Forms.LinkLabel
            Me.panTitolo.SuspendLayout()
            CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panMessage.SuspendLayout()
            Me.panConsole.SuspendLayout()
            Me.SuspendLayout()
            '
            'panTitolo
            '
            Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panTitolo.Controls.Add(Me.labJunk)
            Me.panTitolo.Controls.Add(Me.picIco)
            resources.ApplyResources(Me.panTitolo, "panTitolo")
            Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
            Me.panTitolo.Name = "panTitolo"
            '
            'labJunk
            '
            Me.labJunk.BackColor = System.Drawing.Color.Transparent
            resources.ApplyResources(Me.labJunk, "labJunk")
            Me.labJunk.Name = "labJunk"
            '
            'picIco
            '
            Me.picIco.BackColor = System.Drawing.Color.Transparent
            resources.ApplyResources(Me.picIco, "picIco")
            Me.picIco.Name = "picIco"
            Me.picIco.TabStop = False
            '
            'panMessage
            '
            resources.ApplyResources(Me.panMessage, "panMessage")
            Me.panMessage.Controls.Add(Me.labMessage, 0, 3)
            Me.panMessage.Controls.Add(Me.labNomeProdotto, 0, 0)
            Me.panMessage.Controls.Add(Me.labInfo2, 0, 1)
            Me.panMessage.Controls.Add(Me.labInfo3, 0, 2)
            Me.panMessage.Controls.Add(Me.panConsole, 1, 4)
            Me.panMessage.Controls.Add(Me.labLink1, 0, 5)
            Me.panMessage.Controls.Add(Me.labLink2, 0, 6)
            Me.panMessage.Controls.Add(Me.labLink3, 0, 7)
            Me.panMessage.Controls.Add(Me.labLink4, 0, 8)
            Me.panMessage.ForeColor = System.Drawing.SystemColors.ControlText
            Me.panMessage.Name = "panMessage"
            '
            'labMessage
            '
            resources.ApplyResources(Me.labMessage, "labMessage")
            Me.labMessage.BackColor = System.Drawing.SystemColors.Control
            Me.panMessage.SetColumnSpan(Me.labMessage, 2)
            Me.labMessage.Name = "labMessage"
            '
            'labNomeProdotto
            '
            resources.ApplyResources(Me.labNomeProdotto, "labNomeProdotto")
            Me.labNomeProdotto.BackColor = System.Drawing.Color.Transparent
            Me.panMessage.SetColumnSpan(Me.labNomeProdotto, 2)
            Me.labNomeProdotto.Name = "labNomeProdotto"
            '
            'labInfo2
            '
            resources.ApplyResources(Me.labInfo2, "labInfo2")
            Me.labInfo2.BackColor = System.Drawing.Color.Transparent
            Me.panMessage.SetColumnSpan(Me.labInfo2, 2)
            Me.labInfo2.Name = "labInfo2"
            '
            'labInfo3
            '
            resources.ApplyResources(Me.labInfo3, "labInfo3")
            Me.labInfo3.BackColor = System.Drawing.Color.Transparent
            Me.panMessage.SetColumnSpan(Me.labInfo3, 2)
            Me.labInfo3.Name = "labInfo3"
            '
            'panConsole
            '
            resources.ApplyResources(Me.panConsole, "panConsole")
            Me.panConsole.Controls.Add(Me.buOK, 0, 3)
            Me.panConsole.Controls.Add(Me.buCancel, 0, 0)
            Me.panConsole.Controls.Add(Me.buBuy, 0, 1)
            Me.panConsole.Name = "panConsole"
            Me.panMessage.SetRowSpan(Me.panConsole, 5)
            '
            'buOK
            '
            resources.ApplyResources(Me.buOK, "buOK")
            Me.buOK.Cursor = System.Windows.Forms.Cursors.Default
            Me.buOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.buOK.FlatAppearance.BorderColor = System.Drawing.Color.Silver
            Me.buOK.FlatAppearance.BorderSize = 0
            Me.buOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.buOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
            Me.buOK.Name = "buOK"
            Me.buOK.UseVisualStyleBackColor = True
            '
            'buCancel
            '
            resources.ApplyResources(Me.buCancel, "buCancel")
            Me.buCancel.Cursor = System.Windows.Forms.Cursors.Default
            Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.buCancel.FlatAppearance.BorderColor = System.Drawing.Color.Silver
            Me.buCancel.FlatAppearance.BorderSize = 0
            Me.buCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.buCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.buCancel.Name = "buCancel"
            Me.buCancel.UseVisualStyleBackColor = True
            '
            'buBuy
            '
            resources.ApplyResources(Me.buBuy, "buBuy")
            Me.buBuy.Cursor = System.Windows.Forms.Cursors.Default
            Me.buBuy.FlatAppearance.BorderColor = System.Drawing.Color.Silver
            Me.buBuy.FlatAppearance.BorderSize = 0
            Me.buBuy.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
            Me.buBuy.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
            Me.buBuy.Name = "buBuy"
            Me.buBuy.UseVisualStyleBackColor = True
            '
            'labLink1
            '
            resources.ApplyResources(Me.labLink1, "labLink1")
            Me.labLink1.Cursor = System.Windows.Forms.Cursors.Hand
            Me.labLink1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.labLink1.Name = "labLink1"
            Me.labLink1.TabStop = True
            '
            'labLink2
            '
            resources.ApplyResources(Me.labLink2, "labLink2")
            Me.labLink2.Cursor = System.Windows.Forms.Cursors.Hand
            Me.labLink2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.labLink2.Name = "labLink2"
            Me.labLink2.TabStop = True
            '
            'labLink3
            '
            resources.ApplyResources(Me.labLink3, "labLink3")
            Me.labLink3.Cursor = System.Windows.Forms.Cursors.Hand
            Me.labLink3.ForeColor = System.Drawing.SystemColors.ControlText
            Me.labLink3.Name = "labLink3"
            Me.labLink3.TabStop = True
            '
            'labLink4
            '
            resources.ApplyResources(Me.labLink4, "labLink4")
            Me.labLink4.Cursor = System.Windows.Forms.Cursors.Hand
            Me.labLink4.ForeColor = System.Drawing.SystemColors.ControlText
            Me.labLink4.Name = "labLink4"
            Me.labLink4.TabStop = True
            '
            'frmRegistraAvviso
            '
            Me.AcceptButton = Me.buOK
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.CancelButton = Me.buCancel
            Me.Controls.Add(Me.panTitolo)
            Me.Controls.Add(Me.panMessage)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmRegistraAvviso"
            Me.panTitolo.ResumeLayout(False)
            CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panMessage.ResumeLayout(False)
            Me.panMessage.PerformLayout()
            Me.panConsole.ResumeLayout(False)
            Me.panConsole.PerformLayout()
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
