' Missing type of the first commit, written from its caller (ADR's procedure document window, which asks
' Jallavik.ADR.Core.AppMessage before it deletes a report blob). The message texts stand in the program's
' message table, which the first commit does not hold.
Namespace Core

    ''' <summary>IDs of ADR's messages that the windows raise through BaseApp.Current.EventMan.Generate.</summary>
    Public Enum AppMessage As Integer
        ''' <summary>Question: delete the report (RAP) of a procedure document?</summary>
        ERR_ADR_DOCPROCEDURE_DELETE_RAP_Q = 2603
    End Enum

End Namespace
