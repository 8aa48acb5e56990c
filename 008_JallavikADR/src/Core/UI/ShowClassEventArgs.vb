' Missing type of the first commit, written from its caller: the arguments of ucDatiScheda.eShowClass.
Namespace Core.UI

    Public Class ShowClassEventArgs
        Inherits EventArgs
    End Class

End Namespace
