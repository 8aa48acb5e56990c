' Implements a tree node that owns its children, tracks its parent and its position among
' siblings, and reports changes to the nearest model found up the parent chain. Inserting,
' removing or replacing a child through Nodes updates the child's parent and index and shifts the
' indexes of later siblings. It then calls OnNodeInserted or OnNodeRemoved when that model
' implements ITreeModelEventHelper and its events aren't suspended. The Text, CheckState and Image
' setters raise OnNodesChanged the same way, but only on nodes that have a parent. The DataRow and
' DbDataReader constructors call the overridable Sync, which subclasses use to load their fields.
Imports Aga.Controls.Tree
Imports System.Collections.ObjectModel
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Events

Namespace UI.Tree

    Public Class BaseNode

        ''' <summary>
        ''' Child list of one owner. Collection(Of T) sends Add, Insert, Remove, Clear and the
        ''' indexer setter through the overrides below, so every change keeps the children's parent
        ''' and index fields in step with their slots.
        ''' </summary>
        Private Class BaseNodeCollection
            Inherits Collection(Of BaseNode)

            Private _owner As BaseNode

            Public Sub New(ByVal owner As BaseNode)
                _owner = owner
            End Sub

            ''' <summary>
            ''' Removes children from the end one at a time. Each child gets its parent and index
            ''' reset, and the model gets one removal event per child. Working from the end means no
            ''' sibling indexes need shifting.
            ''' </summary>
            Protected Overrides Sub ClearItems()
                While Me.Count <> 0
                    RemoveAt(Me.Count - 1)
                End While
            End Sub

            Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseNode)
                If item Is Nothing Then
                    Throw New ArgumentNullException("item")
                End If

                ' Inserting a node that already belongs to this owner does nothing: it is neither
                ' duplicated nor moved. A node under another parent is first removed there, which
                ' raises that parent's removal event.
                If Not item.Parent Is _owner Then
                    If Not item.Parent Is Nothing Then item.Parent.Nodes.Remove(item)
                    item._parent = _owner
                    item._index = index

                    ' Shifts the siblings at the target slot and after it up by one. Example:
                    ' inserting X at 1 into A0 B1 C2 gives A0 X1 B2 C3.
                    For i As Integer = index To Me.Count - 1
                        Me(i)._index += 1
                    Next

                    MyBase.InsertItem(index, item)

                    ' The model is looked up from the owner, so a subtree with no model anywhere
                    ' above it raises no events.
                    Dim oModel As ITreeModel = _owner.proFindModel
                    If oModel IsNot Nothing AndAlso TypeOf oModel Is ITreeModelEventHelper Then
                        Dim oHelper As ITreeModelEventHelper = DirectCast(oModel, ITreeModelEventHelper)
                        If Not oHelper.SuspendEvents Then
                            oHelper.OnNodeInserted(_owner, index, item)
                        End If
                    End If
                End If
            End Sub

            Protected Overrides Sub RemoveItem(ByVal index As Integer)
                ' The removed child is detached (parent Nothing, index -1) and later siblings
                ' shift down by one. The event fires after the base removal and carries the old
                ' index.
                Dim item As BaseNode = Me(index)
                item._parent = Nothing
                item._index = -1
                For i As Integer = index + 1 To Me.Count - 1
                    Me(i)._index -= 1
                Next

                MyBase.RemoveItem(index)

                Dim oModel As ITreeModel = _owner.proFindModel
                If oModel IsNot Nothing AndAlso TypeOf oModel Is ITreeModelEventHelper Then
                    Dim oHelper As ITreeModelEventHelper = DirectCast(oModel, ITreeModelEventHelper)
                    If Not oHelper.SuspendEvents Then
                        oHelper.OnNodeRemoved(_owner, index, item)
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Replacing runs as removals followed by an insert, so the model gets an event for
            ''' each rather than a change event. A child of this owner is moved to the slot.
            ''' </summary>
            Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As BaseNode)
                If item Is Nothing Then
                    Throw New ArgumentNullException("item")
                End If
                ' Example: X sits at 1 in A X B C and is set at 3. RemoveAt(3) drops C.
                ' RemoveAt(1) drops X. X is then inserted at 2, giving A B X. If X is already at
                ' index, the first removal detaches it and the second is skipped.
                Dim iOld As Integer = If(item._parent Is _owner, item._index, -1)
                RemoveAt(index)
                If item._parent Is _owner Then RemoveAt(item._index)
                InsertItem(If(iOld >= 0 AndAlso iOld < index, index - 1, index), item)
            End Sub

        End Class

        ''' <summary>
        ''' None means no value of its own, and the UserAllowedOperation getter then derives one
        ''' from the parent.
        ''' </summary>
        Public Enum UserAllowedOperationEnum As Byte
            None = 0
            Deny = 1
            PartiallyDeny = 2
            Allowed = 255
        End Enum

        ''' <summary>
        ''' None means the node takes its parent's value. CleanModelEventsSituation acts only on
        ''' NodeInserted and NodeChanged.
        ''' </summary>
        Public Enum ModelEventsSituationEnum As Byte
            None = 0
            NodeInserted = 1
            NodeChanged = 2
            Clean = 3
        End Enum

        Private _model As ITreeModel = Nothing
        Private _nodes As BaseNodeCollection = New BaseNodeCollection(Me)
        Private _parent As BaseNode = Nothing
        ''' <summary>
        ''' Stays -1 while the node is detached. Only BaseNodeCollection changes it.
        ''' </summary>
        Private _index As Integer = -1
        Private _text As String = String.Empty
        Private _checkState As CheckState = CheckState.Unchecked
        Private _image As Image = Nothing

        Private _tag As Object = Nothing

        Private _guid As Guid = Guid.Empty
        Private _guidparent As Guid = Guid.Empty
        Private _guidroot As Guid = Guid.Empty
        Private _moredata As String = String.Empty

        Private dtUltimaModifica As Date = Date.MinValue
        Private dtUltimoAggiornamento As Date = Date.MinValue

        ''' <summary>
        ''' Created when the first non-empty tooltip is stored, and dropped again by a
        ''' None-verbosity set.
        ''' </summary>
        Private dicToolTip As Dictionary(Of enTipVerbosity, String)

        Private byModelEventsSituation As ModelEventsSituationEnum = ModelEventsSituationEnum.None
        Private byUserAllowedOperation As UserAllowedOperationEnum = UserAllowedOperationEnum.None
        Private _currentrow As Data.DataRow = Nothing

        ''' <summary>
        ''' Compares references, so two distinct nodes with identical data are unequal. &lt;&gt; is
        ''' its negation.
        ''' </summary>
        Public Overloads Shared Operator =(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
            Return n1 Is n2
        End Operator

        Public Overloads Shared Operator <>(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
            Return Not n1 = n2
        End Operator

        ''' <summary>
        ''' Orders nodes by tree position: Nothing sorts first, a root comes before any other node,
        ''' a parent before its direct child, siblings by Index, and nodes with different parents by
        ''' comparing the deeper node's parent, or both parents at equal depth. Two roots do not
        ''' sort before each other. Example: siblings at index 1 and 3 give True.
        ''' </summary>
        Public Overloads Shared Operator <(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
            If n1 Is Nothing Then
                Return True
            ElseIf n2 Is Nothing Then
                Return False
            ElseIf n1 Is n2 Then
                Return False
            ElseIf n1.Parent Is Nothing Then
                Return n2.Parent IsNot Nothing
            ElseIf n2.Parent Is Nothing Then
                Return False
            ElseIf n1 Is n2.Parent Then
                Return True
            ElseIf n2 Is n1.Parent Then
                Return False
            ElseIf n1.Parent Is n2.Parent Then
                Return n1.Index < n2.Index
            Else
                Dim d1 As Integer = priDepth(n1)
                Dim d2 As Integer = priDepth(n2)
                If d1 > d2 Then
                    Return n1.Parent < n2
                ElseIf d2 > d1 Then
                    Return n1 < n2.Parent
                End If
                Return n1.Parent < n2.Parent
            End If
        End Operator

        ''' <summary>
        ''' Counts parent hops up to the root, so a root has depth 0. The &lt; operator recomputes
        ''' depths at each level it recurses through.
        ''' </summary>
        Private Shared Function priDepth(ByVal n As BaseNode) As Integer
            Dim d As Integer = 0
            While n.Parent IsNot Nothing
                d += 1
                n = n.Parent
            End While
            Return d
        End Function

        ''' <summary>
        ''' &gt; and &lt;= are built from &lt; and =, and &gt;= from &lt;, so all four follow the
        ''' ordering of &lt;.
        ''' </summary>
        Public Overloads Shared Operator >(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
            Return Not n1 <= n2
        End Operator

        Public Overloads Shared Operator <=(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
            Return n1 = n2 OrElse n1 < n2
        End Operator

        Public Overloads Shared Operator >=(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
            Return Not n1 < n2
        End Operator

        ''' <summary>
        ''' Only set on a node that holds a model. Descendants reach it through proFindModel.
        ''' Setting it raises no event.
        ''' </summary>
        Public Overridable Property Model() As ITreeModel
            Get
                Return _model
            End Get
            Set(ByVal value As ITreeModel)
                _model = value
            End Set
        End Property

        Public Overridable ReadOnly Property Nodes() As Collection(Of BaseNode)
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>
        ''' Reparents through the collections: removal from the old parent's Nodes, then Add at the
        ''' end of the new parent's Nodes. Index and events therefore come from BaseNodeCollection.
        ''' Assigning Nothing only detaches the node.
        ''' </summary>
        Public Overridable Property Parent() As BaseNode
            Get
                Return _parent
            End Get
            Set(ByVal value As BaseNode)
                If Not value Is _parent Then
                    If Not _parent Is Nothing Then _parent.Nodes.Remove(Me)
                    If Not value Is Nothing Then value.Nodes.Add(Me)
                End If
            End Set
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return _index
            End Get
        End Property

        ''' <summary>
        ''' A root or detached node has index -1, and index 0 has no predecessor. Both return
        ''' Nothing without reading _parent.
        ''' </summary>
        Public ReadOnly Property PreviousNode() As BaseNode
            Get
                Dim i As Integer = Index
                If i > 0 Then Return _parent.Nodes(i - 1)
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property NextNode() As BaseNode
            Get
                Dim i As Integer = Index
                ' The i >= 0 check keeps a detached node from dereferencing its null parent.
                If i >= 0 AndAlso i < _parent.Nodes.Count - 1 Then Return _parent.Nodes(i + 1)
                Return Nothing
            End Get
        End Property

        Public Overridable Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                ' Notifies only on an actual change, and proNotifyModel skips parentless nodes.
                If _text <> value Then
                    _text = value
                    proNotifyModel()
                End If
            End Set
        End Property

        ''' <summary>
        ''' On every read the model's OnCheckStateGetting can replace the stored state. A non-null
        ''' answer is written back into _checkState, so the last answer sticks even after the model
        ''' changes.
        ''' </summary>
        Public Overridable Property CheckState() As CheckState
            Get
                If Not Model Is Nothing AndAlso TypeOf Model Is ITreeModelEventHelper Then
                    Dim oArgs As BaseTreeModelDataCheckStateCancelEventArgs = DirectCast(Model, ITreeModelEventHelper).OnCheckStateGetting(Me)
                    If Not oArgs Is Nothing Then
                        _checkState = oArgs.CheckState
                    End If
                End If
                Return _checkState
            End Get
            Set(ByVal value As CheckState)
                Dim boPutValue As Boolean = True

                If Not Model Is Nothing AndAlso TypeOf Model Is ITreeModelEventHelper Then
                    ' The model can veto the change by returning False. Without an event helper
                    ' the value is always accepted.
                    boPutValue = DirectCast(Model, ITreeModelEventHelper).OnCheckStatePutting(Me, value)
                End If

                If boPutValue AndAlso _checkState <> value Then
                    _checkState = value
                    proNotifyModel()
                End If
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                ' Compared by reference, so assigning a different Image object with the same
                ' content still notifies.
                If _image IsNot value Then
                    _image = value
                    proNotifyModel()
                End If
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Return _tag
            End Get
            Set(ByVal value As Object)
                _tag = value
            End Set
        End Property

        ''' <summary>
        ''' Also stores the Guid in Tag, replacing anything placed there before.
        ''' </summary>
        Public Overridable Property GUID As Guid
            Get
                Return _guid
            End Get
            Set(ByVal value As Guid)
                _guid = value
                Me.Tag = value
            End Set
        End Property

        ''' <summary>
        ''' Cached on the first read once the parent's GUID is non-empty. After that it no longer
        ''' follows reparenting. While the parent's GUID is empty, it is re-read each time.
        ''' </summary>
        Public Overridable ReadOnly Property GUIDParent() As Guid
            Get
                If _guidparent = Guid.Empty AndAlso _parent IsNot Nothing Then
                    _guidparent = _parent.GUID
                    Return _parent.GUID
                Else
                    Return _guidparent
                End If
            End Get
        End Property

        ''' <summary>
        ''' Resolved only when this node's own Model, not an ancestor's, is a BaseTreeModel. It is
        ''' cached once it is non-empty.
        ''' </summary>
        Public Overridable ReadOnly Property GUIDRoot() As Guid
            Get
                If _guidroot = Guid.Empty AndAlso TypeOf Model Is BaseTreeModel Then
                    Dim oModel As BaseTreeModel = CType(Model, BaseTreeModel)
                    _guidroot = oModel.Root.GUID
                End If

                Return _guidroot
            End Get
        End Property

        Public Overridable Property MoreData() As String
            Get
                Return _moredata
            End Get

            Set(value As String)
                _moredata = value
            End Set
        End Property

        ''' <summary>
        ''' The setter is protected, so only subclasses such as the Sync overrides write it.
        ''' </summary>
        Public Overridable Property UltimaModifica() As Date
            Get
                Return Me.dtUltimaModifica
            End Get
            Protected Set(value As Date)
                Me.dtUltimaModifica = value
            End Set
        End Property

        Public Overridable Property UltimoAggiornamento() As Date
            Get
                Return Me.dtUltimoAggiornamento
            End Get

            Set(ByVal value As Date)
                Me.dtUltimoAggiornamento = value
            End Set
        End Property

        Public Overridable ReadOnly Property SupportedEditOperations() As enEditMenuState
            Get
                Return enEditMenuState.CanDisabled
            End Get
        End Property

        Public Overridable ReadOnly Property GroupName() As String
            Get
                Return _text
            End Get
        End Property

        Public Overridable ReadOnly Property IconState() As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Indeterminate counts as checked. Setting maps only to Checked or Unchecked and goes
        ''' through CheckState, so the model veto and the change event still apply.
        ''' </summary>
        Public Overridable Property IsChecked() As Boolean
            Get
                Return CheckState <> CheckState.Unchecked
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    CheckState = Windows.Forms.CheckState.Checked
                Else
                    CheckState = Windows.Forms.CheckState.Unchecked
                End If
            End Set
        End Property

        Public Overridable ReadOnly Property IsLeaf() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overridable ReadOnly Property ToolTip As String
            Get
                Return Me.ToolTip(enTipVerbosity.Normal)
            End Get
        End Property

        ''' <summary>
        ''' Reads return an empty string for None and for verbosities with no entry. Writes with
        ''' None drop an existing dictionary, whatever the value is. Otherwise a null or empty value
        ''' removes that verbosity's entry, and a non-empty one adds it or replaces it.
        ''' </summary>
        Public Overridable Property ToolTip(ByVal byVerbosity As enTipVerbosity) As String
            Get
                Dim sToolTip As String = String.Empty

                If byVerbosity = enTipVerbosity.None Then Return sToolTip

                If Me.dicToolTip Is Nothing OrElse Not Me.dicToolTip.TryGetValue(byVerbosity, sToolTip) Then
                    Return String.Empty
                Else
                    Return sToolTip
                End If
            End Get

            Friend Set(value As String)
                If byVerbosity = enTipVerbosity.None AndAlso Me.dicToolTip IsNot Nothing Then
                    Me.dicToolTip.Clear()
                    Me.dicToolTip = Nothing
                ElseIf Me.dicToolTip Is Nothing Then
                    If Not String.IsNullOrEmpty(value) Then
                        Me.dicToolTip = New Dictionary(Of enTipVerbosity, String) From {{byVerbosity, value}}
                    End If
                Else
                    If Me.dicToolTip.ContainsKey(byVerbosity) Then
                        Me.dicToolTip.Remove(byVerbosity)
                    End If

                    If Not String.IsNullOrEmpty(value) Then
                        Me.dicToolTip.Add(byVerbosity, value)
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' A node set to None walks up the parents on each read without storing the result. A root
        ''' set to None yields None.
        ''' </summary>
        Public Overridable Property ModelEventsSituation As ModelEventsSituationEnum
            Get
                If Me.byModelEventsSituation = ModelEventsSituationEnum.None Then
                    If Me.Parent IsNot Nothing Then
                        Return Me.Parent.ModelEventsSituation
                    Else
                        Return ModelEventsSituationEnum.None
                    End If
                Else
                    Return Me.byModelEventsSituation
                End If
            End Get

            Set(value As ModelEventsSituationEnum)
                Me.byModelEventsSituation = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike ModelEventsSituation, a value derived from the parent is stored in this node on
        ''' first read. Later changes on the parent therefore no longer reach it. Example: a parent
        ''' with PartiallyDeny gives the child a stored Deny. If the parent yields None, the child
        ''' stays None and asks again next time.
        ''' </summary>
        Public Overridable Property UserAllowedOperation As UserAllowedOperationEnum
            Get
                If Me.byUserAllowedOperation = UserAllowedOperationEnum.None Then
                    If Me.Parent IsNot Nothing Then
                        Select Case Me.Parent.UserAllowedOperation
                            Case UserAllowedOperationEnum.Deny, UserAllowedOperationEnum.PartiallyDeny
                                Me.byUserAllowedOperation = UserAllowedOperationEnum.Deny
                            Case UserAllowedOperationEnum.Allowed
                                Me.byUserAllowedOperation = UserAllowedOperationEnum.Allowed
                        End Select

                        Return Me.byUserAllowedOperation
                    Else
                        Return UserAllowedOperationEnum.None
                    End If
                Else
                    Return Me.byUserAllowedOperation
                End If
            End Get

            Set(value As UserAllowedOperationEnum)
                Me.byUserAllowedOperation = value
            End Set
        End Property

        Public Overridable Property CurrentRow As Data.DataRow
            Get
                Return _currentrow

            End Get

            Protected Friend Set(value As Data.DataRow)
                If Not _currentrow Is value Then
                    _currentrow = value
                End If
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Me.Text
        End Function

        ''' <summary>
        ''' Clears CurrentRow and all tooltips, then keeps the row. It returns True only for a
        ''' non-null row. Overrides call it first and read fields only on True.
        ''' </summary>
        Public Overridable Function Sync(ByVal row As Data.DataRow) As Boolean
            Me.CurrentRow = Nothing

            Me.ToolTip(enTipVerbosity.None) = String.Empty

            If row IsNot Nothing Then
                Me.CurrentRow = row
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Resets like the row version, but the reader is not kept, so CurrentRow stays Nothing.
        ''' </summary>
        Public Overridable Function Sync(ByVal rdr As Data.Common.DbDataReader) As Boolean
            Me.CurrentRow = Nothing

            Me.ToolTip(enTipVerbosity.None) = String.Empty

            If rdr IsNot Nothing Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' A node already in this list stays where it is.
        ''' </summary>
        Public Overridable Sub AddChild(ByVal nChild As BaseNode)
            If Not Me.Nodes.Contains(nChild) Then Me.Nodes.Add(nChild)
        End Sub

        Public Overridable Sub InsertChild(ByVal iIndex As Integer, ByVal nChild As BaseNode)
            Me.InsertChild(iIndex, nChild, False)
        End Sub

        ''' <summary>
        ''' Passing True only skips the linear Contains scan. InsertItem still ignores a child this
        ''' node already owns. An index outside 0..Count makes Collection throw
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Public Overridable Sub InsertChild(ByVal iIndex As Integer, ByVal nChild As BaseNode, boFasterUnsafer As Boolean)
            If Me.Nodes.Contains(nChild) AndAlso Not boFasterUnsafer Then Return
            Me.Nodes.Insert(iIndex, nChild)
        End Sub

        Public Overridable Function CheckRowVersion(ByVal row As Data.DataRow) As Boolean
            ' And evaluates both checks. A row has both versions when it is unchanged or modified,
            ' but not when it is newly added (no Original) or deleted (no Current).
            Return row.HasVersion(DataRowVersion.Current) And row.HasVersion(DataRowVersion.Original)
        End Function

        ''' <summary>
        ''' Runs only when this node's own stored situation is NodeInserted or NodeChanged, it has
        ''' children and its own Model is set. Each child whose effective situation matches is given
        ''' that value explicitly, so it keeps it after this node resets to None. With NodeInserted
        ''' an insertion event is also raised for that child at its index.
        ''' </summary>
        Public Overridable Sub CleanModelEventsSituation()
            If Me.byModelEventsSituation = ModelEventsSituationEnum.None OrElse Me.byModelEventsSituation > ModelEventsSituationEnum.NodeChanged OrElse Me.Nodes.Count = 0 OrElse Me.Model Is Nothing Then Return

            For i As Integer = 0 To Me.Nodes.Count - 1
                If Me.Nodes(i).ModelEventsSituation = Me.byModelEventsSituation Then
                    Select Case Me.byModelEventsSituation
                        Case ModelEventsSituationEnum.NodeInserted
                            If Model IsNot Nothing AndAlso TypeOf Model Is ITreeModelEventHelper Then
                                Dim oHelper As ITreeModelEventHelper = DirectCast(Model, ITreeModelEventHelper)
                                If Not oHelper.SuspendEvents Then
                                    oHelper.OnNodeInserted(Me, i, Me.Nodes(i))
                                End If
                            End If

                        Case ModelEventsSituationEnum.NodeChanged
                    End Select

                    Me.Nodes(i).ModelEventsSituation = Me.byModelEventsSituation
                End If

            Next

            Me.byModelEventsSituation = ModelEventsSituationEnum.None
        End Sub

