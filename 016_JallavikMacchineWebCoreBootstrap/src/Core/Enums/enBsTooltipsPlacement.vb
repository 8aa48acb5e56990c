' Tooltip placements with implicit values: left 0, top 1, bottom 2, right 3.
Namespace Core.Enums

    Public Enum enBsTooltipsPlacement As Byte

        left
        top
        bottom
        right

    End Enum
End Namespace
