' Shows the rows of a bound list as a tree: each Group added to the control becomes one nesting
' level keyed on a row property, and the rows themselves become leaf dbTreeNodes. Setting
' DataSource obtains a CurrencyManager from the BindingContext, and BuildTree walks its list once,
' in list order, opening a group node whenever the GroupBy value changes from the previous row. It
' hands rows to the recursive AddNodes, and the two share one list index passed by reference.
' Group nodes whose GroupName equals DummySign are filled on demand through eBuildTreeOnDemand,
' and selecting a node moves the CurrencyManager to the row that built it.
Imports Jallavik.Framework.UI
Imports System.ComponentModel

Namespace Jallavik.Framework.UI

    Public Class ucDBTreeView
        Inherits TreeView

        '' Evento BuildTreeOnDemand
        Public Delegate Sub eBuildTreeOnDemandEventHandler(ByVal nNode As ucDBTreeView.dbTreeNode, ByVal sGroupName As String)
        ''' <summary>
        ''' Raised from OnMouseDown when an empty, collapsed node whose GroupName equals DummySign
        ''' is clicked in its indent area; the handler is expected to add children to nNode.Nodes,
        ''' and sGroupName always receives the current DummySign.
        ''' </summary>
        Public Event eBuildTreeOnDemand As eBuildTreeOnDemandEventHandler
        '' Gestione raggruppamento
        Private m_autoBuild As Boolean = True

        ''' <summary>
        ''' GroupName that marks nodes as filled on demand; while it is empty, neither the plus
        ''' drawing nor the on-demand click handling applies.
        ''' </summary>
        Private sDummySign As String = String.Empty
        '' Gestione attributi dataBinding
        Private m_currencyManager As CurrencyManager = Nothing

        ''' <summary>
        ''' Leaf settings, normally set through SetLeafData: AddNodes reads them only at the deepest
        ''' level, after every Group has been used up.
        ''' </summary>
        Private m_ValueMember As String
        Private m_DisplayMember As String
        ''' <summary>
        ''' Holds the DataSource value itself; the rows are always read through
        ''' m_currencyManager.List rather than from this field.
        ''' </summary>
        Private m_oDataSource As Object

        ''' <summary>
        ''' Ordered list of Group objects: index 0 is the top level of the tree, and each following
        ''' entry nests one level deeper.
        ''' </summary>
        Private treeGroups As New ArrayList


#Region " Classe dbTreeNode "
        ''' <summary>
        ''' TreeNode that also keeps the row it was built from (Item), a key value (Value), the name
        ''' of the Group or leaf set that produced it, and the row's list index (Position), which
        ''' OnAfterSelect uses to move the CurrencyManager.
        ''' </summary>
        Public Class dbTreeNode
            Inherits TreeNode

            Private sGroupName As String
            Private objItem As Object
            Private objValue As Object
            ''' <summary>
            ''' Index in the CurrencyManager list of the row that created the node; for a group node
            ''' this is the first row of that group.
            ''' </summary>
            Private iPosition As Integer

            ' indica il numero dei nodi verso sx
            Private iNodoSX As Integer = 0
            Private iNodoDX As Integer = 0

            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Used for group nodes and for leaves built without DisplayMember/ValueMember, so each
            ''' can carry its own images.
            ''' </summary>
            Public Sub New(ByVal groupName As String, ByVal text As String, ByVal item As Object, ByVal value As Object, ByVal imageIndex As Integer, ByVal selectedImgIndex As Integer, ByVal position As Integer)
                MyBase.New()
                Me.GroupName = groupName
                Me.Text = text
                Me.Item = item
                Me.Value = value
                Me.ImageIndex = imageIndex
                Me.SelectedImageIndex = selectedImgIndex
                Me.iPosition = position
            End Sub
            ''' <summary>
            ''' Leaves ImageIndex and SelectedImageIndex unset, so the node shows the images set on
            ''' the TreeView, which SetLeafData assigns.
            ''' </summary>
            Public Sub New(ByVal groupName As String, ByVal text As String, ByVal item As Object, ByVal value As Object, ByVal position As Integer)
                MyBase.New()
                Me.GroupName = groupName
                Me.Text = text
                Me.Item = item
                Me.Value = value
                Me.iPosition = position
            End Sub
            Public Property GroupName() As String
                Get
                    Return sGroupName
                End Get
                Set(ByVal Value As String)
                    sGroupName = Value
                End Set
            End Property

            Public Property Item() As Object
                Get
                    Return objItem
                End Get
                Set(ByVal Value As Object)
                    objItem = Value
                End Set
            End Property

            Public Property Value() As Object
                Get
                    Return objValue
                End Get
                Set(ByVal Value As Object)
                    objValue = Value
                End Set
            End Property
            Public ReadOnly Property Position() As Integer
                Get
                    Return Me.iPosition
                End Get
            End Property

            Public Property NodoSX() As Integer
                Get
                    Return Me.iNodoSX
                End Get
                Set(ByVal Value As Integer)
                    Me.iNodoSX = Value
                End Set
            End Property
            Public Property NodoDX() As Integer
                Get
                    Return Me.iNodoDX
                End Get
                Set(ByVal Value As Integer)
                    Me.iNodoDX = Value
                End Set
            End Property
        End Class
