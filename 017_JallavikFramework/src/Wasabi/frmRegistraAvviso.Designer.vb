Namespace Jallavik.Framework.Wasabi
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistraAvviso
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistraAvviso))
        Me.panTitolo = New System.Windows.Forms.Panel
        Me.labJunk = New System.Windows.Forms.Label
        Me.panMessage = New System.Windows.Forms.TableLayoutPanel
        Me.lnk3 = New System.Windows.Forms.LinkLabel
        Me.labNomeProdotto = New System.Windows.Forms.Label
        Me.labInfo2 = New System.Windows.Forms.Label
        Me.lnk1 = New System.Windows.Forms.LinkLabel
        Me.lnk2 = New System.Windows.Forms.LinkLabel
        Me.labInfo4 = New System.Windows.Forms.Label
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel
        Me.buCancel = New System.Windows.Forms.Button
        Me.buOK = New System.Windows.Forms.Button
        Me.labLogo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panTitolo.SuspendLayout()
        Me.panMessage.SuspendLayout()
        Me.panConsole.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.Transparent
        Me.panTitolo.Controls.Add(Me.labJunk)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.ForeColor = System.Drawing.Color.White
        Me.labJunk.Name = "labJunk"
        '
        'panMessage
        '
        resources.ApplyResources(Me.panMessage, "panMessage")
        Me.panMessage.Controls.Add(Me.lnk3, 0, 6)
        Me.panMessage.Controls.Add(Me.labNomeProdotto, 0, 1)
        Me.panMessage.Controls.Add(Me.labInfo2, 0, 2)
        Me.panMessage.Controls.Add(Me.lnk1, 0, 4)
        Me.panMessage.Controls.Add(Me.lnk2, 0, 5)
        Me.panMessage.Controls.Add(Me.labInfo4, 0, 3)
        Me.panMessage.Controls.Add(Me.panConsole, 1, 4)
        Me.panMessage.Controls.Add(Me.labLogo, 0, 0)
        Me.panMessage.Name = "panMessage"
        '
        'lnk3
        '
        resources.ApplyResources(Me.lnk3, "lnk3")
        Me.lnk3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnk3.ForeColor = System.Drawing.Color.White
        Me.lnk3.LinkColor = System.Drawing.Color.White
        Me.lnk3.Name = "lnk3"
        Me.lnk3.TabStop = True
        '
        'labNomeProdotto
        '
        resources.ApplyResources(Me.labNomeProdotto, "labNomeProdotto")
        Me.panMessage.SetColumnSpan(Me.labNomeProdotto, 3)
        Me.labNomeProdotto.ForeColor = System.Drawing.Color.White
        Me.labNomeProdotto.Name = "labNomeProdotto"
        '
        'labInfo2
        '
        resources.ApplyResources(Me.labInfo2, "labInfo2")
        Me.panMessage.SetColumnSpan(Me.labInfo2, 3)
        Me.labInfo2.ForeColor = System.Drawing.Color.White
        Me.labInfo2.Name = "labInfo2"
        '
        'lnk1
        '
        resources.ApplyResources(Me.lnk1, "lnk1")
        Me.lnk1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnk1.ForeColor = System.Drawing.Color.White
        Me.lnk1.LinkColor = System.Drawing.Color.White
        Me.lnk1.Name = "lnk1"
        Me.lnk1.TabStop = True
        '
        'lnk2
        '
        resources.ApplyResources(Me.lnk2, "lnk2")
        Me.lnk2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnk2.ForeColor = System.Drawing.Color.White
        Me.lnk2.LinkColor = System.Drawing.Color.White
        Me.lnk2.Name = "lnk2"
        Me.lnk2.TabStop = True
        '
        'labInfo4
        '
        Me.labInfo4.BackColor = System.Drawing.Color.Transparent
        Me.labInfo4.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.labInfo4, "labInfo4")
        Me.labInfo4.ForeColor = System.Drawing.Color.Black
        Me.labInfo4.Image = My.Resources.Resources.verde2
        Me.labInfo4.Name = "labInfo4"
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panMessage.SetColumnSpan(Me.panConsole, 2)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 0)
        Me.panConsole.Controls.Add(Me.buOK, 0, 1)
        Me.panConsole.Name = "panConsole"
        Me.panMessage.SetRowSpan(Me.panConsole, 3)
        '
        'buCancel
        '
        Me.buCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.buCancel.FlatAppearance.BorderSize = 0
        Me.buCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.buCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.buCancel.ForeColor = System.Drawing.Color.White
        Me.buCancel.Image = My.Resources.Resources.alarms24
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buOK
        '
        Me.buOK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.buOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.buOK.FlatAppearance.BorderSize = 0
        Me.buOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.buOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.buOK.ForeColor = System.Drawing.Color.White
        Me.buOK.Name = "buOK"
        Me.buOK.UseVisualStyleBackColor = True
        '
        'labLogo
        '
        resources.ApplyResources(Me.labLogo, "labLogo")
        Me.panMessage.SetColumnSpan(Me.labLogo, 3)
        Me.labLogo.ForeColor = System.Drawing.Color.White
        Me.labLogo.Name = "labLogo"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Name = "Label1"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Name = "Panel1"
        '
        'frmRegistraAvviso
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Controls.Add(Me.panMessage)
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.Name = "frmRegistraAvviso"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TopMost = True
        Me.panTitolo.ResumeLayout(False)
        Me.panMessage.ResumeLayout(False)
        Me.panMessage.PerformLayout()
        Me.panConsole.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents panMessage As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labNomeProdotto As System.Windows.Forms.Label
    Friend WithEvents labInfo2 As System.Windows.Forms.Label
    Friend WithEvents lnk1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lnk2 As System.Windows.Forms.LinkLabel
    Friend WithEvents labInfo4 As System.Windows.Forms.Label
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents buOK As System.Windows.Forms.Button
    Friend WithEvents labLogo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lnk3 As System.Windows.Forms.LinkLabel

End Class
End Namespace
