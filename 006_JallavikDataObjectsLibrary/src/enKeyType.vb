''' <summary>
''' Enumerativo che codifica il tipo di Keys da ricercare
''' nelle Regole di Importazione.
''' </summary>
Public Enum enKeyType As Byte

    Unknown = 0

    Item = 1
    ItemList = 2

    ''' <summary>
    ''' Parent kinds start at 16; each List kind is its single kind plus one.
    ''' </summary>
    Parent = 16
    ParentList = 17

End Enum
