' ADR's procedure document window asks Jallavik.ADR.Core.AppMessage before it deletes a report blob. The message
' texts stand in the program's message table (the EventType rows of the locale data set); the number is one that no
' other event of ADR uses.
Namespace Core

    ''' <summary>IDs of ADR's messages that the windows raise through BaseApp.Current.EventMan.Generate.</summary>
    Public Enum AppMessage As Integer
        ''' <summary>Question: delete the report (RAP) of a procedure document?</summary>
        ERR_ADR_DOCPROCEDURE_DELETE_RAP_Q = 10440
    End Enum

End Namespace
