' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' A row of an ObjectListView: it carries the model object it shows.

Namespace BrightIdeasSoftware

    Public Class OLVListItem
        Inherits ListViewItem

        Private _checkState As CheckState = CheckState.Unchecked
        Friend ImageSelector As Object

        Friend Sub New(ByVal rowObject As Object)
            MyBase.New()
            Me.RowObject = rowObject
        End Sub

        ''' <summary>The model object the row shows.</summary>
        Public Property RowObject As Object

        ''' <summary>Check state of the row; setting it goes through the list's CheckStatePutter.</summary>
        Public Property CheckState As CheckState
            Get
                If Me.ListView IsNot Nothing AndAlso Me.ListView.CheckBoxes AndAlso _checkState <> CheckState.Indeterminate Then
                    Return If(Me.Checked, CheckState.Checked, CheckState.Unchecked)
                End If
                Return _checkState
            End Get
            Set(ByVal value As CheckState)
                Dim olv As ObjectListView = TryCast(Me.ListView, ObjectListView)
                If olv IsNot Nothing Then
                    olv.SetItemCheckState(Me, value)
                Else
                    SetCheckStateQuiet(value)
                End If
            End Set
        End Property

        Friend Sub SetCheckStateQuiet(ByVal value As CheckState)
            _checkState = value
            Dim c As Boolean = (value = CheckState.Checked)
            If Me.Checked <> c Then Me.Checked = c
        End Sub

        ''' <summary>The cell of the given column position.</summary>
        Friend Function GetSubItem(ByVal index As Integer) As OLVListSubItem
            If index >= 0 AndAlso index < Me.SubItems.Count Then Return TryCast(Me.SubItems(index), OLVListSubItem)
            Return Nothing
        End Function

        ''' <summary>Bounds of the cell at the given column position.</summary>
        Friend Function GetSubItemBounds(ByVal subItemIndex As Integer) As Rectangle
            If subItemIndex = 0 AndAlso Me.ListView IsNot Nothing Then
                Dim r As Rectangle = Me.Bounds
                If Me.ListView.Columns.Count > 0 Then r.Width = Me.ListView.Columns(0).Width
                Return r
            End If
            If subItemIndex >= 0 AndAlso subItemIndex < Me.SubItems.Count Then Return Me.SubItems(subItemIndex).Bounds
            Return Rectangle.Empty
        End Function

    End Class

    ''' <summary>A cell of an OLVListItem: its text, the value it shows and its image.</summary>
    Friend Class OLVListSubItem
        Inherits ListViewItem.ListViewSubItem

        Public Sub New(ByVal modelValue As Object, ByVal text As String, ByVal image As Object)
            MyBase.New()
            Me.ModelValue = modelValue
            Me.Text = text
            Me.ImageSelector = image
        End Sub

        Public Property ModelValue As Object
        Public Property ImageSelector As Object
    End Class

End Namespace