#Region "Protected Methods"

        ''' <summary>
        ''' Returns the Model of this node or of the nearest ancestor that has one, or Nothing if
        ''' none does.
        ''' </summary>
        Protected Overridable Function proFindModel() As ITreeModel
            Dim node As BaseNode = Me
            Do While Not node Is Nothing
                If Not node.Model Is Nothing Then
                    Return node.Model
                Else
                    node = node.Parent
                End If
            Loop
            Return Nothing
        End Function

        Protected Overridable Sub proNotifyModel()
            If Me.Parent IsNot Nothing Then
                Dim oModel As ITreeModel = proFindModel()
                If oModel IsNot Nothing AndAlso TypeOf oModel Is ITreeModelEventHelper Then
                    Dim oHelper As ITreeModelEventHelper = DirectCast(oModel, ITreeModelEventHelper)
                    If Not oHelper.SuspendEvents Then
                        oHelper.OnNodesChanged(Me)
                    End If
                End If
            End If
        End Sub

#End Region

        Public Sub New()
            Me.dicToolTip = Nothing
        End Sub

        Public Sub New(ByVal row As Data.DataRow)
            Me.New(If(row Is Nothing, String.Empty, row.ToString))
            ' Sync is overridable, so a subclass override runs here, before the subclass
            ' constructor's own body.
            Me.Sync(row)
        End Sub

        Public Sub New(ByVal rdr As Data.Common.DbDataReader)
            Me.New(If(rdr Is Nothing, String.Empty, rdr.ToString))
            Me.Sync(rdr)
        End Sub

        Public Sub New(ByVal stextnew As String)
            MyClass.New()
            _text = stextnew
        End Sub

    End Class

End Namespace
