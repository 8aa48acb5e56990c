' Bit flags for filter categories, stored in a Byte and combinable with Or; Tutti (0) sets no bit.
Namespace Core.UI
<Flags()> Public Enum enFilterMode As Byte
    Tutti = 0
    TremcardsRifiuto = 1
    TremcardsMateria = 2
    CalcoliEsenzione = 4
    Classificazioni = 8
    Cestino = 16
    Guasti = 32
End Enum
End Namespace
