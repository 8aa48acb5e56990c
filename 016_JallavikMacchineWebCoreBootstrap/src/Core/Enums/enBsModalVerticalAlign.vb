' Vertical alignment for modals is none (0) or modal_dialog_centered (1).
Namespace Core.Enums
    Public Enum enBsModalVerticalAlign As Int32

        none

        modal_dialog_centered = &H1
    End Enum
End Namespace
