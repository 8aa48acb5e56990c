' Lists the index positions used to classify events by risk weight, in two numbered groups plus PL
' and SIL. It also defines a byte mask of the four severity levels.
Namespace UI
    '
    ' Summary:
    '     Enumera gli indici di classificazione degli eventi
    Public Enum enRischioPesoIndice
        Gravita = 0
        Frequenza = 1
        Probabilita = 2
        Evitabilita = 3
        Rischio = 4

        People = 9
        Severity = 10
        Frequency = 11
        Probability = 12
        Avoidance = 13
        ClassCI = 14

        PL = 15
        SIL = 16


    End Enum

    ''' <summary>
    ''' The values are multiples of 16, so Se1 to Se4 fit in the upper four bits of the byte.
    ''' </summary>
    Public Enum enISORischioSeverityMask As Byte
        Se1 = 16
        Se2 = 32
        Se3 = 48
        Se4 = 64
    End Enum

End Namespace
