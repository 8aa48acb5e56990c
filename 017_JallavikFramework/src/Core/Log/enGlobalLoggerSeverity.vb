Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Enumerates the available severity of the framework 
    ''' global logger
    ''' </summary>
    Public Enum enGlobalLoggerSeverity As Byte
        ''' <summary>
        ''' Indicates a new debug 
        ''' </summary>
        DBGDebug = 0

        ''' <summary>
        ''' Indicates an information dedicated to 
        ''' debug session
        ''' </summary>
        DBGInfo = 1

        ''' <summary>
        ''' Indicates a warning to be used only in 
        ''' debug session
        ''' </summary>
        DBGWarning = 2

        ''' <summary>
        ''' Indicates a critical operation using 
        ''' debug session
        ''' </summary>
        DBGCritical = 3

        ''' <summary>
        ''' Indicates a fatal error
        ''' </summary>
        DBGFatal = 4

        ''' <summary>
        ''' Nothing to be displayed
        ''' </summary>
        None = 5

        ''' <summary>
        ''' Indicates an info debug
        ''' </summary>
        Info = 6

        ''' <summary>
        ''' Indicates a question
        ''' </summary>
        Question = 7

        ''' <summary>
        ''' Indicates a warning
        ''' </summary>
        Warning = 8

        ''' <summary>
        ''' Indicates a critical operation
        ''' </summary>
        Critical = 9

        ''' <summary>
        ''' Indicates a fatal error
        ''' </summary>
        Fatal = 10

        ' Other names the licence code uses for the same severities
        [Error] = Critical
        ERR_Error = Critical
        Err = Critical
        eError = Critical
        Exception = Critical
        Information = Info
        ''' <summary>Display level of the licence windows: messages meant for the user</summary>
        User = 11
        ''' <summary>Display level: every message</summary>
        All = 255
    End Enum

End Namespace
