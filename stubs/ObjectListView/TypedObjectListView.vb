' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' A typed view over an ObjectListView whose model objects are all of one type.

Namespace BrightIdeasSoftware

    Public Class TypedObjectListView(Of T As Class)

        Private ReadOnly _olv As ObjectListView

        Public Sub New(ByVal olv As ObjectListView)
            _olv = olv
        End Sub

        Public ReadOnly Property ListView As ObjectListView
            Get
                Return _olv
            End Get
        End Property

        Public Property SelectedObject As T
            Get
                Return TryCast(_olv.SelectedObject, T)
            End Get
            Set(ByVal value As T)
                _olv.SelectedObject = value
            End Set
        End Property

        Public ReadOnly Property Objects As IList(Of T)
            Get
                Dim l As New List(Of T)()
                For Each o As Object In _olv.Objects
                    If TypeOf o Is T Then l.Add(DirectCast(o, T))
                Next
                Return l
            End Get
        End Property

    End Class

End Namespace
