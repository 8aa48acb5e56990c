Imports System.Collections.ObjectModel
Imports Jallavik.ADR.Core.UI.Tree.Interfaces
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.Framework.UI
Imports System.Data.Common
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports System.Windows.Forms
Imports System.Data
Imports Aga.Controls.Tree
Imports System.Text.RegularExpressions
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities
Imports System.Collections.Generic
Imports System.Drawing
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Entities
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Interfaces
Imports Jallavik.ADR.Icons
Imports Jallavik.Framework.UI.Sharp
Imports System.IO
Imports System.Reflection
Imports Jallavik.Framework.App.Structures
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Core.UI.Tree
  ''' <summary>
  ''' The base class of the model's nodes. 
  ''' The nodes will be contained in a tree hierarchy (for each node).
  ''' This class is type-unaware of the tree's data model.
  ''' </summary>
  Public Class BaseNode

#Region "Members"

    Private _model As ITreeModel = Nothing
    Private _nodes As New BaseNodeCollection(Me)
    Private _parent As BaseNode = Nothing
    Private _index As Integer = -1
    Private _text As String = String.Empty
    Private _checkState As CheckState = CheckState.Unchecked
    Private _image As Image = Nothing
    Private _tag As Object = Nothing
    Private _guid As Guid = Guid.Empty
    Private _guidparent As Guid = Guid.Empty
    Private _guidroot As Guid = Guid.Empty
    Private _moredata As String = String.Empty
    Private dtUltimaModifica As Datetime = DateTime.MinValue
    Private dtUltimoAggiornamento As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Dictionary to hold the node's tooltips. 
    ''' </summary>
    ''' <remarks>We'll instanciate it only when we really need it, and we'll remove it when it becomes empty again, in order not to use the resources unnecessarly.</remarks>
    Private dicToolTip As Dictionary(Of enTipVerbosity, String) = Nothing
#End Region

#Region "Operators"
    ''' <summary>
    ''' Equality is reference identity, not value equality. This lets the Parent setter compare with
    ''' &lt;&gt; without recursing into property comparisons.
    ''' </summary>
    Public Shared Operator =(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
      Return n1 Is n2
    End Operator

    Public Shared Operator <>(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
      Return Not n1 = n2
    End Operator

    ''' <summary>
    ''' Nothing sorts first, and a root sorts before any node that has a parent. A parent sorts
    ''' before its direct child and siblings sort by Index. Two roots do not sort before each other.
    ''' Otherwise the deeper node is replaced by its parent, or both at equal depth, recursively.
    ''' </summary>
    Public Shared Operator <(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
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

    Private Shared Function priDepth(ByVal n As BaseNode) As Integer
      Dim d As Integer = 0
      While n.Parent IsNot Nothing
        d += 1
        n = n.Parent
      End While
      Return d
    End Function

    ''' <summary>
    ''' &gt; and &gt;= are built as the negation of &lt;= and &lt;. They therefore inherit every
    ''' rule of &lt;, including Nothing sorting first.
    ''' </summary>
    Public Shared Operator >(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
      Return Not n1 <= n2
    End Operator

    Public Shared Operator <=(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
      Return n1 = n2 OrElse n1 < n2
    End Operator

    Public Shared Operator >=(ByVal n1 As BaseNode, ByVal n2 As BaseNode) As Boolean
      Return Not n1 < n2
    End Operator
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Gets or sets the model which the node belongs to.
    ''' </summary>
    ''' <remarks>This is only set automatically when the node is inserted or removed from a BaseNodeCollection, otherwise it is always nothing.</remarks>
    Public Overridable Property Model As ITreeModel
      Get
        Return _model
      End Get
      Set(ByVal value As ITreeModel)
        _model = value
      End Set
    End Property

    ''' <summary>
    ''' Gets the child nodes.
    ''' </summary>
    ''' <remarks>Use Nodes.Add in order to add a child nodes.</remarks>
    Public Overridable ReadOnly Property Nodes() As Collection(Of BaseNode)
      Get
        Return _nodes
      End Get
    End Property

    ''' <summary>
    ''' Gets or sets the parent of the node.
    ''' </summary>
    ''' <remarks>Setting a value to this property, automatically adds the node to the node collection of the parent, so you can use node.Parent = parent syntax in order to add a node to a parent node.</remarks>
    Public Overridable Property Parent() As BaseNode
      Get
        Return _parent
      End Get
      Set(ByVal value As BaseNode)
        ' The setter never writes _parent itself. The collection's InsertItem and RemoveItem keep
        ' _parent and _index in step. Setting Nothing only detaches the node.
        If value <> _parent Then
          If _parent IsNot Nothing Then _parent.Nodes.Remove(Me)
          If value IsNot Nothing Then value.Nodes.Add(Me)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets the index of the node in the node collection of the parent.
    ''' </summary>
    Public ReadOnly Property Index() As Integer
      Get
        Return _index
      End Get
    End Property

    ''' <summary>
    ''' Gets the previous sibling node (the node with Index-1). If the node does not have a parent, this is always null.
    ''' </summary>
    Public ReadOnly Property PreviousNode() As BaseNode
      Get
        Dim i As Integer = Index
        ' Index is -1 for a node without a parent, so this check also protects the _parent access.
        If i > 0 Then
          Return _parent.Nodes(i - 1)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Gets the next sibling node (the node with Index+1). If the node does not have a parent or the node is the last node, this is always null.
    ''' </summary>
    Public ReadOnly Property NextNode() As BaseNode
      Get
        Dim i As Integer = Index
        ' AndAlso keeps _parent from being dereferenced when Index is -1, which means the node has
        ' no parent.
        If i >= 0 AndAlso i < _parent.Nodes.Count - 1 Then
          Return _parent.Nodes(i + 1)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Gets or sets the text of the node. 
    ''' </summary>
    ''' <remarks>This is the default property used to render the node in the default NodeTextControl of the framework.</remarks>
    Public Overridable Property Text() As String
      Get
        Return _text
      End Get
      Set(ByVal value As String)
        ' The model is notified only on an actual change, which avoids redundant OnNodesChanged
        ' calls.
        If Not (_text = value) Then
          _text = value
          proNotifyModel()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the check state. 
    ''' </summary>
    Public Overridable Property CheckState() As CheckState
      Get
        'Recupera
        If (Model IsNot Nothing) AndAlso (TypeOf Model Is ITreeModelEventHelper) Then
          ' This getter has a side effect: the model's answer overwrites the stored state. It
          ' returns that answer on every read.
          Dim cnclArgs As BaseTreeModelDataCheckStateCancelEventArgs = CType(Model, ITreeModelEventHelper).OnCheckStateGetting(Me)
          If (cnclArgs IsNot Nothing) Then
            'Get di default
            _checkState = cnclArgs.CheckState
          End If
        End If
        Return _checkState
      End Get
      Set(ByVal value As CheckState)
        Dim bCambia As Boolean = True
        'Controllo di coerenza del cambiamento di stato
        If (Model IsNot Nothing) AndAlso (TypeOf Model Is ITreeModelEventHelper) Then
          ' The model can veto the change. When it returns False, the stored state and the view
          ' stay as they were.
          bCambia = CType(Model, ITreeModelEventHelper).OnCheckStatePutting(Me, value)
        End If
        'Set di default
        If bCambia AndAlso Not (_checkState = value) Then
          _checkState = value
          proNotifyModel()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the image of the node.  
    ''' </summary>
    Public Property Image() As Image
      Get
        Return _image
      End Get
      Set(ByVal value As Image)
        ' This is a reference comparison, so assigning an equal but distinct Image still notifies
        ' the model.
        If _image IsNot value Then
          _image = value
          proNotifyModel()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the data associated with the node.
    ''' </summary>
    ''' <remarks>Use this only if you need to associate the node with a data object, and use BaseNode to render the object. 
    ''' If you create a custom class based on BaseNode you can add all your properties to this class, in this case just ignore this property in your custom class.</remarks>
    Public Overridable Property Tag() As Object
      Get
        Return _tag
      End Get
      Set(ByVal value As Object)
        'Il tag, può provenire da una qualunque sorgente, può essere anche senza un nuovo valore
        _tag = value
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the GUID (id) of the node.
    ''' </summary>
    Public Overridable Property GUID() As Guid
      Get
        Return _guid
      End Get
      Set(ByVal value As Guid)
        _guid = value
        ' Tag is overwritten with the Guid. Any object stored in Tag is lost when GUID is set.
        Me.Tag = value
      End Set
    End Property

    ''' <summary>
    ''' Gets the GUID of the parent node.
    ''' </summary>
    ''' <remarks>The GUID of the parent node will be the parent of this node, or that of any parent (grand parent, great grand parent, etc)
    ''' until it finds one with a Guid that is not Empty.</remarks>
    Public Overridable ReadOnly Property GUIDParent() As Guid
      Get
        ' Only the direct parent's GUID is read. A non-empty value is cached and kept even if
        ' Parent changes later. An empty parent GUID is re-read on every call.
        If (_guidparent = Guid.Empty) AndAlso (_parent IsNot Nothing) Then
          _guidparent = _parent.GUID
          Return _parent.GUID
        Else
          Return _guidparent
        End If
      End Get
    End Property

    ''' <summary>
    ''' Gets the GUID of the root node of the tree.
    ''' </summary>
    Public Overridable ReadOnly Property GUIDRoot() As Guid
      Get
        ' The walk ends at the topmost ancestor, so that ancestor's GUID wins even if it is empty.
        ' An empty result is recomputed on the next call.
        If (_guidroot = Guid.Empty) Then
          Dim par As BaseNode = Me
          While par IsNot Nothing
            _guidroot = par.GUID
            par = par.Parent
          End While
        End If
        Return _guidroot
      End Get
    End Property

    ''' <summary>
    ''' You can use this to store a string of the node to save any data without tag 
    ''' </summary>
    Public Overridable Property MoreData() As String
      Get
        Return _moredata
      End Get
      Set(ByVal value As String)
        _moredata = value
      End Set
    End Property
    ''' <summary>
    ''' Data di ultima modifica del file. 
    ''' </summary>
    Public Overridable Property UltimaModifica() As Datetime
      Get
        Return dtUltimaModifica
      End Get
      Protected Set(ByVal value As Datetime)
        dtUltimaModifica = value
      End Set
    End Property
    ''' <summary>
    ''' Data di ultimo aggiornamento
    ''' </summary>
    Public Overridable Property UltimoAggiornamento() As Datetime
      Get
        Return dtUltimoAggiornamento
      End Get
      Set(ByVal value As Datetime)
        dtUltimoAggiornamento = value
      End Set
    End Property

    ''' <summary>
    ''' Proprietà che definisce cosa può fare il nodo, espresso come somma di funzioni
    ''' </summary>
    Public Overridable ReadOnly Property SupportedEditOperations As enEditMenuState
      Get
        Return enEditMenuState.None
      End Get
    End Property

    ''' <summary>
    ''' Il nome di raggruppamento è una coppia TIP() o Tipo Corso. Da non confondere con l'etichetta. 
    ''' </summary>
    Public Overridable ReadOnly Property GroupName As String
      Get
        Return _text
      End Get
    End Property

    ''' <summary>
    ''' Icona rappresentata dal nodo
    ''' </summary>
    Public Overridable ReadOnly Property IconIndex As Integer
      Get
        Return CInt(enResourceMap.Objects_Document_cartella_documenti2)
      End Get
    End Property

    ''' <summary>
    ''' Is this Node a lead (no children) or has it children 
    ''' </summary>
    Public Overridable ReadOnly Property IsLeaf() As Boolean
      Get
        Return False
      End Get
    End Property

    ''' <summary>
    ''' Gets the tooltip to show in the Tree Viewer, of the requested level of details
    ''' </summary>
    ''' <param name="byVerbosity">The requested verbosity</param>
    Default Public Overridable Property ToolTip(ByVal byVerbosity As enTipVerbosity) As String
      Get
        Dim sToolTip As String = String.Empty
        'Se ho dei tooltip
        If (byVerbosity <> enTipVerbosity.None) AndAlso (dicToolTip IsNot Nothing) Then
          If Not (dicToolTip.TryGetValue(byVerbosity, sToolTip)) Then
            'invalid
            sToolTip = String.Empty
          End If
        End If
        Return sToolTip
      End Get
      Friend Set(value As String)
        ' None clears every level and drops the dictionary. For other levels, an empty value
        ' removes only that entry. The dictionary is kept even when it becomes empty.
        If (byVerbosity = enTipVerbosity.None) AndAlso (dicToolTip IsNot Nothing) Then
          'Se devo togliere, tolgo tutto!
          dicToolTip.Clear()
          dicToolTip = Nothing
        ElseIf (dicToolTip Is Nothing) Then
          If Not String.IsNullOrEmpty(value) Then
            dicToolTip = New Dictionary(Of enTipVerbosity, String) From {{byVerbosity, value}}
          End If
        Else
          If (dicToolTip.ContainsKey(byVerbosity)) Then
            dicToolTip.Remove(byVerbosity)
          End If
          If Not (String.IsNullOrEmpty(value)) Then
            dicToolTip.Add(byVerbosity, value)
          End If
        End If
      End Set
    End Property

#End Region

#Region "Public Methods"

    Public Overrides Function ToString() As String
      Return Text
    End Function

    ''' <summary>
    ''' Syncs the current node with the current object.
    ''' </summary>
    ''' <param name="obj">The object to Sync to.</param>
    Public Overridable Function SyncObject(ByVal obj As Object) As Boolean
      If (obj IsNot Nothing) Then
        Text = obj.ToString()
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Loads data from datareader 
    ''' </summary>
    Public Overridable Function Load(ByVal rdr As DbDataReader) As Boolean
      ' Tooltips are cleared before loading. The return value only reports whether a reader was
      ' given.
      Me.ToolTip(enTipVerbosity.None) = String.Empty

      If Not (rdr Is Nothing) Then
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Add a child to the node allowing that the index in the collection is the correct one
    ''' </summary>
    ''' <param name="nChild">child node to add</param>
    Public Overridable Sub AddChild(ByVal nChild As BaseNode)
      ' Contains is a linear scan, and a node already present is left at its current position.
      If Not (Me.Nodes.Contains(nChild)) Then
        Me.Nodes.Add(nChild)
      End If
    End Sub

    ''' <summary>
    ''' Insert in proper index a node in collection
    ''' </summary>
    ''' <param name="iIndex">Index of child</param>
    ''' <param name="nChild">The child</param>
    ''' <remarks>The class checks if the child is contained in the node before inserting it.</remarks>
    Public Overridable Sub InsertChild(ByVal iIndex As Integer, ByVal nChild As BaseNode)
      InsertChild(iIndex, nChild, False)
    End Sub

    ''' <summary>
    ''' Insert in proper index a node in collection
    ''' </summary>
    ''' <param name="iIndex">Index of child</param>
    ''' <param name="nChild">The child</param>
    ''' <param name="boFasterUnsafer">If set to true, the class will not check if the child is already present. Use this only when you are sure that this is true (performance is improved)</param>
    Public Overridable Sub InsertChild(ByVal iIndex As Integer, ByVal nChild As BaseNode, ByVal boFasterUnsafer As Boolean)
      ' Without the check, inserting a node already owned by this collection is still ignored by
      ' InsertItem. The flag only skips the linear scan.
      If (boFasterUnsafer OrElse Not (Me.Nodes.Contains(nChild))) Then
        Me.Nodes.Insert(iIndex, nChild)
      End If
    End Sub
#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' The model is taken from the nearest ancestor, including this node, whose Model is set.
    ''' </summary>
    Protected Overridable Function proFindModel() As ITreeModel
      Dim par As BaseNode = Me
      While par IsNot Nothing
        If par.Model IsNot Nothing Then
          Return par.Model
        End If
        par = par.Parent
      End While
      Return Nothing
    End Function

    Protected Overridable Sub proNotifyModel()
      Dim oModel As ITreeModel
      ' A node without a parent never notifies, even when its own Model is set.
      If Parent IsNot Nothing Then
        oModel = proFindModel()
        If (oModel IsNot Nothing) AndAlso (TypeOf oModel Is ITreeModelEventHelper) Then
          With CType(oModel, ITreeModelEventHelper)
            If Not (.SuspendEvents) Then
              .OnNodesChanged(Me)
            End If
          End With
        End If
      End If
    End Sub
#End Region

    Public Sub New()

    End Sub

    Public Sub New(stextnew As String)
      Me.New()
      _text = stextnew
    End Sub

    Public Sub New(rdr As DbDataReader)
      ' Load is overridable and runs here, before the body of any derived constructor. An override
      ' therefore sees derived fields still uninitialised.
      Me.New()
      Load(rdr)
    End Sub


    Private Class BaseNodeCollection
      Inherits Collection(Of BaseNode)

#Region "members"
      Private _owner As BaseNode
#End Region

      Public Sub New(ByVal owner As BaseNode)
        _owner = owner
      End Sub

      Protected Overrides Sub ClearItems()
        ' Items are removed from the end one by one. Each removal fires OnNodeRemoved and no
        ' sibling needs reindexing.
        While Count <> 0
          Me.RemoveAt(Count - 1)
        End While
      End Sub

      Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BaseNode)
        Dim oModel As ITreeModel

        If item Is Nothing Then
          Throw New ArgumentNullException("item")
        End If
        ' Inserting a node this collection already owns is silently ignored, even at a different
        ' index. A node owned elsewhere is first removed from its old parent, which reindexes that
        ' parent and fires its removal event.
        If item.Parent <> _owner Then
          If item.Parent IsNot Nothing Then
            item.Parent.Nodes.Remove(item)
          End If
          item._parent = _owner
          ' The new item's index is set and the following siblings are shifted before the base
          ' insert. Every index is correct by the time the model is notified.
          item._index = index
          For i = index To Count - 1
            Me(i)._index += 1
          Next
          MyBase.InsertItem(index, item)
          'Gestisci le comunicazioni verso la vista! Se necessarie. 
          oModel = _owner.proFindModel()
          If (oModel IsNot Nothing) AndAlso (TypeOf oModel Is ITreeModelEventHelper) Then
            With CType(oModel, ITreeModelEventHelper)
              If Not (.SuspendEvents) Then
                .OnNodeInserted(_owner, index, item)
              End If
            End With
          End If
        End If
      End Sub

      Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Dim item As BaseNode = Me(index)
        Dim oModel As ITreeModel
        ' The item is detached and later siblings are shifted down before the view is told of the
        ' removal.
        item._parent = Nothing
        item._index = -1
        For i = index + 1 To Count - 1
          Me(i)._index -= 1
        Next
        MyBase.RemoveItem(index)
        'Gestisci le comunicazioni verso la vista! Se necessarie. 
        oModel = _owner.proFindModel()
        If (oModel IsNot Nothing) AndAlso (TypeOf oModel Is ITreeModelEventHelper) Then
          With CType(oModel, ITreeModelEventHelper)
            If Not (.SuspendEvents) Then
              .OnNodeRemoved(_owner, index, item)
            End If
          End With
        End If
      End Sub

      Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As BaseNode)
        If (item Is Nothing) Then
          Throw New ArgumentNullException("item")
        End If
        ' A replacement is carried out as removals followed by an insertion, so the model
        ' receives an event for each. Reassigning the same node works because RemoveAt detaches it first.
        Dim iOld As Integer = If(item._parent Is _owner, item._index, -1)
        Me.RemoveAt(index)
        If item._parent Is _owner Then Me.RemoveAt(item._index)
        Me.InsertItem(If(iOld >= 0 AndAlso iOld < index, index - 1, index), item)
      End Sub

    End Class
  End Class

  ''' <summary>
  ''' Maps BaseNodeInfoAttribute keys, an entity and a parent entity, to the node type to
  ''' instantiate.
  ''' </summary>
  Public Class BaseNodeFactory
    ''Dictionary of construnctable elements. 
    Private dicBaseNodes As Dictionary(Of BaseNodeInfoAttribute, Type)

    Public Property BaseNodes As Dictionary(Of BaseNodeInfoAttribute, Type)
      Get
        Return dicBaseNodes
      End Get
      Protected Set(value As Dictionary(Of BaseNodeInfoAttribute, Type))
        dicBaseNodes = value
      End Set
    End Property


    ''' <summary>
    ''' When both names are given, a new attribute is used as the lookup key. Attribute's Equals and
    ''' GetHashCode compare field values, so it matches the registered instance. Otherwise the first
    ''' key matching either the entity or the parent entity wins, in dictionary order.
    ''' </summary>
    Private Function priCreateType(sEntity As String, sParentEntity As String) As Type
      Dim cTipo As Type = Nothing
      Dim cInfoAttribute As BaseNodeInfoAttribute = Nothing

      'find the corresponding type
      If (Not String.IsNullOrEmpty(sEntity) And Not String.IsNullOrEmpty(sParentEntity)) Then
        'Entity sufficient
        cInfoAttribute = New BaseNodeInfoAttribute(sEntity, sParentEntity)
      Else
        'match on entity name
        For Each cKey In BaseNodes.Keys
          If (cKey.Entity = sEntity Or cKey.ParentEntity = sParentEntity) Then
            cInfoAttribute = cKey
            Exit For
          End If
        Next
      End If
      ' No match raises ArgumentException naming only the entity.
      If (cInfoAttribute Is Nothing) OrElse (Not (BaseNodes.TryGetValue(cInfoAttribute, cTipo))) Then
        Throw New ArgumentException("Object not found: " & sEntity)
      End If
      Return cTipo
    End Function

    Private Function priCreateType(sEntity As String) As Type
      Dim cTipo As Type = Nothing
      Dim cInfoAttribute As BaseNodeInfoAttribute = Nothing

      'match on entity name
      For Each cKey In BaseNodes.Keys
        If (cKey.Entity = sEntity) Then
          cInfoAttribute = cKey
          Exit For
        End If
      Next

      If (cInfoAttribute Is Nothing) OrElse (Not (BaseNodes.TryGetValue(cInfoAttribute, cTipo))) Then
        Throw New ArgumentException("Object not found: " & sEntity)
      End If
      Return cTipo
    End Function


    ''' <summary>
    ''' Only the top level of the directory is scanned. Files that fail to load are skipped
    ''' silently.
    ''' </summary>
    Public Sub AddTypes(dataObjectsDirectory As String)
      For Each file In Directory.GetFiles(dataObjectsDirectory, "*.dll")
        AddTypes(file, False)
      Next
    End Sub

    Public Sub AddTypes(asmFile As String, throwIfError As Boolean)
      Try
        Dim asm As Assembly = Assembly.LoadFile(asmFile)
        AddTypes(asm)
      Catch When throwIfError = False
      End Try
    End Sub

    Public Sub AddTypes(assembly As Assembly)
      For Each t In assembly.GetTypes()
        ' Only BaseNode subclasses carrying the attribute are registered. AllowMultiple lets one
        ' type sit under several keys, and the first type registered for a key keeps it.
        Dim atts = CType(Attribute.GetCustomAttributes(t, GetType(BaseNodeInfoAttribute), False), BaseNodeInfoAttribute())
        If atts IsNot Nothing AndAlso atts.Length > 0 AndAlso GetType(BaseNode).IsAssignableFrom(t) Then
          'Aggiungi un solo tipo, perchè fa match sul parentnode. 
          For Each g In atts

            If Not (BaseNodes.ContainsKey(g)) Then
              BaseNodes.Add(g, t)
              'Aggiungiamolo nella cache
              BaseNodeTypeCache.TypesCache.AddType(g, t)
            End If
          Next
        End If
      Next
    End Sub


    ''' <summary>
    ''' The True argument to CreateInstance allows a non-public parameterless constructor. A reader
    ''' is passed to a constructor taking one argument.
    ''' </summary>
    Public Function Create(sEntity As String, sParentEntity As String, rdr As System.Data.Common.DbDataReader) As BaseNode
      Dim nRet As BaseNode = Nothing
      Dim cTipo As Type = priCreateType(sEntity, sParentEntity)

      If (rdr Is Nothing) Then
        nRet = CType(Activator.CreateInstance(cTipo, True), BaseNode)
      Else
        nRet = CType(Activator.CreateInstance(cTipo, New Object() {rdr}), BaseNode)
      End If
      Return nRet
    End Function

    Public Function Create(sEntity As String, nParentNode As BaseNode, entry As EntityBase) As BaseNode
      Dim nRet As BaseNode = Nothing
      ' nParentNode must not be Nothing, because its GroupName supplies the parent entity.
      Dim sParentEntity As String = nParentNode.GroupName
      Dim cTipo As Type = priCreateType(sEntity, sParentEntity)

      'Cerchiamo un costruttore, che ci aggrada
      Dim constructors() As ConstructorInfo = cTipo.GetConstructors()
      Dim hasConstructorOK As Boolean = False
      For Each c As ConstructorInfo In constructors
        Dim pars() As ParameterInfo = c.GetParameters()
        If (pars.Length = 2) Then
          ' IsSubclassOf excludes EntityBase itself. A constructor typed exactly (EntityBase,
          ' BaseNode) is not picked, and the single-argument path is used instead.
          If pars(0).ParameterType.IsSubclassOf(GetType(EntityBase)) AndAlso (pars(1).ParameterType Is GetType(BaseNode)) Then
            hasConstructorOK = True
          End If
        End If
      Next


      If (hasConstructorOK) Then
        nRet = CType(Activator.CreateInstance(cTipo, New Object() {entry, nParentNode}), BaseNode)
      Else
        If (entry Is Nothing) Then
          nRet = CType(Activator.CreateInstance(cTipo, True), BaseNode)
        Else
          nRet = CType(Activator.CreateInstance(cTipo, New Object() {entry}), BaseNode)
        End If
      End If

      Return nRet
    End Function

    Public Function Create(sEntity As String, sParentEntity As String, entry As EntityBase) As BaseNode
      Dim nRet As BaseNode = Nothing
      Dim cTipo As Type = priCreateType(sEntity, sParentEntity)
      If (entry Is Nothing) Then
        nRet = CType(Activator.CreateInstance(cTipo, True), BaseNode)
      Else
        nRet = CType(Activator.CreateInstance(cTipo, New Object() {entry}), BaseNode)
      End If
      Return nRet
    End Function

    Public Function Create(sEntity As String, sParentEntity As String) As BaseNode
      Dim nRet As BaseNode
      Dim cTipo As Type = priCreateType(sEntity, sParentEntity)
      nRet = CType(Activator.CreateInstance(cTipo, True), BaseNode)

      Return nRet
    End Function
    Public Function Create(sEntity As String) As BaseNode
      Dim nRet As BaseNode
      Dim cTipo As Type = priCreateType(sEntity)
      nRet = CType(Activator.CreateInstance(cTipo, True), BaseNode)

      Return nRet
    End Function

    Public Function Create(sEntity As String, entry As EntityBase) As BaseNode
      Dim nRet As BaseNode = Nothing
      Dim cTipo As Type = priCreateType(sEntity)
      If (entry Is Nothing) Then
        nRet = CType(Activator.CreateInstance(cTipo, True), BaseNode)
      Else
        nRet = CType(Activator.CreateInstance(cTipo, New Object() {entry}), BaseNode)
      End If
      Return nRet
    End Function

    Public Function Create(entry As EntityBase) As BaseNode
      ' entry must not be Nothing, because its type supplies the table name used as the entity.
      Return Create(EntityBase.GetTableName(entry.GetType()), entry)
    End Function


    Public Sub New(assembly As Assembly)
      ' The shared cache is filled only by the first factory. Later factories read the cache and
      ' ignore their assembly or directory argument.
      If BaseNodeTypeCache.TypesCache.IsEmpty Then
        'La prima volta iniziamo la cache, e disariamo i Tipi Maniera Normale. 
        BaseNodes = New Dictionary(Of BaseNodeInfoAttribute, Type)
        AddTypes(assembly)
      Else
        'Bo chiarmiamoli dalla prima volta
        BaseNodes = BaseNodeTypeCache.TypesCache.GetCache()
      End If
    End Sub

    Public Sub New(dataObjectsDirectory As String)
      If BaseNodeTypeCache.TypesCache.IsEmpty Then
        'La prima volta iniziamo la cache, e disariamo i Tipi Maniera Normale. 
        BaseNodes = New Dictionary(Of BaseNodeInfoAttribute, Type)
        AddTypes(dataObjectsDirectory)
      Else
        'Bo chiarmiamoli dalla prima volta
        BaseNodes = BaseNodeTypeCache.TypesCache.GetCache()
      End If
    End Sub

    Public Sub New()
      Me.New(Assembly.GetExecutingAssembly())
    End Sub
  End Class


  <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
  Public Class BaseNodeInfoAttribute
    Inherits Attribute
    Implements IComparable(Of BaseNodeInfoAttribute)

    Private sEntity As String
    Private sParentEntity As String

    Public ReadOnly Property Entity As String
      Get
        Return sEntity
      End Get
    End Property

    Public ReadOnly Property ParentEntity As String
      Get
        Return sParentEntity
      End Get
    End Property

    Public Sub New(sEntityNEW As String, sParentEntityNEW As String)
      Me.sEntity = sEntityNEW
      Me.sParentEntity = sParentEntityNEW
    End Sub

    Public Function CompareTo(other As BaseNodeInfoAttribute) As Integer Implements IComparable(Of BaseNodeInfoAttribute).CompareTo
      ' Ordering uses Entity only, and ParentEntity is ignored.
      Return Entity.CompareTo(other.Entity)
    End Function
  End Class


  Public Class BaseNode(Of TEntityBase As EntityBase)
    Inherits BaseNode

#Region "Members"
    Private cCurrent As TEntityBase = Nothing
#End Region

#Region "Base Overrides"
    Public Overridable Property Current As TEntityBase
      Get
        Return cCurrent
      End Get
      Protected Set(value As TEntityBase)
        cCurrent = value
      End Set
    End Property

    ''' <summary>
    ''' While an entity is attached, GUID reads and writes go to it, and the node's own field and
    ''' Tag stay untouched.
    ''' </summary>
    Public Overrides Property GUID As Guid
      Get
        If (Current Is Nothing) Then
          Return MyBase.GUID
        Else
          Return Current.GUID
        End If
      End Get
      Set(value As Guid)
        If (Current Is Nothing) Then
          MyBase.GUID = value
        Else
          Current.GUID = value
        End If
      End Set
    End Property

    Public Overrides ReadOnly Property IconIndex As Integer
      Get
        Dim iRet As Integer = 0
        If (Current Is Nothing) Then
          iRet = MyBase.IconIndex
        Else
          iRet = Current.GetIconIndex()
        End If
        Return iRet
      End Get
    End Property

    Public Overrides Property Tag As Object
      Get
        If ((Me.Current Is Nothing)) Then
          Return MyBase.Tag
        Else
          Return Current
        End If
      End Get
      Set(value As Object)
        ' An entity of the node's type becomes Current, and anything else goes to the base Tag.
        ' While Current is set, the getter returns Current, not the base Tag.
        If TypeOf (value) Is TEntityBase Then
          Me.Current = CType(value, TEntityBase)
        Else
          MyBase.Tag = value
        End If
      End Set
    End Property

    Public Overridable Overloads Function Sync(ByVal entry As TEntityBase) As Boolean
      ' Current and tooltips are reset first. Syncing to Nothing leaves the node with no entity
      ' and returns False.
      Current = Nothing
      Me.ToolTip(enTipVerbosity.None) = String.Empty
      If (entry IsNot Nothing) Then
        Current = entry
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Syncs the current node with the current object.
    ''' </summary>
    ''' <param name="obj">The object to Sync to.</param>
    Public Overrides Function SyncObject(ByVal obj As Object) As Boolean
      ' An object of another type makes CType throw InvalidCastException.
      Return Me.Sync(CType(obj, TEntityBase))
    End Function

#End Region

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(rdr As DbDataReader)
      MyBase.New(rdr)
    End Sub

    ' The node of an entity, which the typed nodes build from.
    Public Sub New(cCurrentNEW As TEntityBase)
      MyBase.New()
      Me.Sync(cCurrentNEW)
    End Sub

  End Class

  Public Class BaseNodeDoc(Of TEntityBase As {EntityBase, IDocumentEntity})
    Inherits BaseNode(Of TEntityBase)
    Implements INodeLocalisationSupport


#Region "Members"
    ''' <summary>
    ''' Friendly description of Localisation
    ''' </summary>
    Private sLocalisationDS As String

    ''' <summary>
    ''' Icon for display of Localisation code
    ''' </summary>
    Private sLocalisationIconKey As String

#End Region

    ''' <summary>
    ''' A node is a leaf only when it has both a parent and a grandparent. Roots and their direct
    ''' children are not leaves.
    ''' </summary>
    Public Overrides ReadOnly Property IsLeaf() As Boolean
      Get
        If (Me.Parent Is Nothing) Then
          Return False
        ElseIf (Me.Parent.Parent Is Nothing) Then
          'Se c'è un padre, un nonno non c'è, viceversa
          Return False
        End If
        Return True
      End Get
    End Property


    Public Overrides ReadOnly Property IconIndex As Integer
      Get
        If (Me.Current IsNot Nothing) AndAlso (Me.Current.Doc IsNot Nothing) Then
          Return Me.Current.Doc.GetIconIndex()
        Else
          Return 0
        End If
      End Get
    End Property

    Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
      Get
        Return enEditMenuState.None
      End Get
    End Property

    ''' <summary>
    ''' Italian is applied first and stays if the code is empty, "IT", or not found in LocalList.
    ''' Rows.Find needs a primary key on that table. The icon key is "LocaleZZ{code}" unless
    ''' Compatibility contains GroupName as a substring. In that case ResourceName or "LocaleEx{0}"
    ''' is used, so "de" gives "LocaleExde" in the original case.
    ''' </summary>
    Public Overrides Overloads Function Sync(entry As TEntityBase) As Boolean
      If (MyBase.Sync(entry)) Then
        'L'italiano (Italia) è default
        LocalisationIconKey = "LocaleEuIT"
        LocalisationDS = "Italiano (Italia)"
        'Legge il DataSet e notifica eventualmente i problemi
        If Not (String.IsNullOrEmpty(Localisation)) AndAlso (Localisation.ToUpperInvariant() <> "IT") AndAlso (BaseApp.Current.LocaleDataSet.Tables.Contains("LocalList")) Then
          Dim dtr As DataRow = BaseApp.Current.LocaleDataSet.Tables("LocalList").Rows.Find(Localisation.ToUpperInvariant())
          If (dtr IsNot Nothing) Then
            Dim sTemp As String = "LocaleZZ{0}"
            Dim sCompatibility As String = CType(If(dtr.IsNull("Compatibility"), String.Empty, dtr("Compatibility")), String)
            If sCompatibility.Contains(Me.GroupName) Then
              'accetta lo stesso tipo di nodo -> imposta dati aggiuntivi
              sTemp = If(dtr.IsNull("ResourceName"), "LocaleEx{0}", dtr("ResourceName").ToString())
            End If
            LocalisationIconKey = String.Format(sTemp, Localisation)
            LocalisationDS = If(dtr.IsNull("DSExtended"), String.Empty, dtr("DSExtended").ToString())
          End If
        End If

        Return True
      Else
        Return False
      End If
    End Function

    Public Sub New()
      MyBase.New()
      sLocalisationDS = String.Empty
      sLocalisationIconKey = String.Empty
    End Sub
    Public Sub New(cCurrentNEW As TEntityBase)
      MyBase.New(cCurrentNEW)
    End Sub
    Public Sub New(rdr As DbDataReader)
      MyBase.New(rdr)
    End Sub

    Public Overridable Property Localisation As String Implements INodeLocalisationSupport.Localisation
      Get
        ' Never returns Nothing, and gives empty when there is no entity.
        Return If(Me.Current IsNot Nothing, If(String.IsNullOrEmpty(Me.Current.Localizzazione), String.Empty, Me.Current.Localizzazione), String.Empty)
      End Get
      Set(value As String)
        If (Me.Current IsNot Nothing) Then
          Me.Current.Localizzazione = value
        End If
      End Set
    End Property

    Public Overridable Property LocalisationDS As String Implements INodeLocalisationSupport.LocalisationDS
      Get
        Return sLocalisationDS
      End Get
      Set(value As String)
        sLocalisationDS = value
      End Set
    End Property

    Public Overridable Property LocalisationIconKey As String Implements INodeLocalisationSupport.LocalisationIconKey
      Get
        Return sLocalisationIconKey
      End Get
      Protected Set(value As String)
        sLocalisationIconKey = value
      End Set
    End Property
  End Class

End Namespace
