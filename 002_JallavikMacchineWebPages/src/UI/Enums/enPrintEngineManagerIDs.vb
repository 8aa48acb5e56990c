Option Explicit On
Option Infer Off
Option Strict On

Namespace UI.Enums

    ''' <summary>
    ''' ID di riferimento del componente per l'avanzamento dell'elaborazione in memory template engine printing
    ''' </summary>
    Public Enum enPrintEngineManagerIDs As Byte

        ''' <summary>
        ''' Byte IDs. count, banner and result have the same numbers as in enSearchEngineManagerIDs.
        ''' </summary>
        count = 0

        ''' <summary>
        ''' Values 1, 3, 4, 5 and 7 are not used here.
        ''' </summary>
        progress = 2

        banner = 6

        result = 8

    End Enum

End Namespace