#End Region

#Region " Classe Group "
        Public Class Group

            Private groupName As String
            Private groupByMember As String
            Private groupByDisplayMember As String
            Private groupByValueMember As String
            Private groupImageIndex As Integer
            Private groupSelectedImageIndex As Integer

            ''' <summary>
            ''' Name becomes the GroupName of every node this level creates and is the key
            ''' RemoveGroup(String) searches for; GroupBy names the property whose change in value
            ''' opens a new node, and DisplayMember and ValueMember give that node's Text and Value
            ''' from the group's first row.
            ''' </summary>
            Public Sub New(ByVal name As String, ByVal groupBy As String, ByVal displayMember As String, ByVal valueMember As String, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer)
                Me.ImageIndex = imageIndex
                Me.Name = name
                Me.GroupBy = groupBy
                Me.DisplayMember = displayMember
                Me.ValueMember = valueMember
                Me.SelectedImageIndex = selectedImageIndex
            End Sub

            Public Sub New(ByVal name As String, ByVal groupBy As String, ByVal displayMember As String, ByVal valueMember As String, ByVal imageIndex As Integer)
                ' Uses the same image whether the node is selected or not.
                Me.New(name, groupBy, displayMember, valueMember, imageIndex, imageIndex)
            End Sub

            Public Sub New(ByVal name As String, ByVal groupBy As String)
                ' Uses the GroupBy property for text and value too, and -1 for both images.
                Me.New(name, groupBy, groupBy, groupBy, -1, -1)
            End Sub

            Public Property SelectedImageIndex() As Integer
                Get
                    Return groupSelectedImageIndex
                End Get
                Set(ByVal Value As Integer)
                    groupSelectedImageIndex = Value
                End Set
            End Property

            Public Property ImageIndex() As Integer
                Get
                    Return groupImageIndex
                End Get
                Set(ByVal Value As Integer)
                    groupImageIndex = Value
                End Set
            End Property

            Public Property Name() As String
                Get
                    Return groupName
                End Get
                Set(ByVal Value As String)
                    groupName = Value
                End Set
            End Property

            Public Property GroupBy() As String
                Get
                    Return groupByMember
                End Get
                Set(ByVal Value As String)
                    groupByMember = Value
                End Set
            End Property

            Public Property DisplayMember() As String
                Get
                    Return groupByDisplayMember
                End Get
                Set(ByVal Value As String)
                    groupByDisplayMember = Value
                End Set
            End Property

            Public Property ValueMember() As String
                Get
                    Return groupByValueMember
                End Get
                Set(ByVal Value As String)
                    groupByValueMember = Value
                End Set
            End Property

        End Class
