' The indexes of ADR's icons in the icon manager's library, for the archive nodes, which import this namespace. The
' library's pictures are missing art, so only the names that the nodes read are listed, in their own order.
Namespace Icons

    Public Enum eIconSet
        Doc_Empty = 0
        Doc_ClassificazioneRifiuto = 1
        Dipendente = 2
    End Enum

    Public Enum enResourceMap
        Objects_Document_cartella_documenti2 = 0
    End Enum

End Namespace
