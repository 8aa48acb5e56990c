' The state of BaseProcessoMarcaturaTreeModel, which its partial class in BaseProcessoMarcaturaTreeModel.vb reads:
' the same fields and event keys as BaseTreeModel's.
Namespace UI.Tree.Models

    Partial Public Class BaseProcessoMarcaturaTreeModel

        Private Const EVENT_LOAD As String = "DataLoading"
        Private Const EVENT_SYNC As String = "DataSyncing"

        Private _root As BaseNode = Nothing
        Private _trash As BaseNode = Nothing
        Private _factory As BaseNodeFactory = Nothing
        Private _events As System.ComponentModel.EventHandlerList = Nothing

        Private boSuspendEvents As Boolean = False

    End Class

End Namespace