#End Region

        Public Sub New()
            '' richiama il metodo che costruisce l'interfaccia del controllo.
            '' Questo e' un requisito necessario per la compilazione.
            InitializeComponent()

        End Sub

        Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(pe)

        End Sub
        ''' <summary>
        ''' When True, setting DataSource and adding or removing groups rebuild the tree at once;
        ''' setting DisplayMember, ValueMember or SetLeafData never rebuilds.
        ''' </summary>
        Public Property AutoBuildTree() As Boolean
            Get
                Return m_autoBuild
            End Get
            Set(ByVal Value As Boolean)
                m_autoBuild = Value
            End Set
        End Property

        Public Property DummySign() As String
            Get
                Return sDummySign
            End Get
            Set(ByVal Value As String)
                sDummySign = Value
            End Set
        End Property

        ''' <summary>
        ''' Overlays a plus image on nodes still waiting to be filled on demand; it acts only in
        ''' OwnerDrawAll mode, with DummySign set, on a childless dbTreeNode whose GroupName is
        ''' DummySign.
        ''' </summary>
        Private Sub ucDBTreeView_DrawNode(ByVal sender As Object, ByVal e As DrawTreeNodeEventArgs) Handles Me.DrawNode
            Try
                If Not e.Node Is Nothing Then
                    If DrawMode = TreeViewDrawMode.OwnerDrawAll AndAlso _
                        DummySign <> "" AndAlso _
                        IsLeafNode(e.Node) AndAlso _
                        TypeOf e.Node Is dbTreeNode Then

                        Dim bIsGroup As Boolean = (CType(e.Node, dbTreeNode).GroupName = DummySign)
                        If bIsGroup Then
                            '' Vengono salvati i dati sulle dimensioni dell'oggetto prima che venga
                            '' modificato per non alterare i metodi paint del controllo.

                            '' bound dell'oggetto prima della modifica
                            Dim drawBounds As Rectangle = e.Bounds

                            '' calcolo degli spostamenti in funzione del livello
                            '' del nodo da disegnare
                            Dim imgMiddle As Integer = (ItemHeight - 9) \ 2
                            ' Horizontal offset of the node's indent column; with ItemHeight 16
                            ' the image middle is (16 - 9) \ 2 = 3, so a level-1 node with Indent
                            ' 19 gets a delta of 1 * 19 + 3 = 22.
                            Dim delta As Integer = e.Node.Level * Indent + imgMiddle

                            '' posizione del disegno prima del paint
                            drawBounds.X += delta
                            drawBounds.Y += imgMiddle
                            '' disegna il + verde quando il nodo non e' stato ancora
                            '' espanso
                            If Not e.Node.IsExpanded Then
                                ' Once the node is expanded the plus is no longer drawn, so an
                                ' expanded node that is still empty shows no marker.
                                e.Graphics.DrawImage(My.Resources.nodeplus, New Point(drawBounds.X + 5, drawBounds.Y + 1))
                            End If

                        End If
                    End If
                End If
            Catch ex As Exception
            Finally
                ' Runs on every call, even when the drawing above throws, whose exception is
                ' discarded, so each node still gets the standard TreeView drawing.
                e.DrawDefault = True
            End Try

        End Sub

        ''' <summary>
        ''' A click in the indent area of an empty DummySign node is handled here rather than by the
        ''' base TreeView: an expanded node is collapsed, a collapsed one is filled through
        ''' eBuildTreeOnDemand. In every other case the click goes straight to the base class.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            Dim htInfo As TreeViewHitTestInfo = HitTest(e.X, e.Y)
            Dim bMouseHandler As Boolean = False

            ' A childless node has no plus/minus box, so a click left of its text reports Indent
            ' rather than PlusMinus.
            If htInfo.Location = TreeViewHitTestLocations.Indent Then
                '' E' stato cliccato un nodo di raggruppamento
                If Not htInfo.Node Is Nothing Then
                    If TypeOf htInfo.Node Is dbTreeNode Then
                        Dim TempNode As ucDBTreeView.dbTreeNode = htInfo.Node
                        If TempNode.GroupName = DummySign Then
                            ' Only nodes that are still empty are filled; after children are added
                            ' the node is handled by the base TreeView like any other.
                            If TempNode.GetNodeCount(False) = 0 Then
                                If TempNode.IsExpanded = True Then
                                    TempNode.Collapse()
                                Else
                                    '' popola il nodo a run-time
                                    RaiseEvent eBuildTreeOnDemand(TempNode, DummySign)
                                    ' If the handler added nothing, the original click falls
                                    ' through to the base class below.
                                    If TempNode.GetNodeCount(False) > 0 Then
                                        Dim ev As New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)
                                        ' The repeated call now sees a node with children, so it
                                        ' goes directly to MyBase.OnMouseDown; the flag then stops
                                        ' the base handler from also receiving the original click.
                                        Me.OnMouseDown(ev)
                                        bMouseHandler = True
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End If

            If Not bMouseHandler Then
                MyBase.OnMouseDown(e)
            End If

        End Sub
        ''' <summary>
        ''' Accepts an IList or an IListSource that holds a single list; Nothing clears the tree and
        ''' the binding instead of raising an error.
        ''' </summary>
        <Category("Data")> _
        Public Property DataSource() As Object
            Get
                Return m_oDataSource
            End Get
            Set(ByVal Value As Object)
                If Value Is Nothing Then
                    m_oDataSource = Nothing
                    m_currencyManager = Nothing
                    Nodes.Clear()
                    Return
                End If
                ' Anything else is rejected with a generic Exception before any state changes, so
                ' the previous binding and tree stay as they were.
                If Not TypeOf Value Is IList AndAlso Not TypeOf Value Is IListSource Then
                    Throw New Exception("Invalid DataSource")
                End If
                If TypeOf Value Is IListSource Then
                    ' An IListSource that reports ContainsListCollection holds several lists, and
                    ' the tree cannot choose one among them.
                    If CType(Value, IListSource).ContainsListCollection Then
                        Throw New Exception("Invalid DataSource")
                    End If
                End If

                m_oDataSource = Value
                ' The CurrencyManager comes from this control's BindingContext, so other controls
                ' on the same binding context that bind to the same object share its Position with
                ' this tree.
                m_currencyManager = CType(BindingContext.Item(Value), CurrencyManager)
                If AutoBuildTree Then
                    BuildTree()
                End If
            End Set
        End Property

        <Category("Data")> _
        Public Property ValueMember() As String
            Get
                Return m_ValueMember
            End Get
            Set(ByVal Value As String)
                m_ValueMember = Value

            End Set
        End Property

        <Category("Data")> _
        Public Property DisplayMember() As String
            Get
                Return m_DisplayMember
            End Get
            Set(ByVal Value As String)
                m_DisplayMember = Value

            End Set
        End Property

        ''' <summary>
        ''' Reads ValueMember from the row at index; an empty ValueMember or an index outside 0 to
        ''' Count - 1 returns Nothing. DataSource must already be set, because the CurrencyManager
        ''' is used without a check.
        ''' </summary>
        Public Function GetValue(ByVal index As Integer) As Object
            Dim list As IList = m_currencyManager.List

            If Not list Is Nothing Then
                If ValueMember <> "" Then
                    If index >= 0 AndAlso index < list.Count Then
                        Return m_currencyManager.GetItemProperties.Item(ValueMember).GetValue(list(index))
                    End If
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Same lookup as GetValue, but it reads DisplayMember.
        ''' </summary>
        Public Function GetDisplay(ByVal index As Integer) As Object
            Dim list As IList = m_currencyManager.List

            If Not list Is Nothing Then
                If DisplayMember <> "" Then
                    If index >= 0 AndAlso index < list.Count Then
                        Return m_currencyManager.GetItemProperties.Item(DisplayMember).GetValue(list(index))
                    End If
                End If
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Rebuilds the whole tree from the bound list in one forward pass; with no DataSource it
        ''' only clears the nodes. Rows are grouped by runs, so the list should be sorted by the
        ''' GroupBy properties in group order. For example, with one group on Country and rows A, A,
        ''' B the result is A{row 0, row 1} and B{row 2}; rows A, B, A produce three top nodes A, B,
        ''' A.
        ''' </summary>
        Public Sub BuildTree()
            Dim List As IList
            Dim CurrCollection As TreeNodeCollection

            '' Cancello tutti i nodi del controllo
            Nodes.Clear()

            If Not m_currencyManager Is Nothing Then
                If Not m_currencyManager.List Is Nothing Then
                    List = m_currencyManager.List
                    CurrCollection = Nodes
                    Dim CurrGroup As Integer = 0
                    Dim ListIndex As Integer = 0


                    ' Only the first group is handled here; each deeper level and the leaves are
                    ' built by AddNodes, which moves ListIndex forward through its ByRef
                    ' parameter.
                    If treeGroups.Count > CurrGroup Then
                        Dim grp As Group = CType(treeGroups(CurrGroup), Group)
                        Dim TempNode As dbTreeNode = Nothing
                        Dim GroupByProp As PropertyDescriptor = m_currencyManager.GetItemProperties.Item(grp.GroupBy)
                        Dim ValueProp As PropertyDescriptor = m_currencyManager.GetItemProperties.Item(grp.ValueMember)
                        Dim DisplayProp As PropertyDescriptor = m_currencyManager.GetItemProperties.Item(grp.DisplayMember)
                        Dim OldValue As String = Nothing
                        Dim CurrItem As Object

                        While ListIndex < List.Count
                            CurrItem = List(ListIndex)

                            ' Creating a group node does not move ListIndex, so on the next pass
                            ' the same row matches OldValue and falls to the Else branch, which
                            ' sends it into the new node's children.
                            If OldValue Is Nothing OrElse GroupByProp.GetValue(CurrItem).ToString <> OldValue Then
                                OldValue = GroupByProp.GetValue(CurrItem).ToString
                                If Not DisplayProp Is Nothing Then
                                    TempNode = New dbTreeNode(grp.Name, DisplayProp.GetValue(CurrItem).ToString, CurrItem, ValueProp.GetValue(List.Item(ListIndex)), grp.ImageIndex, grp.SelectedImageIndex, ListIndex)
                                    CurrCollection.Add(TempNode)
                                End If
                            Else
                                ' AddNodes always consumes at least one row, either as a leaf or
                                ' through a nested group, so the loop keeps advancing.
                                If Not TempNode Is Nothing Then
                                    AddNodes(CurrGroup, ListIndex, TempNode.Nodes, grp.GroupBy)
                                Else
                                    ' With no DisplayProp no group node is ever created, so the
                                    ' rows are skipped one at a time rather than placed in the
                                    ' tree.
                                    ListIndex += 1
                                End If
                            End If
                        End While


                    Else
                        ' With no groups every row becomes a top-level leaf; the empty field name
                        ' makes AddNodes go straight to its leaf branch.
                        While ListIndex < List.Count
                            '' Crea i nodi figlio
                            AddNodes(CurrGroup, ListIndex, Nodes, "")
                        End While
                    End If


                    ' Selecting the first node raises AfterSelect, which moves the CurrencyManager
                    ' to that node's row.
                    If Nodes.Count > 0 Then
                        SelectedNode = Nodes(0)
                    End If
                End If
            End If

        End Sub
        ''' <summary>
        ''' Fills currNodes with the level after currGroupIndex: the next Group while groups remain,
        ''' otherwise a single leaf. currentListIndex is ByRef so the caller continues from the
        ''' first row this call did not consume. prevGroupByField is the parent level's GroupBy and
        ''' bounds how far this call may read.
        ''' </summary>
        Private Sub AddNodes(ByVal currGroupIndex As Integer, ByRef currentListIndex As Integer, ByVal currNodes As TreeNodeCollection, ByVal prevGroupByField As String)
            Dim List As IList = m_currencyManager.List
            '' dichiaro i sort
            Dim PrevGroupByProp As PropertyDescriptor = Nothing
            Dim OldPrevGroupByProp As String = Nothing

            ' An empty field means there is no parent group; this happens only when BuildTree has
            ' no groups, and that call takes the leaf branch.
            If prevGroupByField <> "" Then
                PrevGroupByProp = m_currencyManager.GetItemProperties.Item(prevGroupByField)
            End If


            ' The parameter is ByVal, so this step changes only this call's level, not the
            ' caller's.
            currGroupIndex += 1

            ' Another group remains: build its nodes while the rows still belong to the parent;
            ' otherwise make one leaf from the current row.
            If treeGroups.Count > currGroupIndex Then
                '' Stiamo gestendo un gruppo
                '' considero il successivo pattern
                Dim grp As Group = CType(treeGroups(currGroupIndex), Group)

                '' dichiarazioni delle proprietà del levello corrente
                Dim GroupByProp As PropertyDescriptor = Nothing
                Dim ValueProp As PropertyDescriptor = Nothing
                Dim DisplayProp As PropertyDescriptor = Nothing

                GroupByProp = m_currencyManager.GetItemProperties.Item(grp.GroupBy)
                ValueProp = m_currencyManager.GetItemProperties.Item(grp.ValueMember)
                DisplayProp = m_currencyManager.GetItemProperties.Item(grp.DisplayMember)

                Dim OldValue As String = Nothing


                '' verifico di essere nella lista
                If List.Count > currentListIndex Then
                    ' Parent value at entry; the loop below stops at the first row whose parent
                    ' value differs from it.
                    If Not PrevGroupByProp Is Nothing Then
                        OldPrevGroupByProp = PrevGroupByProp.GetValue(List(currentListIndex)).ToString
                    End If
                    Dim TempNode As dbTreeNode = Nothing
                    Dim CurrItem As Object
                    ' Row at entry, used by SameEnclosingGroups to check that every outer group
                    ' still has the value it had when this call began.
                    Dim EntryItem As Object = List(currentListIndex)

                    ' The loop stops as soon as the value of the parent group, or of any outer
                    ' group, differs from its value at entry. Control then returns to the caller so
                    ' it can start the next sibling group.
                    While currentListIndex < List.Count AndAlso Not PrevGroupByProp Is Nothing AndAlso PrevGroupByProp.GetValue(List(currentListIndex)).ToString = OldPrevGroupByProp AndAlso SameEnclosingGroups(currGroupIndex, EntryItem, List(currentListIndex))
                        '' se sono nella lista e se cambiando il raggruppamento e' cambiato il valore del raggruppamento
                        '' precedente allora mi devo fermare.
                        CurrItem = List(currentListIndex)
                        ' Same pattern as BuildTree: a changed value opens a new node without
                        ' consuming the row, and the next pass sends that row one level deeper.
                        If OldValue Is Nothing OrElse GroupByProp.GetValue(CurrItem).ToString <> OldValue Then
                            OldValue = GroupByProp.GetValue(CurrItem).ToString
                            TempNode = New dbTreeNode(grp.Name, DisplayProp.GetValue(CurrItem).ToString, CurrItem, ValueProp.GetValue(List.Item(currentListIndex)), grp.ImageIndex, grp.SelectedImageIndex, currentListIndex)
                            currNodes.Add(TempNode)
                        Else
                            If Not TempNode Is Nothing Then
                                ' The recursive call returns when the parent or an outer group
                                ' value changes, or at the end of the list; this loop then tests
                                ' its own conditions again with the advanced index.
                                AddNodes(currGroupIndex, currentListIndex, TempNode.Nodes, grp.GroupBy)
                            Else
                                ' Reached only when the very first row matched OldValue, which
                                ' cannot happen because OldValue starts as Nothing; it keeps the
                                ' loop advancing anyway.
                                currentListIndex += 1
                            End If
                        End If
                    End While

                End If

            Else
                '' aggiungo il nodo solo se nel check option ho abilitato almeno
                '' displayMember e ValueMember
                Dim TempChild As dbTreeNode = Nothing
                ' A leaf is added only when DisplayMember and ValueMember both resolve and the row
                ' has a usable value.
                Dim bItemEnabled As Boolean = False
                '' prendo l'item e lo aggiungo alla treenodecollection
                Dim CurrItem As Object = m_currencyManager.List.Item(currentListIndex)
                ' With both members set, the leaf's text and value come from the row; otherwise
                ' the branch at the bottom builds a leaf labelled with the list index.
                If Not DisplayMember Is Nothing AndAlso Not ValueMember Is Nothing AndAlso DisplayMember <> "" AndAlso ValueMember <> "" Then
                    Dim DisplayProp, ValueProp As PropertyDescriptor
                    DisplayProp = m_currencyManager.GetItemProperties.Item(DisplayMember)
                    ValueProp = m_currencyManager.GetItemProperties.Item(ValueMember)
                    '' Assegni le proprietà ai vari oggetti
                    If Not DisplayProp Is Nothing AndAlso Not ValueProp Is Nothing Then
                        ' Reads the value once to test it for Nothing and once to convert it, so a
                        ' Nothing display value gives a Nothing text instead of an exception.
                        Dim DisplayText As String = If(DisplayProp.GetValue(CurrItem) Is Nothing, Nothing, DisplayProp.GetValue(CurrItem).ToString)
                        Dim ValueProper As Object = ValueProp.GetValue(CurrItem)
                        If Not DisplayText Is Nothing AndAlso Not ValueProper Is Nothing Then
                            ' A Guid.Empty or DBNull key marks a row with no value: no leaf is
                            ' made, but the row is still consumed below.
                            If TypeOf ValueProper Is System.Guid Then
                                If CType(ValueProper, System.Guid) = System.Guid.Empty Then
                                    bItemEnabled = False
                                Else
                                    bItemEnabled = True
                                End If
                            ElseIf TypeOf ValueProper Is System.DBNull Then
                                bItemEnabled = False
                            Else
                                bItemEnabled = True
                            End If

                            If bItemEnabled Then
                                ' The leaf's GroupName is the control's Tag, which SetLeafData
                                ' sets to its name argument; no Tag gives an empty GroupName.
                                TempChild = New dbTreeNode(If(Me.Tag Is Nothing, "", Me.Tag.ToString), DisplayText, CurrItem, ValueProper, currentListIndex)
                            End If
                        End If
                    End If
                Else
                    ' Fallback leaf: the text is the row index (row 3 shows "3") and both Item and
                    ' Value hold the row object itself.
                    TempChild = New dbTreeNode("", currentListIndex.ToString, CurrItem, CurrItem, Me.ImageIndex, Me.SelectedImageIndex, currentListIndex)
                End If

                If Not TempChild Is Nothing Then
                    currNodes.Add(TempChild)
                End If

                ' Runs whether or not a leaf was added, so each leaf call consumes exactly one row
                ' and the callers' loops always advance.
                currentListIndex += 1
            End If
        End Sub

        ''' <summary>
        ''' True when every group before groupCount has the same GroupBy text for both rows. For
        ''' example, with groups Country and City, groupCount 2, first row (IT, Rome) and current
        ''' row (FR, Rome) gives False at i = 0, so a third level stops even though City still
        ''' matches.
        ''' </summary>
        Private Function SameEnclosingGroups(ByVal groupCount As Integer, ByVal firstItem As Object, ByVal currItem As Object) As Boolean
            For i As Integer = 0 To groupCount - 1
                Dim prop As PropertyDescriptor = m_currencyManager.GetItemProperties.Item(CType(treeGroups(i), Group).GroupBy)
                If prop.GetValue(firstItem).ToString <> prop.GetValue(currItem).ToString Then
                    Return False
                End If
            Next
            Return True
        End Function

        '' Gestione dei gruppi in fase run-time
        Public Sub RemoveGroup(ByVal group As Group)
            ' Rebuilds only if the group was actually in the list; otherwise nothing changes.
            If treeGroups.Contains(group) Then
                treeGroups.Remove(group)
                If Me.AutoBuildTree Then
                    BuildTree()
                End If
            End If
        End Sub

        Public Sub RemoveGroup(ByVal groupName As String)
            For Each grp As Group In treeGroups
                If grp.Name = groupName Then
                    RemoveGroup(grp)
                    ' Returning at once means the list is never used by the For Each again after
                    ' it has been changed; only the first group with that name is removed.
                    Return
                End If
            Next
        End Sub

        ''' <summary>
        ''' With AutoBuildTree on, the rebuilt tree holds only leaves at the top level.
        ''' </summary>
        Public Sub RemoveAllGroups()
            treeGroups.Clear()
            If Me.AutoBuildTree Then
                BuildTree()
            End If
        End Sub

        ''' <summary>
        ''' Appends a level below the existing ones, so the order of AddGroup calls sets the nesting
        ''' order.
        ''' </summary>
        Public Sub AddGroup(ByVal group As Group)
            Try
                treeGroups.Add(group)
                If AutoBuildTree Then
                    BuildTree()
                End If
            Catch ex As NotSupportedException
                ' A NotSupportedException from adding or rebuilding is only shown to the user; if
                ' the Add itself succeeded the group stays in the list.
                MessageBox.Show(ex.Message)
            Catch ex As Exception
                Throw
            End Try
        End Sub

        Public Sub AddGroup(ByVal name As String, ByVal groupBy As String, ByVal displayMember As String, ByVal valueMember As String, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer)
            Dim grp As New Group(name, groupBy, displayMember, valueMember, imageIndex, selectedImageIndex)
            AddGroup(grp)
        End Sub

        '' Gestione dei gruppi in fase run-time
        Public Function GetGroups() As Group()
            ' Returns a new array, so changing the array does not change the levels; the Group
            ' objects themselves are shared, and changes to them show after the next BuildTree.
            Return treeGroups.ToArray(GetType(Group))
        End Function

        ''' Assegna la configurazione delle foglie 
        Public Sub SetLeafData(ByVal name As String, ByVal displayMember As String, ByVal valueMember As String, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer)
            ' Tag becomes the GroupName of member-built leaves, and the two image indices apply to
            ' leaves through the TreeView defaults. Nothing is rebuilt, so call this before
            ' setting DataSource or call BuildTree afterwards.
            Me.Tag = name
            Me.DisplayMember = displayMember
            Me.ValueMember = valueMember
            Me.ImageIndex = imageIndex
            Me.SelectedImageIndex = selectedImageIndex
        End Sub

        Public Function IsLeafNode(ByVal node As TreeNode) As Boolean
            ' Counts only direct children, so an empty DummySign group node also counts as a leaf
            ' here and in DrawNode.
            Return node.Nodes.Count() = 0
        End Function

        ''' <summary>
        ''' Searches the whole tree depth first and returns the first match in display order, or
        ''' Nothing.
        ''' </summary>
        Public Function FindNodeByValue(ByVal value As Object) As TreeNode
            Return FindNodeByValue(value, Me.Nodes)
        End Function

        ''' <summary>
        ''' Only childless nodes are compared; nodes with children are searched through, never
        ''' matched themselves.
        ''' </summary>
        Public Function FindNodeByValue(ByVal Value As Object, ByVal nodesToSearch As TreeNodeCollection) As TreeNode
            Dim Ctrl As Integer = 0
            While Ctrl < nodesToSearch.Count

                Dim TreeChild As TreeNode = nodesToSearch.Item(Ctrl)
                Ctrl += 1

                If TreeChild.LastNode Is Nothing Then
                    ' Values are compared as text, so an Integer 5 matches "5"; childless nodes
                    ' must be dbTreeNode, or the CType fails.
                    If CType(TreeChild, dbTreeNode).Value.ToString = Value.ToString Then
                        Return TreeChild
                    End If
                Else
                    Dim TreeChildTmp As TreeNode = FindNodeByValue(Value, TreeChild.Nodes)
                    If Not TreeChildTmp Is Nothing Then
                        Return TreeChildTmp
                    End If
                End If
            End While
            Return Nothing
        End Function
        Private Function FindNodeByPosition(ByVal posIndex As Integer) As TreeNode
            Return FindNodeByPosition(posIndex, Me.Nodes)
        End Function

        ''' <summary>
        ''' Looks at the childless nodes of nodesToSearch in order and returns the first whose
        ''' Position equals posIndex, or Nothing.
        ''' </summary>
        Private Function FindNodeByPosition(ByVal posIndex As Integer, ByVal nodesToSearch As TreeNodeCollection) As TreeNode
            Dim Ctrl As Integer = 0
            Dim TreeChild As TreeNode
            While Ctrl < nodesToSearch.Count
                TreeChild = nodesToSearch.Item(Ctrl)
                Ctrl += 1
                If TreeChild.Nodes.Count = 0 Then
                    If CType(TreeChild, dbTreeNode).Position = posIndex Then
                        Return TreeChild
                    End If
                    Dim TreeChildTmp As TreeNode = FindNodeByPosition(posIndex, TreeChild.Nodes)
                    If Not TreeChildTmp Is Nothing Then
                        Return TreeChildTmp
                    End If
                End If
            End While
            Return Nothing
        End Function


        ''' <summary>
        ''' Keeps the CurrencyManager on the selected node's row, so controls sharing that binding
        ''' follow the tree; selecting a group node moves to the first row of its group.
        ''' </summary>
        Protected Overrides Sub OnAfterSelect(ByVal e As System.Windows.Forms.TreeViewEventArgs)
            Dim TmpNode As dbTreeNode = CType(e.Node, dbTreeNode)
            If Not TmpNode Is Nothing Then
                ' Writes Position only when it differs from the node's row index.
                If m_currencyManager.Position <> TmpNode.Position Then
                    m_currencyManager.Position = TmpNode.Position
                End If
            End If

            MyBase.OnAfterSelect(e)
        End Sub


    End Class



End Namespace
