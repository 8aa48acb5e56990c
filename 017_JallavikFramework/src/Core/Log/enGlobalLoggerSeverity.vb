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

        ' Other names the callers use for the same severities
        [Error] = Critical
        ERR_Error = Critical
        Errore = Critical
        Err = Critical
        eError = Critical
        lgError = Critical
        ApplError = Critical
        Critic = Critical
        CriticalError = Critical
        Exception = Critical
        enSev_Exception = Critical
        Information = Info
        Informazione = Info
        lgInfo = Info
        enIMG_INFO = Info
        Notice = Info
        Summary = Info
        Ok = Info
        Success = Info
        ActionOK = Info
        [Default] = None
        Debug = DBGDebug
        LevelDButile = DBGInfo
        Warn = Warning
        Medium = Warning
        ErrorWarning = Warning
        Info2 = DBGInfo
        LevelBUctrlrun = DBGInfo
        Denied = Critical
        Indicate = Info
        Informational = Info
        GravityInformationale = Info
        GravityMedia = Warning
        GravityAlta = Critical
        enSev_Error = Critical
        Task = Info
        Unexpected = Critical
        Avviso = Warning
        AppWarning = Warning
        AppCriticalError = Critical
        ''' <summary>Display level of the licence windows: messages meant for the user</summary>
        User = 11
        ''' <summary>Display level: every message</summary>
        All = 255
        ' Other names 005's windows and exports use for the same severities
        DebugExtreme = DBGDebug
        Trace = DBGDebug
        Verbose = DBGDebug
        DebugExtended = DBGInfo
        debug_info = DBGInfo
        Detail = DBGInfo
        JustHere = DBGInfo
        Hidden = DBGInfo
        Status = Info
        Message = Info
        result = Info
        Standard = Info
        Regular = Info
        [Public] = Info
        Usage = Info
        Audit = Info
        Important = Warning
        Minor = Warning
        NonCriticalError = Warning
        NotificationAlert = Warning
        Alert = Critical
        Emergency = Fatal
        ProgramBug = Fatal
        System = User
        ' Other name ADR's window manager uses
        Major = Critical
        ' Other names 015 uses
        Log = DBGInfo
        OperationNote = Info
        Unknown = None
        ' Other names ADR's log window uses
        Request = Info
        Query = Info
        Transaction = Info
        Fault = Critical
        Panic = Fatal
    End Enum

End Namespace
