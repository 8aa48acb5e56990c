#Region " Option Explicit "

Option Explicit On
Option Infer Off
Option Strict On

#End Region

#Region " Imports "

Imports Jallavik.Framework

#End Region

#Region " Enumerativi "

Namespace Core.Enums

    ''' <summary>
    ''' Enumera gli stati di stampa della REPORT
    ''' </summary>
    Public Enum enPrintReportState As Byte

        ''' <summary>
        ''' Byte underlying type, so every state must fit in 0 to 255; None is the default of an
        ''' unset field.
        ''' </summary>
        None = 0
        InQueue = 1
        Running = 2
        Aborting = 9
        ''' <summary>
        ''' The final states sit at the top of the Byte range, away from the in-progress values.
        ''' </summary>
        Ended = 253
        Aborted = 254
        EndedWithErrors = 255

    End Enum

    ''' <summary>
    ''' Enumerativo delle operazioni relative alla stampa di report singolo
    ''' </summary>
    <Flags()>
    Public Enum enPrintReportOperations As Byte

        ''' <summary>
        ''' Flags enum: values combine with Or, e.g. Print Or Export = 6. None (0) means no
        ''' operation and cannot be tested with HasFlag.
        ''' </summary>
        None = 0
        UserSelection = 1
        Print = 2
        Export = 4
        ''' <summary>
        ''' The value 8 has no member; Merge is bit 4 (16).
        ''' </summary>
        Merge = 16
        SaveToDB = 32

    End Enum

End Namespace

#End Region
