' The index of a part of a patch's Version (1 major, 2 minor, 3 release, as the patches number them),
' as clAutoFixer and clAutoFixerEF read it.
Namespace Sql.AutoFixer.Core

    Public Enum enAppVersPart As Byte
        Major = 1
        Minor = 2
        Release = 3
    End Enum

End Namespace
