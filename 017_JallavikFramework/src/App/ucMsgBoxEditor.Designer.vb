Namespace Jallavik.Framework.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMsgBoxEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.txtButtons = New System.Windows.Forms.TextBox()
        Me.buMostra = New System.Windows.Forms.Button()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.txtTitlePrompt = New System.Windows.Forms.TextBox()
        Me.txtTitleWIN = New System.Windows.Forms.TextBox()
        Me.cheMsgBoxRTLReading = New System.Windows.Forms.CheckBox()
        Me.cheMsgBoxRight = New System.Windows.Forms.CheckBox()
        Me.cheMsgBoxSetForeground = New System.Windows.Forms.CheckBox()
        Me.cheMsgBoxHelp = New System.Windows.Forms.CheckBox()
        Me.cheSystemModal = New System.Windows.Forms.CheckBox()
        Me.cheDefaultButton3 = New System.Windows.Forms.CheckBox()
        Me.cheDefaultButton2 = New System.Windows.Forms.CheckBox()
        Me.cheFatalException = New System.Windows.Forms.CheckBox()
        Me.cheInformation = New System.Windows.Forms.CheckBox()
        Me.cheExclamation = New System.Windows.Forms.CheckBox()
        Me.cheQuestion = New System.Windows.Forms.CheckBox()
        Me.cheCritical = New System.Windows.Forms.CheckBox()
        Me.cheRetryCancel = New System.Windows.Forms.CheckBox()
        Me.cheYesNo = New System.Windows.Forms.CheckBox()
        Me.cheYesNoCancel = New System.Windows.Forms.CheckBox()
        Me.cheAbortRetryIgnore = New System.Windows.Forms.CheckBox()
        Me.cheOkCancel = New System.Windows.Forms.CheckBox()
        Me.cheDefaultButton1 = New System.Windows.Forms.CheckBox()
        Me.cheOkOnly = New System.Windows.Forms.CheckBox()
        Me.cheApplicationModal = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'txtButtons
        '
        Me.txtButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtButtons.Location = New System.Drawing.Point(529, 6)
        Me.txtButtons.Name = "txtButtons"
        Me.txtButtons.Size = New System.Drawing.Size(101, 20)
        Me.txtButtons.TabIndex = 49
        Me.txtButtons.Text = "0"
        '
        'buMostra
        '
        Me.buMostra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buMostra.Location = New System.Drawing.Point(511, 360)
        Me.buMostra.Name = "buMostra"
        Me.buMostra.Size = New System.Drawing.Size(119, 23)
        Me.buMostra.TabIndex = 48
        Me.buMostra.Text = "Mostra"
        Me.buMostra.UseVisualStyleBackColor = True
        '
        'txtPrompt
        '
        Me.txtPrompt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrompt.Location = New System.Drawing.Point(2, 173)
        Me.txtPrompt.Multiline = True
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.Size = New System.Drawing.Size(628, 181)
        Me.txtPrompt.TabIndex = 47
        Me.txtPrompt.Text = "Prompt"
        '
        'txtTitlePrompt
        '
        Me.txtTitlePrompt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitlePrompt.Location = New System.Drawing.Point(2, 147)
        Me.txtTitlePrompt.Name = "txtTitlePrompt"
        Me.txtTitlePrompt.Size = New System.Drawing.Size(628, 20)
        Me.txtTitlePrompt.TabIndex = 46
        Me.txtTitlePrompt.Text = "TitlePrompt"
        '
        'txtTitleWIN
        '
        Me.txtTitleWIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitleWIN.Location = New System.Drawing.Point(3, 6)
        Me.txtTitleWIN.Name = "txtTitleWIN"
        Me.txtTitleWIN.Size = New System.Drawing.Size(520, 20)
        Me.txtTitleWIN.TabIndex = 45
        Me.txtTitleWIN.Text = "TitleWIN"
        '
        'cheMsgBoxRTLReading
        '
        Me.cheMsgBoxRTLReading.AutoSize = True
        Me.cheMsgBoxRTLReading.Location = New System.Drawing.Point(435, 124)
        Me.cheMsgBoxRTLReading.Name = "cheMsgBoxRTLReading"
        Me.cheMsgBoxRTLReading.Size = New System.Drawing.Size(171, 17)
        Me.cheMsgBoxRTLReading.TabIndex = 44
        Me.cheMsgBoxRTLReading.Tag = "1048576"
        Me.cheMsgBoxRTLReading.Text = "MsgBoxRtlReading = 1048576"
        Me.cheMsgBoxRTLReading.UseVisualStyleBackColor = True
        '
        'cheMsgBoxRight
        '
        Me.cheMsgBoxRight.AutoSize = True
        Me.cheMsgBoxRight.Location = New System.Drawing.Point(435, 101)
        Me.cheMsgBoxRight.Name = "cheMsgBoxRight"
        Me.cheMsgBoxRight.Size = New System.Drawing.Size(137, 17)
        Me.cheMsgBoxRight.TabIndex = 43
        Me.cheMsgBoxRight.Tag = "524288"
        Me.cheMsgBoxRight.Text = "MsgBoxRight = 524288"
        Me.cheMsgBoxRight.UseVisualStyleBackColor = True
        '
        'cheMsgBoxSetForeground
        '
        Me.cheMsgBoxSetForeground.AutoSize = True
        Me.cheMsgBoxSetForeground.Location = New System.Drawing.Point(435, 78)
        Me.cheMsgBoxSetForeground.Name = "cheMsgBoxSetForeground"
        Me.cheMsgBoxSetForeground.Size = New System.Drawing.Size(176, 17)
        Me.cheMsgBoxSetForeground.TabIndex = 42
        Me.cheMsgBoxSetForeground.Tag = "65536"
        Me.cheMsgBoxSetForeground.Text = "MsgBoxSetForeground = 65536"
        Me.cheMsgBoxSetForeground.UseVisualStyleBackColor = True
        '
        'cheMsgBoxHelp
        '
        Me.cheMsgBoxHelp.AutoSize = True
        Me.cheMsgBoxHelp.Location = New System.Drawing.Point(435, 55)
        Me.cheMsgBoxHelp.Name = "cheMsgBoxHelp"
        Me.cheMsgBoxHelp.Size = New System.Drawing.Size(128, 17)
        Me.cheMsgBoxHelp.TabIndex = 41
        Me.cheMsgBoxHelp.Tag = "16384"
        Me.cheMsgBoxHelp.Text = "MsgBoxHelp = 16384"
        Me.cheMsgBoxHelp.UseVisualStyleBackColor = True
        '
        'cheSystemModal
        '
        Me.cheSystemModal.AutoSize = True
        Me.cheSystemModal.Location = New System.Drawing.Point(435, 32)
        Me.cheSystemModal.Name = "cheSystemModal"
        Me.cheSystemModal.Size = New System.Drawing.Size(125, 17)
        Me.cheSystemModal.TabIndex = 40
        Me.cheSystemModal.Tag = "4096"
        Me.cheSystemModal.Text = "SystemModal = 4096"
        Me.cheSystemModal.UseVisualStyleBackColor = True
        '
        'cheDefaultButton3
        '
        Me.cheDefaultButton3.AutoSize = True
        Me.cheDefaultButton3.Location = New System.Drawing.Point(249, 122)
        Me.cheDefaultButton3.Name = "cheDefaultButton3"
        Me.cheDefaultButton3.Size = New System.Drawing.Size(127, 17)
        Me.cheDefaultButton3.TabIndex = 39
        Me.cheDefaultButton3.Tag = "512"
        Me.cheDefaultButton3.Text = "DefaultButton3 = 512"
        Me.cheDefaultButton3.UseVisualStyleBackColor = True
        '
        'cheDefaultButton2
        '
        Me.cheDefaultButton2.AutoSize = True
        Me.cheDefaultButton2.Location = New System.Drawing.Point(249, 99)
        Me.cheDefaultButton2.Name = "cheDefaultButton2"
        Me.cheDefaultButton2.Size = New System.Drawing.Size(127, 17)
        Me.cheDefaultButton2.TabIndex = 38
        Me.cheDefaultButton2.Tag = "256"
        Me.cheDefaultButton2.Text = "DefaultButton2 = 256"
        Me.cheDefaultButton2.UseVisualStyleBackColor = True
        '
        'cheFatalException
        '
        Me.cheFatalException.AutoSize = True
        Me.cheFatalException.Location = New System.Drawing.Point(249, 78)
        Me.cheFatalException.Name = "cheFatalException"
        Me.cheFatalException.Size = New System.Drawing.Size(120, 17)
        Me.cheFatalException.TabIndex = 37
        Me.cheFatalException.Tag = "80"
        Me.cheFatalException.Text = "FatalException = 80"
        Me.cheFatalException.UseVisualStyleBackColor = True
        '
        'cheInformation
        '
        Me.cheInformation.AutoSize = True
        Me.cheInformation.Location = New System.Drawing.Point(249, 55)
        Me.cheInformation.Name = "cheInformation"
        Me.cheInformation.Size = New System.Drawing.Size(102, 17)
        Me.cheInformation.TabIndex = 36
        Me.cheInformation.Tag = "64"
        Me.cheInformation.Text = "Information = 64"
        Me.cheInformation.UseVisualStyleBackColor = True
        '
        'cheExclamation
        '
        Me.cheExclamation.AutoSize = True
        Me.cheExclamation.Location = New System.Drawing.Point(249, 32)
        Me.cheExclamation.Name = "cheExclamation"
        Me.cheExclamation.Size = New System.Drawing.Size(107, 17)
        Me.cheExclamation.TabIndex = 35
        Me.cheExclamation.Tag = "48"
        Me.cheExclamation.Text = "Exclamation = 48"
        Me.cheExclamation.UseVisualStyleBackColor = True
        '
        'cheQuestion
        '
        Me.cheQuestion.AutoSize = True
        Me.cheQuestion.Location = New System.Drawing.Point(134, 124)
        Me.cheQuestion.Name = "cheQuestion"
        Me.cheQuestion.Size = New System.Drawing.Size(92, 17)
        Me.cheQuestion.TabIndex = 34
        Me.cheQuestion.Tag = "32"
        Me.cheQuestion.Text = "Question = 32"
        Me.cheQuestion.UseVisualStyleBackColor = True
        '
        'cheCritical
        '
        Me.cheCritical.AutoSize = True
        Me.cheCritical.Location = New System.Drawing.Point(134, 101)
        Me.cheCritical.Name = "cheCritical"
        Me.cheCritical.Size = New System.Drawing.Size(81, 17)
        Me.cheCritical.TabIndex = 33
        Me.cheCritical.Tag = "16"
        Me.cheCritical.Text = "Critical = 16"
        Me.cheCritical.UseVisualStyleBackColor = True
        '
        'cheRetryCancel
        '
        Me.cheRetryCancel.AutoSize = True
        Me.cheRetryCancel.Location = New System.Drawing.Point(134, 78)
        Me.cheRetryCancel.Name = "cheRetryCancel"
        Me.cheRetryCancel.Size = New System.Drawing.Size(102, 17)
        Me.cheRetryCancel.TabIndex = 32
        Me.cheRetryCancel.Tag = "5"
        Me.cheRetryCancel.Text = "RetryCancel = 5"
        Me.cheRetryCancel.UseVisualStyleBackColor = True
        '
        'cheYesNo
        '
        Me.cheYesNo.AutoSize = True
        Me.cheYesNo.Location = New System.Drawing.Point(134, 55)
        Me.cheYesNo.Name = "cheYesNo"
        Me.cheYesNo.Size = New System.Drawing.Size(76, 17)
        Me.cheYesNo.TabIndex = 31
        Me.cheYesNo.Tag = "4"
        Me.cheYesNo.Text = "YesNo = 4"
        Me.cheYesNo.UseVisualStyleBackColor = True
        '
        'cheYesNoCancel
        '
        Me.cheYesNoCancel.AutoSize = True
        Me.cheYesNoCancel.Location = New System.Drawing.Point(134, 32)
        Me.cheYesNoCancel.Name = "cheYesNoCancel"
        Me.cheYesNoCancel.Size = New System.Drawing.Size(109, 17)
        Me.cheYesNoCancel.TabIndex = 30
        Me.cheYesNoCancel.Tag = "3"
        Me.cheYesNoCancel.Text = "YesNoCancel = 3"
        Me.cheYesNoCancel.UseVisualStyleBackColor = True
        '
        'cheAbortRetryIgnore
        '
        Me.cheAbortRetryIgnore.AutoSize = True
        Me.cheAbortRetryIgnore.Location = New System.Drawing.Point(3, 124)
        Me.cheAbortRetryIgnore.Name = "cheAbortRetryIgnore"
        Me.cheAbortRetryIgnore.Size = New System.Drawing.Size(124, 17)
        Me.cheAbortRetryIgnore.TabIndex = 29
        Me.cheAbortRetryIgnore.Tag = "2"
        Me.cheAbortRetryIgnore.Text = "AbortRetryIgnore = 2"
        Me.cheAbortRetryIgnore.UseVisualStyleBackColor = True
        '
        'cheOkCancel
        '
        Me.cheOkCancel.AutoSize = True
        Me.cheOkCancel.Location = New System.Drawing.Point(3, 101)
        Me.cheOkCancel.Name = "cheOkCancel"
        Me.cheOkCancel.Size = New System.Drawing.Size(91, 17)
        Me.cheOkCancel.TabIndex = 28
        Me.cheOkCancel.Tag = "1"
        Me.cheOkCancel.Text = "OkCancel = 1"
        Me.cheOkCancel.UseVisualStyleBackColor = True
        '
        'cheDefaultButton1
        '
        Me.cheDefaultButton1.AutoSize = True
        Me.cheDefaultButton1.Location = New System.Drawing.Point(3, 78)
        Me.cheDefaultButton1.Name = "cheDefaultButton1"
        Me.cheDefaultButton1.Size = New System.Drawing.Size(115, 17)
        Me.cheDefaultButton1.TabIndex = 27
        Me.cheDefaultButton1.Tag = "0"
        Me.cheDefaultButton1.Text = "DefaultButton1 = 0"
        Me.cheDefaultButton1.UseVisualStyleBackColor = True
        '
        'cheOkOnly
        '
        Me.cheOkOnly.AutoSize = True
        Me.cheOkOnly.Location = New System.Drawing.Point(3, 55)
        Me.cheOkOnly.Name = "cheOkOnly"
        Me.cheOkOnly.Size = New System.Drawing.Size(79, 17)
        Me.cheOkOnly.TabIndex = 26
        Me.cheOkOnly.Tag = "0"
        Me.cheOkOnly.Text = "OkOnly = 0"
        Me.cheOkOnly.UseVisualStyleBackColor = True
        '
        'cheApplicationModal
        '
        Me.cheApplicationModal.AutoSize = True
        Me.cheApplicationModal.Location = New System.Drawing.Point(3, 32)
        Me.cheApplicationModal.Name = "cheApplicationModal"
        Me.cheApplicationModal.Size = New System.Drawing.Size(125, 17)
        Me.cheApplicationModal.TabIndex = 25
        Me.cheApplicationModal.Tag = "0"
        Me.cheApplicationModal.Text = "ApplicationModal = 0"
        Me.cheApplicationModal.UseVisualStyleBackColor = True
        '
        'ucMsgBoxEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtButtons)
        Me.Controls.Add(Me.buMostra)
        Me.Controls.Add(Me.txtPrompt)
        Me.Controls.Add(Me.txtTitlePrompt)
        Me.Controls.Add(Me.txtTitleWIN)
        Me.Controls.Add(Me.cheMsgBoxRTLReading)
        Me.Controls.Add(Me.cheMsgBoxRight)
        Me.Controls.Add(Me.cheMsgBoxSetForeground)
        Me.Controls.Add(Me.cheMsgBoxHelp)
        Me.Controls.Add(Me.cheSystemModal)
        Me.Controls.Add(Me.cheDefaultButton3)
        Me.Controls.Add(Me.cheDefaultButton2)
        Me.Controls.Add(Me.cheFatalException)
        Me.Controls.Add(Me.cheInformation)
        Me.Controls.Add(Me.cheExclamation)
        Me.Controls.Add(Me.cheQuestion)
        Me.Controls.Add(Me.cheCritical)
        Me.Controls.Add(Me.cheRetryCancel)
        Me.Controls.Add(Me.cheYesNo)
        Me.Controls.Add(Me.cheYesNoCancel)
        Me.Controls.Add(Me.cheAbortRetryIgnore)
        Me.Controls.Add(Me.cheOkCancel)
        Me.Controls.Add(Me.cheDefaultButton1)
        Me.Controls.Add(Me.cheOkOnly)
        Me.Controls.Add(Me.cheApplicationModal)
        Me.Name = "ucMsgBoxEditor"
        Me.Size = New System.Drawing.Size(633, 394)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtButtons As System.Windows.Forms.TextBox
    Friend WithEvents buMostra As System.Windows.Forms.Button
    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
    Friend WithEvents txtTitlePrompt As System.Windows.Forms.TextBox
    Friend WithEvents txtTitleWIN As System.Windows.Forms.TextBox
    Friend WithEvents cheMsgBoxRTLReading As System.Windows.Forms.CheckBox
    Friend WithEvents cheMsgBoxRight As System.Windows.Forms.CheckBox
    Friend WithEvents cheMsgBoxSetForeground As System.Windows.Forms.CheckBox
    Friend WithEvents cheMsgBoxHelp As System.Windows.Forms.CheckBox
    Friend WithEvents cheSystemModal As System.Windows.Forms.CheckBox
    Friend WithEvents cheDefaultButton3 As System.Windows.Forms.CheckBox
    Friend WithEvents cheDefaultButton2 As System.Windows.Forms.CheckBox
    Friend WithEvents cheFatalException As System.Windows.Forms.CheckBox
    Friend WithEvents cheInformation As System.Windows.Forms.CheckBox
    Friend WithEvents cheExclamation As System.Windows.Forms.CheckBox
    Friend WithEvents cheQuestion As System.Windows.Forms.CheckBox
    Friend WithEvents cheCritical As System.Windows.Forms.CheckBox
    Friend WithEvents cheRetryCancel As System.Windows.Forms.CheckBox
    Friend WithEvents cheYesNo As System.Windows.Forms.CheckBox
    Friend WithEvents cheYesNoCancel As System.Windows.Forms.CheckBox
    Friend WithEvents cheAbortRetryIgnore As System.Windows.Forms.CheckBox
    Friend WithEvents cheOkCancel As System.Windows.Forms.CheckBox
    Friend WithEvents cheDefaultButton1 As System.Windows.Forms.CheckBox
    Friend WithEvents cheOkOnly As System.Windows.Forms.CheckBox
    Friend WithEvents cheApplicationModal As System.Windows.Forms.CheckBox

End Class
End Namespace
