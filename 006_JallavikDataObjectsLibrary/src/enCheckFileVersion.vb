''' <summary>
''' Enumerativo che codifica il tipo di errore generato
''' durante il controllo di Versione del file.
''' </summary>
Public Enum enCheckFileVersion As Byte

    SameVersion = 0
    PreviousVersion = 1
    NextVersion = 2
    ''' <summary>
    ''' Stored as Byte, so every value must stay within 0 to 255.
    ''' </summary>
    Unknown = 254
    NotCompatibleVersion = 255

End Enum
