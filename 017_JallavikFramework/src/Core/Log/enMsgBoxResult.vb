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
        ''' <summary>The answer that applies what is offered (an update, a patch)</summary>
        Apply = Yes
        ''' <summary>The answer that runs the second action a message offers</summary>
        [Do] = 8
    End Enum

End Namespace
