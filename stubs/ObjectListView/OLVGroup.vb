' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' A group of rows sharing one key of the grouping column; shown as a ListViewGroup.

Namespace BrightIdeasSoftware

    Public Class OLVGroup

        Friend Sub New(ByVal key As Object, ByVal header As String)
            Me.Key = key
            _lvg = New ListViewGroup(header) With {.Tag = Me}
        End Sub

        Friend ReadOnly Key As Object
        Friend ReadOnly Items As New List(Of OLVListItem)()
        Private ReadOnly _lvg As ListViewGroup

        Public Property TitleImage As Object
        Public Property ExtendedImage As Object
        Public Property Collapsible As Boolean
        Public Property State As GroupState = GroupState.LVGS_NORMAL

        ''' <summary>The ListViewGroup that shows this group.</summary>
        Friend ReadOnly Property ListViewGroup As ListViewGroup
            Get
                Return _lvg
            End Get
        End Property

    End Class

End Namespace
