Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Enumerates the answers that a message box can return
    ''' </summary>
    Public Enum enMsgBoxResult
        ''' <summary>
        ''' Values match Windows Forms DialogResult, so casting between the two keeps the answer.
        ''' </summary>
        None = 0
        Abort = 3
        Cancel = 2
        Ignore = 5
        No = 7
        Ok = 1
        Retry = 4
        Yes = 6
        VBCancel = Cancel
        ''' <summary>The answer that applies what is offered (an update, a patch)</summary>
        Apply = Yes
        ''' <summary>The answer that runs the second action a message offers</summary>
        [Do] = 8
        ' Other names 005 uses for the same answers
        mbrYes = Yes
        btnYes = Yes
        btnNo = No
        btnCancel = Cancel
        yOk = Ok
        ' Other names 015 uses for the same answers
        eYes = Yes
        mbYes = Yes
        vbYes = Yes
        eNo = No
        vbNo = No
    End Enum

End Namespace
