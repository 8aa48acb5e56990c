' Key kinds stored as a Byte, where the parent kinds start at 16.
Namespace Enums

    Public Enum enKeyType As Byte
        Unknown = 0
        Item = 1
        ItemList = 2
        Parent = 16
        ParentList = 17
    End Enum

End Namespace
