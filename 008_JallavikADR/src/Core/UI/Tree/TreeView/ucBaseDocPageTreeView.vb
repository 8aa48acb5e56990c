' Presents a document as a two-column tree: document at the root, its localisations under it, then
' page folders, then attached blobs and images. ReloadTree builds a root node and a model, and the
' model setter wires model_DataSyncing into the control's shared event list. Whenever the model
' needs children it raises DataSyncing, and the handler picks a loader by node type:
' localisations, pages or notes. OnReload refreshes children already loaded, walking only branches
' the user has opened. Themed drawing and column sizing hang off the TreeViewAdv events wired in
' the constructor.
Imports System.ComponentModel
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Core.UI.Tree.Models
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Win32.Classes
Imports Jallavik.Framework.UI.Win32.Enums

Namespace Core.UI.Tree.TreeView

    ''' <summary>
    ''' TEntityBase is the entity type behind page-level nodes (BaseNodeDoc(Of TEntityBase)), and
    ''' its Localizzazione picks the locale of the page template. The IDataCRUDProperties
    ''' implementation exposes the context and current Doc that ReloadTree receives.
    ''' </summary>
    Public Class ucBaseDocPageTreeView(Of TEntityBase As {EntityBase, IDocumentEntity})
        Implements Framework.Data.Entities.IDataCRUDProperties(Of Doc, ADR.Entities.Main.adrman)

#Region " Fields "

        ''' <summary>
        ''' Created once, on the first ReloadTree, from the context passed then; later reloads keep
        ''' this instance.
        ''' </summary>
        Private tipProvider As clToolTipProvider = Nothing
        ''' <summary>
        ''' Root node of the current model; it is replaced by each ReloadTree call.
        ''' </summary>
        Private nRoot As BaseNode = Nothing
        ''' <summary>
        ''' Starts as Nessuno, so BeginEdit does nothing until a caller sets AccessType.
        ''' </summary>
        Private byAccessType As enTipoAccesso = enTipoAccesso.Nessuno
        ''' <summary>
        ''' BaseNode behind the tree's selected row, kept in step by tvStruttura_SelectionChanged
        ''' through the SelectedNode setter.
        ''' </summary>
        Private nSelectedNode As BaseNode = Nothing
        ''' <summary>
        ''' Assigned only through the Model property, which also moves the DataSyncing handler and
        ''' pushes the model into tvStruttura.
        ''' </summary>
        Private cModel As Aga.Controls.Tree.ITreeModel = Nothing
        Private sConnectionKey As String = String.Empty
        Private cContext As ADR.Entities.Main.adrman = Nothing
        Private cCurrent As Doc = Nothing
        ''' <summary>
        ''' Filled lazily by SmallImageList and reused afterwards.
        ''' </summary>
        Private ilSmallImageList As ImageList
        ''' <summary>
        ''' Cached selection brush, rebuilt by proDrawSelectionBrush only when the theme colour
        ''' changes.
        ''' </summary>
        Private brDrawSelection As SolidBrush = Nothing

#End Region

