' The arguments of ucDatiScheda.eShowClass.
Namespace Core.UI

    Public Class ShowClassEventArgs
        Inherits EventArgs
    End Class

End Namespace
