' Base for tree models built from BaseNode instances hanging under a Root node. Subclasses assign
' Root and supply children through proProcessChildrenInternal. GetPath and FindNode convert
' between nodes and TreePath objects by walking parent links up and matching references down.
' FindNodeByGUID searches depth-first by GUID. proCleanNode moves any child whose
' UltimoAggiornamento is older than a cutoff into a detached Trash node. Trash and Factory are
' created lazily on first use.
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Tree
Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports System.Linq
Namespace Core.UI.Tree.Models
  Public MustInherit Class AbstractBaseTreeModel
    '--------------------------------------------------------------------------------
    Private _root As BaseNode = Nothing
    ''' <summary>
    ''' This detached node takes the children removed by proCleanNode. It is never attached under
    ''' Root.
    ''' </summary>
    Private _trash As BaseNode = Nothing
    Private _factory As BaseNodeFactory = Nothing
    '--------------------------------------------------------------------------------
    Public Property Root As BaseNode
      Get
        Return _root
      End Get
      Protected Set(value As BaseNode)
        _root = value
      End Set
    End Property
    '--------------------------------------------------------------------------------
    Protected Overridable ReadOnly Property Trash As BaseNode
      Get
        ' Created on first use, and the same node then collects every cleaned child.
        If _trash Is Nothing Then _trash = New BaseNode
        Return _trash
      End Get
    End Property 'Trash
    '--------------------------------------------------------------------------------
    Public ReadOnly Property Nodes As Collection(Of BaseNode)
      Get
        ' Root must be assigned before this is read, because the children come straight from it.
        Return _root.Nodes
      End Get
    End Property
    '--------------------------------------------------------------------------------
    Public ReadOnly Property Factory As BaseNodeFactory
      Get
        ' Created lazily, so every caller shares one factory per model.
        If _factory Is Nothing Then _factory = New BaseNodeFactory
        Return _factory
      End Get
    End Property
    '--------------------------------------------------------------------------------
    Protected MustOverride Function proProcessChildrenInternal(ByRef nParent As BaseNode) As System.Collections.IEnumerable
    '--------------------------------------------------------------------------------
    Public Function GetPath(node As BaseNode) As TreePath
      ' Root maps to the empty path, which is also what FindNode turns back into Root.
      If node Is _root Then
        Return TreePath.Empty
      End If

      ' The node must sit under Root, because the walk below stops only when it reaches Root.
      Dim stack As New Stack(Of Object)

      While node IsNot _root
        stack.Push(node)
        node = node.Parent
      End While

      ' Stack.ToArray returns items in pop order, so the path runs from the top-level child down
      ' to the node. For Root > A > B > C, the pushes go C, B, A and the array comes out as A, B,
      ' C.
      Return New TreePath(stack.ToArray())
    End Function 'GetPath
    '--------------------------------------------------------------------------------
    Public Function FindNode(path As TreePath) As BaseNode
      ' The empty path stands for Root itself, which matches the result of GetPath for Root.
      If path.IsEmpty() Then
        Return _root
      Else
        ' The match starts at level 0, comparing the children of Root with the first element of
        ' the path.
        Return priFindNode(_root, path, 0)
      End If
    End Function 'FindNode
    '--------------------------------------------------------------------------------
    Public Function FindNodeByGUID(gGUID As Guid) As BaseNode
      ' The default searches the whole tree, not only the direct children of Root.
      Return proFindNodeByGUID(_root, gGUID, True)
    End Function 'FindNodeByGUID
    '--------------------------------------------------------------------------------
    Public Function FindNodeByGUID(gGUID As Guid, boSubSearch As Boolean) As BaseNode
      Return proFindNodeByGUID(_root, gGUID, boSubSearch)
    End Function 'FindNodeByGUID
    '--------------------------------------------------------------------------------
    Protected Overridable Function proCleanNode(nParent As BaseNode) As Integer
      ' Now and the current child count are used as the cutoff, so every child with a timestamp
      ' before this moment is moved.
      Return proCleanNode(nParent, Now, nParent.Nodes.Count)
    End Function
    '--------------------------------------------------------------------------------
    Protected Overridable Function proCleanNode(nParent As BaseNode, dtUltimoAggiornamento As Date, iTotPreviousNodes As Integer) As Integer
      '-- get no cast nodes
      If iTotPreviousNodes > 0 Then
        ' Collects the stale children before moving any of them, so the loop over nParent.Nodes
        ' has finished before any child is passed to Trash.AddChild.
        Dim arrNoCast As List(Of BaseNode) = New List(Of BaseNode)(iTotPreviousNodes)

        For Each nChild As BaseNode In nParent.Nodes
          ' A child stamped exactly at the cutoff stays. For three children where two are stamped
          ' earlier than the cutoff, two are collected.
          If nChild.UltimoAggiornamento < dtUltimoAggiornamento Then arrNoCast.Add(nChild)
        Next

        '-- move to trash
        Dim iTot As Integer = 0
        For Each nChild As BaseNode In arrNoCast
          Trash.AddChild(nChild)
          iTot += 1
        Next
        ' The count of moved children, for example 2 in that case.
        Return iTot
      Else
        ' A caller-supplied count of zero skips the whole scan, even if the parent has children.
        Return 0
      End If
    End Function 'proCleanNode
    '--------------------------------------------------------------------------------
    Protected Function proFindNodeByGUID(nRoot As BaseNode, gGUID As Guid, boSubSearch As Boolean) As BaseNode
      ' The search is depth-first and checks each child before going into its subtree, and the
      ' first match found wins. With boSubSearch False only the direct children are compared.
      For Each nChild As BaseNode In nRoot.Nodes
        If nChild.GUID = gGUID Then
          Return nChild
        ElseIf boSubSearch AndAlso nChild.Nodes IsNot Nothing AndAlso nChild.Nodes.Count > 0 Then
          Dim nResult As BaseNode = proFindNodeByGUID(nChild, gGUID, True)
          If nResult IsNot Nothing Then Return nResult
        End If
      Next
      '-- not found
      Return Nothing
    End Function 'proFindNodeByGUID
    '--------------------------------------------------------------------------------
    Private Function priFindNode(nRoot As BaseNode, tPath As TreePath, iLevel As Integer) As BaseNode
      ' Each level is matched by reference identity against the path element, not by value.
      For Each nChild In nRoot.Nodes
        If nChild Is tPath.FullPath(iLevel) Then
          If iLevel = tPath.FullPath.Length - 1 Then
            Return nChild
          Else
            ' Only the first child that matches is followed, and if the deeper levels fail the
            ' result is Nothing, without trying later siblings.
            Return priFindNode(nChild, tPath, iLevel + 1)
          End If
        End If
      Next
      Return Nothing
    End Function 'priFindNode
    '--------------------------------------------------------------------------------


  End Class 'AbstractBaseTreeModel
End Namespace 'Jallavik.ADR.Core.UI.Tree.Models
