' Carries a tree node together with a cancel flag, so handlers of a tree-model event can see the
' node and stop the operation.
Namespace UI.Tree.Events
Public Class BaseTreeModelCancelEventArgs
    Inherits System.ComponentModel.CancelEventArgs

#Region " DECLARATIONS "

    Private nNode As BaseNode

#End Region

#Region " PROPERTIES "

    Public Property Node() As BaseNode
        Get
            Return Me.nNode
        End Get
        Protected Set(value As BaseNode)
            Me.nNode = value
        End Set
    End Property

#End Region

#Region " INIT "

    Public Sub New()
        ' The parameterless form leaves Node as Nothing.
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal nNodeNEW As BaseNode)
        Me.Node = nNodeNEW
    End Sub

#End Region

End Class
End Namespace
