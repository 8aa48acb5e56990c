' A user control for composing a message box style value and previewing it. Ticking checkboxes
' combines each one's Tag into a number in txtButtons. The show button reads that number back,
' passes it with the title and prompt texts to a new frmMsgBox by property name, shows the form
' modally, and then reports which result came back.
Namespace Jallavik.Framework.App
Public Class ucMsgBoxEditor

    ''' <summary>
    ''' The value is rebuilt from every checkbox on each change, not updated step by step, so it
    ''' always matches the current ticks. The values are merged with bitwise Or, not added: ticked
    ''' tags 4 and 32 give 36, and two tags that share bits count those bits once. With nothing
    ''' ticked the text is "0".
    ''' </summary>
    Private Sub cheMSG_CheckedChanged(sender As Object, e As EventArgs) Handles cheAbortRetryIgnore.CheckedChanged, cheApplicationModal.CheckedChanged, cheCritical.CheckedChanged, cheDefaultButton1.CheckedChanged, cheDefaultButton2.CheckedChanged, cheDefaultButton3.CheckedChanged, cheExclamation.CheckedChanged, cheFatalException.CheckedChanged, cheInformation.CheckedChanged, cheMsgBoxHelp.CheckedChanged, cheMsgBoxRight.CheckedChanged, cheMsgBoxRTLReading.CheckedChanged, cheMsgBoxSetForeground.CheckedChanged, cheOkCancel.CheckedChanged, cheOkOnly.CheckedChanged, cheQuestion.CheckedChanged, cheRetryCancel.CheckedChanged, cheSystemModal.CheckedChanged, cheYesNo.CheckedChanged, cheYesNoCancel.CheckedChanged
        txtButtons.Text = _
            ((If(cheApplicationModal.Checked, CInt(cheApplicationModal.Tag), 0)) Or _
             (If(cheYesNoCancel.Checked, CInt(cheYesNoCancel.Tag), 0)) Or _
             (If(cheYesNo.Checked, CInt(cheYesNo.Tag), 0)) Or _
             (If(cheSystemModal.Checked, CInt(cheSystemModal.Tag), 0)) Or _
             (If(cheRetryCancel.Checked, CInt(cheRetryCancel.Tag), 0)) Or _
             (If(cheQuestion.Checked, CInt(cheQuestion.Tag), 0)) Or _
             (If(cheOkOnly.Checked, CInt(cheOkOnly.Tag), 0)) Or _
             (If(cheOkCancel.Checked, CInt(cheOkCancel.Tag), 0)) Or _
             (If(cheMsgBoxSetForeground.Checked, CInt(cheMsgBoxSetForeground.Tag), 0)) Or _
             (If(cheMsgBoxRTLReading.Checked, CInt(cheMsgBoxRTLReading.Tag), 0)) Or _
             (If(cheMsgBoxRight.Checked, CInt(cheMsgBoxRight.Tag), 0)) Or _
             (If(cheMsgBoxHelp.Checked, CInt(cheMsgBoxHelp.Tag), 0)) Or _
             (If(cheInformation.Checked, CInt(cheInformation.Tag), 0)) Or _
             (If(cheFatalException.Checked, CInt(cheFatalException.Tag), 0)) Or _
             (If(cheExclamation.Checked, CInt(cheExclamation.Tag), 0)) Or _
             (If(cheDefaultButton3.Checked, CInt(cheDefaultButton3.Tag), 0)) Or _
             (If(cheDefaultButton2.Checked, CInt(cheDefaultButton2.Tag), 0)) Or _
             (If(cheDefaultButton1.Checked, CInt(cheDefaultButton1.Tag), 0)) Or _
             (If(cheCritical.Checked, CInt(cheCritical.Tag), 0)) Or _
             (If(cheAbortRetryIgnore.Checked, CInt(cheAbortRetryIgnore.Tag), 0))).ToString
    End Sub

    Private Sub buMostra_Click(sender As Object, e As EventArgs) Handles buMostra.Click
        Dim buttons As Integer
        Try
            ' CInt parses the string, so "36" gives 36. Text that is empty or not numeric raises
            ' InvalidCastException, and a value above Integer.MaxValue raises OverflowException.
            buttons = CInt(txtButtons.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' The method leaves before any form is created, so a bad value shows nothing.
            Return
        End Try
        Dim myMsgBox As New frmMsgBox()
        With BaseApp.Current
            .ThreadSafeCalls.SetObjectProperty(myMsgBox, myMsgBox, "TitlePrompt", txtTitlePrompt.Text)
            .ThreadSafeCalls.SetObjectProperty(myMsgBox, myMsgBox, "TitleWIN", txtTitleWIN.Text)
            ' The box stays editable, so its text was converted above and the click is ignored when it is not a number.
            .ThreadSafeCalls.SetObjectProperty(myMsgBox, myMsgBox, "Buttons", buttons)
            .ThreadSafeCalls.SetObjectProperty(myMsgBox, myMsgBox, "Prompt", txtPrompt.Text)
            Dim r As MsgBoxResult = myMsgBox.ShowDialog()
            ' ToString on the enum result gives its member name, for example "Yes", when the value
            ' matches a defined member.
            MsgBox("E' stato premuto il tasto " & r.ToString)
        End With
    End Sub
End Class
End Namespace
