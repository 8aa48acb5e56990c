Namespace Core.Enums

    ''' <summary>
    ''' none is 0, the default, and adds no class. fade is 1.
    ''' </summary>
    Public Enum enBsModalFade As Byte

        none
        ''' <summary>
        ''' Definisce la classe fade che permette di creare una finestra modale 
        ''' che appare con un effetto dissolvenza
        ''' </summary>
        fade

    End Enum

End Namespace