#Region " Dichiarazioni eventi "

        ''' <summary>
        ''' Handlers live in the Component's Events list under a string key rather than in a backing
        ''' delegate field; every custom event below follows the same add/remove/raise pattern.
        ''' </summary>
        Public Custom Event SelectionChanged As EventHandler(Of EventArgs)
            AddHandler(value As EventHandler(Of EventArgs))
                Dim d As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectionChanged"), EventHandler(Of EventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("SelectionChanged", value)
                Else
                    ' Once a delegate exists for the key, the new handler is merged into it and
                    ' the combined delegate is written back.
                    Me.Events.Item("SelectionChanged") = CType([Delegate].Combine(d, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of EventArgs))
                Dim d As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectionChanged"), EventHandler(Of EventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("SelectionChanged", value)
                Else
                    ' Delegate.Remove returns Nothing when the last handler goes, and the list
                    ' then holds Nothing for this key.
                    Me.Events.Item("SelectionChanged") = CType([Delegate].Remove(d, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                ' The delegate is read fresh at raise time, so handlers added or removed since the
                ' last raise are honoured.
                Dim d As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectionChanged"), EventHandler(Of EventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Carries check-state queries. The raise signature takes an ITreeModel sender, matching
        ''' how the model, which receives this same Events list in ReloadTree, can look handlers up
        ''' by key.
        ''' </summary>
        Public Custom Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim d As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events.Item("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("CheckStateGetting", value)
                Else
                    Me.Events.Item("CheckStateGetting") = CType([Delegate].Combine(d, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim d As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events.Item("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    Me.Events.Item("CheckStateGetting") = CType([Delegate].Remove(d, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataCheckStateCancelEventArgs)
                Dim d As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events.Item("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Counterpart of CheckStateGetting for writing a check state, stored under its own key.
        ''' </summary>
        Public Custom Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim d As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events.Item("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("CheckStatePutting", value)
                Else
                    Me.Events.Item("CheckStatePutting") = CType([Delegate].Combine(d, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim d As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events.Item("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    Me.Events.Item("CheckStatePutting") = CType([Delegate].Remove(d, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataCheckStateCancelEventArgs)
                Dim d As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events.Item("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Tree-model notification events are kept in the shared list, so handlers registered here
        ''' sit under the keys that the model built in ReloadTree can reach.
        ''' </summary>
        Public Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs)
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("NodesChanged", value)
                Else
                    Me.Events.Item("NodesChanged") = CType([Delegate].Combine(d, value), EventHandler(Of TreeModelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("NodesChanged", value)
                Else
                    Me.Events.Item("NodesChanged") = CType([Delegate].Remove(d, value), EventHandler(Of TreeModelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event StructureChanged As EventHandler(Of TreePathEventArgs)
            AddHandler(value As EventHandler(Of TreePathEventArgs))
                Dim d As EventHandler(Of TreePathEventArgs) = CType(Me.Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("StructureChanged", value)
                Else
                    Me.Events.Item("StructureChanged") = CType([Delegate].Combine(d, value), EventHandler(Of TreePathEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreePathEventArgs))
                Dim d As EventHandler(Of TreePathEventArgs) = CType(Me.Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("StructureChanged", value)
                Else
                    Me.Events.Item("StructureChanged") = CType([Delegate].Remove(d, value), EventHandler(Of TreePathEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreePathEventArgs)
                Dim d As EventHandler(Of TreePathEventArgs) = CType(Me.Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs)
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("NodesInserted", value)
                Else
                    Me.Events.Item("NodesInserted") = CType([Delegate].Combine(d, value), EventHandler(Of TreeModelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("NodesInserted", value)
                Else
                    Me.Events.Item("NodesInserted") = CType([Delegate].Remove(d, value), EventHandler(Of TreeModelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs)
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("NodesRemoved", value)
                Else
                    Me.Events.Item("NodesRemoved") = CType([Delegate].Combine(d, value), EventHandler(Of TreeModelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("NodesRemoved", value)
                Else
                    Me.Events.Item("NodesRemoved") = CType([Delegate].Remove(d, value), EventHandler(Of TreeModelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim d As EventHandler(Of TreeModelEventArgs) = CType(Me.Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " Methods "

        ''' <summary>
        ''' Reloads from the top by passing the empty path, which stands for the root.
        ''' </summary>
        Public Function OnReload() As Boolean
            Return Me.OnReload(TreePath.Empty)
        End Function

        ''' <summary>
        ''' Returns False, after logging, when any step throws. BeginUpdate/EndUpdate in Try/Finally
        ''' keep the tree frozen during the refresh and always unfrozen afterwards, even on failure.
        ''' </summary>
        Public Function OnReload(tPath As TreePath) As Boolean
            Dim bRet As Boolean = True
            Dim tw As New TreeViewAdvWalker(Me.tvStruttura)
            Dim d As ProcessNodeEventHandler = New ProcessNodeEventHandler(AddressOf Me.walker_UpdateNode)

            Try
                Me.tvStruttura.BeginUpdate()

                ' Only models derived from AbstractBaseTreeModelEventHelper can re-fetch children.
                ' With any other model the method does nothing and still returns True.
                If Me.Model IsNot Nothing AndAlso TypeOf Me.Model Is AbstractBaseTreeModelEventHelper Then
                    ' Re-syncs the children of tPath first, so the walker that follows sees the
                    ' refreshed top level.
                    CType(Me.Model, AbstractBaseTreeModelEventHelper).ProcessChildren(tPath)

                    AddHandler tw.ProcessNode, d
                    ' Visits the visible TreeNodeAdv nodes and lets walker_UpdateNode refresh each
                    ' branch that was already opened.
                    tw.ProcessTree()
                End If
            Catch ex As Exception
                bRet = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Detached in Finally so a later reload does not find this handler still attached
                ' to the walker.
                RemoveHandler tw.ProcessNode, d
                d = Nothing

                Me.tvStruttura.EndUpdate()
            End Try

            Return bRet
        End Function

        ''' <summary>
        ''' Expands each top-level node and selects the first one. With no top-level nodes the tree
        ''' selection is set to Nothing, and through SelectionChanged so is SelectedNode.
        ''' </summary>
        Public Function OnExpand() As Boolean
            Dim bRet As Boolean = True

            Try
                Me.tvStruttura.BeginUpdate()

                Dim nSelectedNode As TreeNodeAdv = Nothing
                For Each n As TreeNodeAdv In Me.tvStruttura.Root.Children
                    n.Expand()

                    ' Keeps only the first child seen, so selection lands on the topmost root
                    ' entry.
                    If nSelectedNode Is Nothing Then
                        nSelectedNode = n
                    End If
                Next
                Me.tvStruttura.SelectedNode = nSelectedNode

            Catch ex As Exception
                bRet = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                Me.tvStruttura.EndUpdate()
            End Try

            Return bRet
        End Function

#Region " Walker "

        ''' <summary>
        ''' Called for each node the walker visits, and decides whether that node's children are
        ''' reloaded and whether the walker goes deeper.
        ''' </summary>
        Private Sub walker_UpdateNode(sender As Object, e As ProcessNodeEventArgs)
            Dim bProcessDescendants As Boolean = False

            ' Nodo di tipo 'BaseNode'
            Dim nBase As BaseNode = If(e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode, CType(e.Node.Tag, BaseNode), Nothing)
            ' A node is reloaded if it was ever expanded, or if the view's leaf flag no longer
            ' matches the BaseNode, for example a former leaf that now has children. In that
            ' second case the children are re-fetched so the expander appears, but descendants are
            ' not walked.
            If e.Node.IsExpandedOnce OrElse (e.Node.IsLeaf <> nBase.IsLeaf) Then
                Dim tmodelBase As Aga.Controls.Tree.ITreeModel = nBase.Model
                Dim tpBase As TreePath = TreePath.Empty
                If tmodelBase IsNot Nothing AndAlso TypeOf tmodelBase Is AbstractBaseTreeModelEventHelper Then
                    Dim ttaHelper As AbstractBaseTreeModelEventHelper = CType(tmodelBase, AbstractBaseTreeModelEventHelper)
                    ' The node's path inside its own model is needed because ProcessChildren works
                    ' on paths, not on node objects.
                    tpBase = ttaHelper.GetPath(nBase)
                    ttaHelper.ProcessChildren(tpBase)
                End If

                ' Only branches the user has opened at least once are descended into.
                ' Never-expanded subtrees stay unloaded until expanded.
                bProcessDescendants = e.Node.IsExpandedOnce
            End If

            e.ProcessDescendants = bProcessDescendants
        End Sub

#End Region

#End Region

#Region " Properties "

        ''' <summary>
        ''' Protected setter: only this class or derived controls can change the key. The value is
        ''' stored but not read anywhere in this control.
        ''' </summary>
        Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of Doc, adrman).ConnectionKey
            Get
                Return Me.sConnectionKey
            End Get
            Protected Set(value As String)
                Me.sConnectionKey = value
            End Set
        End Property

        ''' <summary>
        ''' Set by ReloadTree. The loaders read its Local collections, so it must be assigned before
        ''' the model asks for children.
        ''' </summary>
        Public Overridable Property Context As adrman Implements IDataCRUDProperties(Of Doc, adrman).Context
            Get
                Return Me.cContext
            End Get
            Protected Set(value As adrman)
                Me.cContext = value
            End Set
        End Property

        ''' <summary>
        ''' The Doc shown at the root, replaced on each ReloadTree.
        ''' </summary>
        Public Overridable Property Current As Doc Implements IDataCRUDProperties(Of Doc, adrman).Current
            Get
                Return Me.cCurrent
            End Get
            Protected Set(value As Doc)
                Me.cCurrent = value
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Root As BaseNode
            Get
                Return Me.nRoot
            End Get
            Protected Set(value As BaseNode)
                Me.nRoot = value
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property AccessType As enTipoAccesso
            Get
                Return Me.byAccessType
            End Get
            Set(value As enTipoAccesso)
                Me.byAccessType = value

                ' Only ReadWriteAccess turns on in-place text editing. ReadOnlyAccess, Nessuno and
                ' any other value leave it off.
                Select Case Me.byAccessType
                    Case enTipoAccesso.ReadOnlyAccess
                        Me.ncText.EditEnabled = False

                    Case enTipoAccesso.ReadWriteAccess
                        Me.ncText.EditEnabled = True

                    Case Else
                        Me.ncText.EditEnabled = False

                End Select
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedNode As BaseNode
            Get
                Return Me.nSelectedNode
            End Get
            Protected Set(value As BaseNode)
                ' Reference comparison, so assigning the same node again raises nothing.
                ' SelectionChanged fires only on a real change and only when someone has
                ' subscribed.
                If Me.nSelectedNode IsNot value Then
                    Me.nSelectedNode = value

                    If Me.Events.Item("SelectionChanged") IsNot Nothing Then
                        RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                    End If
                End If
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property IconIndexDataPropertyName As String
            Get
                Return ncIconIndex.DataPropertyName
            End Get
            Set(value As String)
                ' Null and empty are both stored as an empty string, so the icon control never
                ' holds Nothing.
                If Not String.IsNullOrEmpty(value) Then
                    ncIconIndex.DataPropertyName = value
                Else
                    ncIconIndex.DataPropertyName = String.Empty
                End If
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ColumnMoreDataPropertyName As String
            Get
                Return ncMoreData.DataPropertyName
            End Get
            Set(value As String)
                ' Setting a property name shows the second column and clearing it hides it.
                ' ColumnSecondHeader toggles the same IsVisible, so whichever setter runs last
                ' decides.
                If Not String.IsNullOrEmpty(value) Then
                    ncMoreData.DataPropertyName = value
                    colSecond.IsVisible = True
                Else
                    ncMoreData.DataPropertyName = String.Empty
                    colSecond.IsVisible = False
                End If
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ColumnFirstHeader As String
            Get
                Return colFirst.Header
            End Get
            Set(value As String)
                ' An empty header hides the column, so a header and its column appear or vanish
                ' together.
                colFirst.IsVisible = Not String.IsNullOrEmpty(value)
                colFirst.Header = value
            End Set
        End Property

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ColumnSecondHeader As String
            Get
                Return colSecond.Header
            End Get
            Set(value As String)
                colSecond.IsVisible = Not String.IsNullOrEmpty(value)
                colSecond.Header = value
            End Set
        End Property

        Protected Overridable ReadOnly Property SmallImageList As ImageList
            Get
                ' Fetched from the icon manager on first use and reused, since the constructor and
                ' later callers share the same list.
                If Me.ilSmallImageList Is Nothing Then
                    Me.ilSmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
                End If

                Return Me.ilSmallImageList
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' The ByRef arguments are only read. After the context and document are stored, a fresh
        ''' root and model replace the previous tree, and the model setter re-wires DataSyncing.
        ''' </summary>
        Public Sub ReloadTree(ByRef cContextSync As ADR.Entities.Main.adrman, ByRef cCurrentSync As Doc)
            Me.Context = cContextSync
            Me.Current = cCurrentSync

            ' The tooltip provider is built only once, from the context of the first call, and
            ' hooked up as the tree's default tooltip source.
            If Me.tipProvider Is Nothing Then
                Me.tipProvider = New clToolTipProvider(Me.Context)
                Me.tipProvider.TipVerbosity = enTipVerbosity.Normal
                Me.tvStruttura.DefaultToolTipInstance = Me.tipProvider.GetToolTipInstance
                Me.tvStruttura.DefaultToolTipProvider = Me.tipProvider
            End If

            ' The root wraps the Doc itself; its children come later through model_DataSyncing and
            ' proGetDocumentsLocalisation.
            Me.Root = New NodeDoc(Me.Current)

            ' The control's own Events list goes to the model, which ties the model to the
            ' DataSyncing and other handlers registered under those keys.
            Me.Model = New BaseTreeModelEntityBase(Me.Root, Me.Events)
        End Sub

        Public Sub BeginEdit()
            ' Only enTipoAccesso.Nessuno stops here; Read access passes this check.
            If Me.AccessType = enTipoAccesso.Nessuno Then Exit Sub
            ' Editing needs a current BaseNode; the text control edits whichever node the tree has
            ' selected.
            If Me.SelectedNode Is Nothing Then Exit Sub

            If TypeOf Me.ncText Is EditableControl Then
                CType(Me.ncText, EditableControl).BeginEdit()
            End If
        End Sub

        ''' <summary>
        ''' Sends a left button down and up through MouseOperations, but only while the selected
        ''' BaseNode still maps to a TreeNodeAdv in the view. The found node serves only as that
        ''' check.
        ''' </summary>
        Public Sub ClickAgainSelectedNode()
            If Me.SelectedNode IsNot Nothing Then
                Dim n As TreeNodeAdv = Me.tvStruttura.FindNodeByTag(Me.SelectedNode)
                If n IsNot Nothing Then
                    MouseOperations.MouseEvent(MouseEventFlags.LEFTDOWN)
                    MouseOperations.MouseEvent(MouseEventFlags.LEFTUP)
                End If
            End If
        End Sub

        <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Protected Property Model As Aga.Controls.Tree.ITreeModel
            Get
                Return Me.cModel
            End Get
            Set(value As Aga.Controls.Tree.ITreeModel)
                ' Identity check, so reassigning the same model neither re-wires handlers nor
                ' resets tvStruttura.Model.
                If Me.cModel IsNot value Then
                    If Me.cModel IsNot Nothing Then
                        ' A fresh delegate removes the earlier one because delegates to the same
                        ' method on the same instance compare equal. Without this, each ReloadTree
                        ' would stack one more handler and every sync would run the loaders again.
                        Me.Events.RemoveHandler("DataSyncing", New BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)(AddressOf Me.model_DataSyncing))
                    End If

                    If value IsNot Nothing Then
                        Me.Events.AddHandler("DataSyncing", New BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)(AddressOf Me.model_DataSyncing))
                    End If

                    Me.cModel = value
                    ' Handing the model to the TreeViewAdv rebuilds the view from the new root.
                    Me.tvStruttura.Model = Me.cModel
                End If
            End Set
        End Property

#Region " Templates HELPER "

#Region " TEMPLATE HELPER Localisation "

        ''' <summary>
        ''' Children of the root document: the already-loaded entities of the collection picked by
        ''' the document's Tipo, ordered by Localizzazione. A null Tipo becomes empty and, like any
        ''' unlisted code, yields Nothing, so the root shows no children.
        ''' </summary>
        Protected Overridable Function proGetDocumentsLocalisation(nParent As NodeDoc) As EntityBase()
            If nParent.Current Is Nothing Then Return Nothing

            Dim sGroupName As String = If(String.IsNullOrEmpty(nParent.Current.Tipo), String.Empty, nParent.Current.Tipo)
            Select Case sGroupName
                Case "RAI", "RAA", "RAX"
                    ' Local reads only entities already tracked by the context; nothing is queried
                    ' here, so the caller must have loaded them.
                    Return Me.Context.DocRelazione.Local.OrderBy(Function(d) d.Localizzazione).ToArray

                Case "RIX"
                    Return Me.Context.DocRelazioneIncidente.Local.OrderBy(Function(d) d.Localizzazione).ToArray

                Case "PRX"
                    Return Me.Context.DocProcedura.Local.OrderBy(Function(d) d.Localizzazione).ToArray

                Case "CALVIVAN", "ONU"
                    Return Me.Context.DocScheda.Local.OrderBy(Function(d) d.Localizzazione).ToArray

                Case "CLA"
                    Return Me.Context.DocRicerca.Local.OrderBy(Function(d) d.Localizzazione).ToArray

                Case "ESE"
                    Return Me.Context.DocEsenzione.Local.OrderBy(Function(d) d.Localizzazione).ToArray

                Case Else
                    Return Nothing
            End Select
        End Function

#End Region

#Region " TEMPLATE HELPER Page "

        ''' <summary>
        ''' Builds page folders from the app's local report tables, only for the DocRelazione and
        ''' DocRelazioneIncidente groups; the other listed groups and unknown groups get Nothing.
        ''' </summary>
        Protected Overridable Function proGetDocumentsPages(nParent As BaseNodeDoc(Of TEntityBase)) As EntityBase()
            Dim cCurrent As TEntityBase = nParent.Current
            If cCurrent Is Nothing Then Return Nothing

            Dim aViewRows() As System.Data.DataRow = Nothing
            Select Case nParent.GroupName
                Case "DocRelazione"
                    ' The locale is lower-cased and defaults to "it". For example, Localizzazione
                    ' "EN" filters on Locale = 'en', and if that table has no 'en' rows the "it"
                    ' rows are used instead.
                    Dim sLocale As String = If(Not String.IsNullOrEmpty(cCurrent.Localizzazione), cCurrent.Localizzazione.ToLowerInvariant, "it")
                    With BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("DocRelazionePages")
                        ' Single quotes are doubled because DataTable.Select filter literals are
                        ' quoted with them; rows come back sorted by Index.
                        aViewRows = .Select(String.Format("Locale = '{0}'", sLocale.Replace("'", "''")), "Index ASC")

                        If aViewRows.Length = 0 Then aViewRows = .Select("Locale = 'it'", "Index ASC")
                    End With

                Case "DocRelazioneIncidente"
                    Dim sLocale As String = If(Not String.IsNullOrEmpty(cCurrent.Localizzazione), cCurrent.Localizzazione.ToLowerInvariant, "it")
                    With BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("DocRelazioneIncidentePages")
                        aViewRows = .Select(String.Format("Locale = '{0}'", sLocale.Replace("'", "''")), "Index ASC")

                        If aViewRows.Length = 0 Then aViewRows = .Select("Locale = 'it'", "Index ASC")
                    End With

                Case "DocProcedura", "DocScheda", "DocRicerca", "DocEsenzione"

            End Select

            ' With no rows, Nothing is returned and the node gets no children.
            If aViewRows IsNot Nothing AndAlso aViewRows.Length > 0 Then
                Dim lsFolders As New List(Of Nodes.NodeFolder.FolderEntity)(aViewRows.Length)

                For Each dataViewRow As System.Data.DataRow In aViewRows
                    ' Missing cells take defaults: Name falls back to "Folder", IconIndex to 77,
                    ' Value to the folder name and IsLeaf to False.
                    Dim sFolderName As String = If(Not dataViewRow.IsNull("Name"), dataViewRow.Item("Name").ToString, "Folder")
                    Dim iIconIndex As Integer = If(Not dataViewRow.IsNull("IconIndex"), CInt(dataViewRow.Item("IconIndex")), 77)
                    Dim sValue As String = If(Not dataViewRow.IsNull("Value"), dataViewRow.Item("Value").ToString, sFolderName)
                    Dim bIsLeaf As Boolean = If(Not dataViewRow.IsNull("IsLeaf"), CBool(dataViewRow.Item("IsLeaf")), False)

                    ' Each folder records the parent's GUID, which proGetDocumentPagesNotes later
                    ' uses as GUIDParent to find blobs for that page.
                    Dim eFolder As New Nodes.NodeFolder.FolderEntity(sFolderName, sValue, nParent.GUID) With {
                        .IconIndex = iIconIndex,
                        .IsLeaf = bIsLeaf
                    }
                    eFolder(enTipVerbosity.Normal) = If(Not dataViewRow.IsNull("Tooltip"), dataViewRow.Item("Tooltip").ToString, String.Empty)
                    eFolder(enTipVerbosity.Details) = If(Not dataViewRow.IsNull("TooltipDetails"), dataViewRow.Item("TooltipDetails").ToString, String.Empty)
                    ' The picture-and-details tooltip reuses the Details text, so only two tooltip
                    ' columns are read from the table.
                    eFolder(enTipVerbosity.PictureAndDetails) = eFolder(enTipVerbosity.Details)
                    lsFolders.Add(eFolder)
                Next

                Return lsFolders.ToArray
            End If

            Return Nothing
        End Function

#End Region

#Region " TEMPLATE HELPER Images and Notes "

        ''' <summary>
        ''' Loads blobs linked to a page folder. An untagged folder is a page and gets its RAA/RAZ
        ''' blobs plus a synthetic image folder. A tagged folder is that image folder and gets blobs
        ''' whose Tipo equals its tag.
        ''' </summary>
        Protected Overridable Function proGetDocumentPagesNotes(nParent As Nodes.NodeFolder) As EntityBase()
            Dim lsEntity() As EntityBase = Nothing

            If nParent.Tag Is Nothing Then
                ' Matches on the parent item GUID, on the blob's CI equal to the folder's group
                ' name and on type, ordered by type and then by relation order.
                lsEntity = (From rel In Me.Context.relItemFraBlob.Local
                            Where rel.fraBLOB IsNot Nothing AndAlso rel.GUIDP_Item = nParent.GUIDParent AndAlso rel.fraBLOB.CI = nParent.GroupName AndAlso (rel.fraBLOB.Tipo = "RAA" Or rel.fraBLOB.Tipo = "RAZ")
                            Order By rel.fraBLOB.Tipo, rel.Ordine
                            Select rel.fraBLOB).Cast(Of EntityBase)().ToArray()

                Dim eBlob As Nodes.NodeFolder.FolderEntity = Nothing
                Select Case nParent.GroupName
                    Case "DocRelazioneDisposizione"
                        ' Do nothing
                    Case Else
                        ' Tagging this folder "RAP" routes its own sync into the Else branch
                        ' below, which then lists the blobs of type "RAP" for the same parent and
                        ' group.
                        eBlob = New Nodes.NodeFolder.FolderEntity(nParent.GroupName, BaseApp.GetString("Immagini allegate"), nParent.GUIDParent) With {
                            .IconIndex = 142,
                            .IsLeaf = False,
                            .Tag = "RAP"
                        }
                        ' The query result is an array, so it grows by one slot to hold the extra
                        ' folder at the end.
                        Array.Resize(lsEntity, lsEntity.Length + 1)
                        lsEntity(lsEntity.Length - 1) = eBlob
                End Select
            Else
                ' A tagged folder lists only blobs whose Tipo equals the tag, in relation order.
                lsEntity = (From rel In Me.Context.relItemFraBlob.Local
                            Where rel.fraBLOB IsNot Nothing AndAlso rel.GUIDP_Item = nParent.GUIDParent AndAlso rel.fraBLOB.CI = nParent.GroupName AndAlso rel.fraBLOB.Tipo = nParent.Tag.ToString
                            Order By rel.Ordine
                            Select rel.fraBLOB).Cast(Of EntityBase)().ToArray()
            End If

            Return lsEntity
        End Function

#End Region

#End Region

#Region " Events Handlers "

#Region " TreeViewAdv "

        ''' <summary>
        ''' Without a theme manager the default drawing is left alone. Selected rows, focused or
        ''' not, get the themed background, and the text colour is changed only while the tree has
        ''' focus.
        ''' </summary>
        Private Sub tvStruttura_DrawControl(sender As Object, e As DrawEventArgs) Handles tvStruttura.DrawControl
            If BaseApp.Current.ThemeMan Is Nothing Then Return

            If e.Context.DrawSelection = DrawSelectionMode.Active Or e.Context.DrawSelection = DrawSelectionMode.Inactive Then
                If e.Context.DrawSelection = DrawSelectionMode.Active Then
                    e.BackgroundBrush = Me.proDrawSelectionBrush()
                    e.TextColor = Me.ForeColor
                Else
                    e.BackgroundBrush = Me.proDrawSelectionBrush()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns a cached brush owned by this control, so callers must not dispose it; the old
        ''' brush is disposed only when the theme colour has changed.
        ''' </summary>
        Private Function proDrawSelectionBrush() As SolidBrush
            Dim clrTheme As Color = BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.TextBase)
            If Me.brDrawSelection Is Nothing OrElse Me.brDrawSelection.Color <> clrTheme Then
                If Me.brDrawSelection IsNot Nothing Then Me.brDrawSelection.Dispose()
                Me.brDrawSelection = New SolidBrush(clrTheme)
            End If
            Return Me.brDrawSelection
        End Function

        ''' <summary>
        ''' Pairs with the BeginUpdate in tvStruttura_Expanding, so children loaded during an expand
        ''' are painted once at the end.
        ''' </summary>
        Private Sub tvStruttura_Expanded(sender As Object, e As TreeViewAdvEventArgs) Handles tvStruttura.Expanded
            Me.tvStruttura.EndUpdate()
        End Sub

        Private Sub tvStruttura_Expanding(sender As Object, e As TreeViewAdvEventArgs) Handles tvStruttura.Expanding
            Me.tvStruttura.BeginUpdate()
        End Sub

        ''' <summary>
        ''' Only applies in column mode. With two columns the second takes one third of the width
        ''' less a 10-pixel margin: 310 wide gives 300, split 200/100. Minimum widths can push the
        ''' total past the client width.
        ''' </summary>
        Private Sub tvStruttura_Resize(sender As Object, e As EventArgs)
            If Not Me.tvStruttura.UseColumns Then Return

            Dim iWidth As Integer = Me.tvStruttura.ClientRectangle.Width - 10

            If Me.colSecond.IsVisible Then
                Dim iColumnSecondWidth As Integer = CInt(iWidth / 3)
                Dim iColumnFirstWidth As Integer = iWidth - iColumnSecondWidth

                ' Each column is raised to its own minimum on its own, without taking the
                ' difference from the other column.
                If iColumnSecondWidth < Me.colSecond.MinColumnWidth Then iColumnSecondWidth = Me.colSecond.MinColumnWidth
                If iColumnFirstWidth < Me.colFirst.MinColumnWidth Then iColumnFirstWidth = Me.colFirst.MinColumnWidth

                Me.colFirst.Width = iColumnFirstWidth
                Me.colSecond.Width = iColumnSecondWidth
            Else
                Me.colFirst.Width = iWidth
            End If
        End Sub

        Private Sub tvStruttura_RowDraw(sender As Object, e As TreeViewRowDrawEventArgs) Handles tvStruttura.RowDraw
            If BaseApp.Current.ThemeMan Is Nothing Then Return

            If e.Context.DrawSelection = DrawSelectionMode.Active Or e.Context.DrawSelection = DrawSelectionMode.Inactive Then
                ' The rectangle starts at the horizontal scroll offset and spans the full client
                ' width, so the highlight covers the whole row, not just the text.
                Dim rect As New Rectangle(Me.tvStruttura.OffsetX, e.RowRect.Y, Me.tvStruttura.ClientRectangle.Width, e.RowRect.Height)

                If e.Context.DrawSelection = DrawSelectionMode.Active Then
                    ' A new brush per row, disposed at once, unlike the cached brush in
                    ' proDrawSelectionBrush.
                    Using br As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.TextBase))
                        e.Graphics.FillRectangle(br, rect)
                    End Using
                Else
                    Using br As New SolidBrush(BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.TextBase))
                        e.Graphics.FillRectangle(br, rect)
                    End Using
                End If
            End If
        End Sub

        Private Sub tvStruttura_SelectionChanged(sender As Object, e As EventArgs) Handles tvStruttura.SelectionChanged
            ' Maps the view's selection back to its BaseNode. Rows without a BaseNode tag clear
            ' SelectedNode, which raises SelectionChanged if it was set.
            If Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode Then
                Me.SelectedNode = CType(Me.tvStruttura.SelectedNode.Tag, BaseNode)
            Else
                Me.SelectedNode = Nothing
            End If
        End Sub

#End Region

#Region " NodeControls "

        Private Sub colMoreData_DrawText(sender As Object, e As DrawEventArgs) Handles ncMoreData.DrawText
            ' Secondary column text uses the theme's caption border colour, or a fixed grey when
            ' no theme manager exists.
            e.TextColor = If(BaseApp.Current.ThemeMan Is Nothing, Color.FromArgb(160, 160, 160), BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.CaptionBorder))
        End Sub

        Private Sub colText_DrawText(sender As Object, e As DrawEventArgs) Handles ncText.DrawText
            If e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode Then
                Dim n As BaseNode = CType(e.Node.Tag, BaseNode)

                ' Doubling & makes the text draw a literal ampersand instead of treating it as a
                ' mnemonic prefix; the node's data is unchanged.
                If e.Text.Contains("&") Then
                    e.Text = e.Text.Replace("&", "&&")
                End If
            End If
        End Sub

#End Region

#Region " TreeModel "

        ''' <summary>
        ''' The model raises this whenever it needs children for a node; setting SourceEntities
        ''' supplies them and Cancel stops the sync. Node types are tested in this order, so a node
        ''' matching several types gets the first matching loader.
        ''' </summary>
        Private Sub model_DataSyncing(sender As ITreeModel, e As BaseTreeModelDataSyncingCancelEventArgs)
            Try
                ' A null node cancels the sync instead of loading the root's children.
                If e.Node Is Nothing Then
                    e.SourceEntities = Nothing
                    e.Cancel = True
                ElseIf TypeOf e.Node Is NodeDoc Then
                    e.SourceEntities = Me.proGetDocumentsLocalisation(CType(e.Node, NodeDoc))
                ElseIf TypeOf e.Node Is BaseNodeDoc(Of TEntityBase) Then
                    e.SourceEntities = Me.proGetDocumentsPages(CType(e.Node, BaseNodeDoc(Of TEntityBase)))
                ElseIf TypeOf e.Node Is NodeFolder Then
                    e.SourceEntities = Me.proGetDocumentPagesNotes(CType(e.Node, NodeFolder))
                Else
                    ' Unknown node types get no children but are not cancelled.
                    e.SourceEntities = Nothing
                End If
            Catch ex As Exception
                ' A loader failure is logged and the sync cancelled, so the node stays without
                ' children instead of the error escaping to the tree.
                e.SourceEntities = Nothing
                e.Cancel = True
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' In design mode only the designer controls are built; localised headers, theme hooks and
        ''' icon lists are skipped.
        ''' </summary>
        Public Sub New()
            ' Chiamata richiesta dalla finestra di progettazione.
            InitializeComponent()

            ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
            If BaseApp.DesignMode Then Return

            ' Headers are set directly on the columns here, so both stay visible no matter how the
            ' header properties would treat these values.
            Me.colFirst.Header = BaseApp.GetString("Pagina")
            Me.colSecond.Header = BaseApp.GetString("Dati")

            ' Modifiche Virtual Screen / Windows Form 
            BaseApp.FixDefaultFont(Me.Controls)

            ' TreeViewAdv
            AddHandler Me.tvStruttura.DrawControl, AddressOf Me.tvStruttura_DrawControl
            AddHandler Me.tvStruttura.RowDraw, AddressOf Me.tvStruttura_RowDraw
            AddHandler Me.tvStruttura.Expanding, AddressOf Me.tvStruttura_Expanding
            AddHandler Me.tvStruttura.Expanded, AddressOf Me.tvStruttura_Expanded
            AddHandler Me.tvStruttura.Resize, AddressOf Me.tvStruttura_Resize
            AddHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChanged

            ' NodeIcon
            Me.ncIconIndex.ImageList = Me.SmallImageList
            ' A separate locale image list sits beside the standard 16x16 library for the icon
            ' control.
            Me.ncIconIndex.LocaleImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
        End Sub

#End Region

    End Class

End Namespace
