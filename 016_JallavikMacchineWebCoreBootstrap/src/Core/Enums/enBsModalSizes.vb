' Modal sizes are none (0), modal_sm (32) and modal_lg (64), not consecutive.
Namespace Core.Enums
    Public Enum enBsModalSizes As Byte

        none
        modal_sm = 32
        modal_lg = 64

    End Enum
End Namespace
