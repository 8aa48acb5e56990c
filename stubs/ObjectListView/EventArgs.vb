' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' Event argument classes raised by ObjectListView.

Namespace BrightIdeasSoftware

    ''' <summary>Where a point falls in an ObjectListView.</summary>
    Public Class OlvListViewHitTestInfo

        Friend Sub New(ByVal olv As ObjectListView, ByVal item As OLVListItem, ByVal columnIndex As Integer)
            Me.ListView = olv
            Me.Item = item
            Me.ColumnIndex = columnIndex
            If item IsNot Nothing Then Me.HitTestLocation = If(columnIndex >= 0, HitTestLocation.InCell, HitTestLocation.[Nothing])
        End Sub

        Public Property HitTestLocation As HitTestLocation
        Friend ReadOnly Property ListView As ObjectListView
        Friend ReadOnly Property Item As OLVListItem
        Friend ReadOnly Property ColumnIndex As Integer

        Friend ReadOnly Property RowObject As Object
            Get
                Return If(Me.Item Is Nothing, Nothing, Me.Item.RowObject)
            End Get
        End Property

        Friend ReadOnly Property Column As OLVColumn
            Get
                If Me.ListView Is Nothing Then Return Nothing
                Return Me.ListView.GetColumn(Me.ColumnIndex)
            End Get
        End Property
    End Class

    ''' <summary>Common data of the cell events.</summary>
    Public MustInherit Class CellEventArgs
        Inherits EventArgs

        Public Property Model As Object
        Public Property Item As OLVListItem
        Public Property ColumnIndex As Integer = -1
        Public Property Column As OLVColumn
        Public Property ModifierKeys As Keys
        Public Property Handled As Boolean

        Friend Sub Fill(ByVal hti As OlvListViewHitTestInfo)
            Me.Item = hti.Item
            Me.ColumnIndex = hti.ColumnIndex
            Me.Column = hti.Column
            Me.Model = hti.RowObject
            Me.ModifierKeys = Control.ModifierKeys
        End Sub
    End Class

    Public Class CellClickEventArgs
        Inherits CellEventArgs
        Public Property ClickCount As Integer
    End Class

    Public Class CellRightClickEventArgs
        Inherits CellEventArgs
        ''' <summary>A menu that the handler sets is shown at the click.</summary>
        Public Property MenuStrip As ContextMenuStrip
    End Class

    Public Class ToolTipShowingEventArgs
        Inherits CellEventArgs
        Public Property Text As String
        Public Property Title As String
    End Class

    ''' <summary>Data of a cell edit (starting, finishing).</summary>
    Public Class CellEditEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal column As OLVColumn, ByVal control As Control, ByVal cellBounds As Rectangle, ByVal item As OLVListItem)
            Me.Column = column
            Me.Control = control
            Me.CellBounds = cellBounds
            Me.ListViewItem = item
            If item IsNot Nothing Then Me.RowObject = item.RowObject
            If column IsNot Nothing Then Me.Value = column.GetValue(Me.RowObject)
        End Sub

        Public Property Cancel As Boolean
        ''' <summary>The editor; a handler of CellEditStarting may put its own.</summary>
        Public Property Control As Control
        Public ReadOnly Property Column As OLVColumn
        Public ReadOnly Property RowObject As Object
        Public ReadOnly Property CellBounds As Rectangle
        Friend ReadOnly Property ListViewItem As OLVListItem
        ''' <summary>The value of the cell before the edit.</summary>
        Public Property Value As Object
        ''' <summary>The value the editor holds.</summary>
        Public Property NewValue As Object
    End Class

    ''' <summary>Lets a handler colour a row as it is built.</summary>
    Public Class FormatRowEventArgs
        Inherits EventArgs
        Public Property Item As OLVListItem
        Public ReadOnly Property Model As Object
            Get
                Return If(Me.Item Is Nothing, Nothing, Me.Item.RowObject)
            End Get
        End Property
    End Class

    ''' <summary>Data of a drag of model objects over (or onto) a list.</summary>
    Public Class ModelDropEventArgs
        Inherits EventArgs

        Public Property SourceListView As ObjectListView
        Public Property SourceModels As IList
        Public Property Effect As DragDropEffects
        Public Property Handled As Boolean
    End Class

    ''' <summary>Data of the building of the groups.</summary>
    Public Class CreateGroupsEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal parms As GroupingParameters)
            Me.Parameters = parms
        End Sub

        Public ReadOnly Property Parameters As GroupingParameters
    End Class

    ''' <summary>What the groups were built from.</summary>
    Public Class GroupingParameters
        Friend Sub New(ByVal groupByColumn As OLVColumn)
            Me.GroupByColumn = groupByColumn
        End Sub
        Public ReadOnly Property GroupByColumn As OLVColumn
    End Class

End Namespace
