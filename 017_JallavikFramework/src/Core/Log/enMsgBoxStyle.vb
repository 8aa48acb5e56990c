Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Message box style. The values match MsgBoxStyle, because the plain MsgBox receives them cast
    ''' to it; FatalException takes the unused &amp;H50 of the icon bits (&amp;HF0) and selects the
    ''' framework's own message form.
    ''' </summary>
    <Flags()>
    Public Enum enMsgBoxStyle As Integer
        ApplicationModal = 0
        DefaultButton1 = 0
        OkOnly = 0
        OkCancel = 1
        AbortRetryIgnore = 2
        YesNoCancel = 3
        YesNo = 4
        RetryCancel = 5
        Critical = 16
        Question = 32
        Exclamation = 48
        Information = 64
        FatalException = &H50
        DefaultButton2 = 256
        DefaultButton3 = 512
        SystemModal = 4096
        MsgBoxHelp = 16384
        MsgBoxSetForeground = 65536
        MsgBoxRight = 524288
        MsgBoxRtlReading = 1048576
    End Enum

End Namespace
