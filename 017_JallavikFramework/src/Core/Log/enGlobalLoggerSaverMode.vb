Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Enumerates the different modes that logger saver 
    ''' can use to operate on the logger manager
    ''' </summary>
    <Flags()> Public Enum enGlobalLoggerSaverMode As Byte
        ''' <summary>
        ''' No action will be performed
        ''' </summary>
        None = 0

        ''' <summary>
        ''' The logger saver will work when a new entry is added 
        ''' </summary>
        OnNewEntries = 1

        ''' <summary>
        ''' The logger saver will work when a new entry is added 
        ''' is added and the buffer will result full
        ''' </summary>
        OnBufferFull = 2

        ''' <summary>
        ''' The logger saver keeps the entries of the current session
        ''' and writes them only when asked to save
        ''' </summary>
        SaverCurrentSessionMode = 4

        ''' <summary>
        ''' The logger saver will work when the logger receives
        ''' a particular event
        ''' </summary>
        Idle = 16
    End Enum

End Namespace
