Namespace UI.Enums

    ''' <summary>
    ''' ID di riferimento dei componenti per la gestione delle ricerche
    ''' </summary>
    Public Enum enSearchEngineManagerIDs As Byte

        ''' <summary>
        ''' Byte IDs from 0 to 8 with no gaps. Values 0, 6 and 8 match the count, banner and result
        ''' IDs of enPrintEngineManagerIDs.
        ''' </summary>
        count = 0

        count_small = 1
        tabs = 2
        ''' <summary>
        ''' pages_top and pages_bottom are separate IDs for the two places where paging appears.
        ''' </summary>
        pages_top = 3
        pages_bottom = 4
        indicate = 5

        banner = 6
        tabs_content = 7

        result = 8

    End Enum

End Namespace
