' Byte-valued step codes, implicitly numbered 0 to 6 in declaration order, plus one separate code.
Namespace Core.UI
Public Enum enPassoTipo As Byte
    P0NonSpecificato
    P1BisognaScegliereCALVIVAN
    P2BisognaScegliereStatoFisico
    P3BisognaScegliereCP
    P4BisognaScegliereClasse
    P5BisognaScegliereONU
    P6ClassificazioneFinita

    ''' <summary>
    ''' The explicit value 10 leaves 7 to 9 unassigned.
    ''' </summary>
    P10ScelteCPSecondarie = 10
End Enum
End Namespace
