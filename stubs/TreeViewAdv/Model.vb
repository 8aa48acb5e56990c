' Stand-in for Aga.Controls.Tree (TreeViewAdv): a small working replacement written for this project.
' The tree model: a path of model objects, the model interface a TreeViewAdv reads, and its events.

Namespace Aga.Controls.Tree

    ''' <summary>The objects from the (invisible) root down to a node of a model.</summary>
    Public Class TreePath

        Private ReadOnly _path As Object()

        Public Shared ReadOnly Empty As New TreePath()

        Public Sub New()
            _path = New Object() {}
        End Sub

        Public Sub New(ByVal node As Object)
            _path = New Object() {node}
        End Sub

        Public Sub New(ByVal path As Object())
            _path = If(path, New Object() {})
        End Sub

        Public Sub New(ByVal parent As TreePath, ByVal node As Object)
            Dim p As New List(Of Object)(If(parent Is Nothing, New Object() {}, parent.FullPath))
            p.Add(node)
            _path = p.ToArray()
        End Sub

        Public ReadOnly Property FullPath As Object()
            Get
                Return _path
            End Get
        End Property

        Public ReadOnly Property LastNode As Object
            Get
                Return If(_path.Length > 0, _path(_path.Length - 1), Nothing)
            End Get
        End Property

        Public ReadOnly Property FirstNode As Object
            Get
                Return If(_path.Length > 0, _path(0), Nothing)
            End Get
        End Property

        Public Function IsEmpty() As Boolean
            Return _path.Length = 0
        End Function

    End Class

    ''' <summary>What a TreeViewAdv asks of its data.</summary>
    Public Interface ITreeModel
        Function GetChildren(ByVal treePath As TreePath) As IEnumerable
        Function IsLeaf(ByVal treePath As TreePath) As Boolean
        Event NodesChanged As EventHandler(Of TreeModelEventArgs)
        Event NodesInserted As EventHandler(Of TreeModelEventArgs)
        Event NodesRemoved As EventHandler(Of TreeModelEventArgs)
        Event StructureChanged As EventHandler(Of TreePathEventArgs)
    End Interface

    Public Class TreePathEventArgs
        Inherits EventArgs

        Public Sub New()
            Me.New(TreePath.Empty)
        End Sub

        Public Sub New(ByVal path As TreePath)
            _path = If(path, TreePath.Empty)
        End Sub

        Private ReadOnly _path As TreePath

        Public ReadOnly Property Path As TreePath
            Get
                Return _path
            End Get
        End Property
    End Class

    ''' <summary>Children of a parent that changed, were inserted or were removed (with their indices).</summary>
    Public Class TreeModelEventArgs
        Inherits TreePathEventArgs

        Private ReadOnly _children As Object()
        Private ReadOnly _indices As Integer()

        Public Sub New(ByVal parent As TreePath, ByVal children As Object())
            Me.New(parent, Nothing, children)
        End Sub

        ''' <summary>
        ''' This stub turns null children into an empty array and does not compare the lengths of
        ''' indices and children; the library's TreeModelEventArgs throws ArgumentNullException on
        ''' null children and ArgumentException when indices are given with a length other than that
        ''' of children.
        ''' </summary>
        Public Sub New(ByVal parent As TreePath, ByVal indices As Integer(), ByVal children As Object())
            MyBase.New(parent)
            _children = If(children, New Object() {})
            If indices Is Nothing Then indices = New Integer() {}
            _indices = indices
        End Sub

        Public ReadOnly Property Children As Object()
            Get
                Return _children
            End Get
        End Property

        Public ReadOnly Property Indices As Integer()
            Get
                Return _indices
            End Get
        End Property
    End Class

End Namespace
