' Public surface of the document page tree: properties for the root node, access level, selection
' and columns, the ReloadTree entry point, reload and expand operations, and the model's event
' hooks. ReloadTree must run first. It sets Context and Current, creates the tooltip provider
' once, builds a NodeDoc root and a BaseTreeModelEntityBase that receives this control's Events
' list. Assigning Model then registers model_DataSyncing under the "DataSyncing" key of that list,
' and that handler routes each node to a pro* helper by node type. Every custom event keeps its
' delegates in the same Events list under a string key, so the model and the control share one
' handler store.
Imports System.ComponentModel, System.IO
Imports Aga.Controls.Tree, Aga.Controls.Tree.NodeControls
Imports Jallavik.ADR.Core.UI.Enums, Jallavik.ADR.Core.UI.Tree.Enums, Jallavik.ADR.Core.UI.Tree.Models, Jallavik.ADR.Core.UI.Tree.Nodes, Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.Framework.UI.Icons, Jallavik.Framework.UI, Jallavik.Framework.App

Namespace Core.UI.Tree.TreeView
Partial Public Class ucBaseDocPageTreeView(Of TEntityBase As {Jallavik.Framework.Data.Entities.EntityBase,
                                                                Entities.Main.Interfaces.IDocumentEntity})
    Implements Framework.Data.Entities.IDataCRUDProperties(Of Entities.Main.Doc, Entities.Main.adrman)

#Region " Fields & Properties "
    ''' <summary>
    ''' Rappresenta il nodo radice che racchiude tutti gli elementi usati dal treeview
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Root As BaseNode
        Get
            ' nRoot is replaced on every ReloadTree call; outside code can only read it.
            Return Me.nRoot
        End Get
        Protected Set(ByVal value As BaseNode)
            Me.nRoot = value
        End Set
    End Property
    ''' <summary>
    ''' Rappresenta il tipo di accesso permesso all'utente che sta utilizzando il treeview, può essere modificato 
    ''' per rendere applicazioni di sola lettura e di sola scrittura una maggiore flessibilità ed estendibilità.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AccessType As Framework.Users.enTipoAccesso
        Get
            Return Me.byAccessType
        End Get
        Set(ByVal value As Framework.Users.enTipoAccesso)
            ' Any level other than ReadWrite, including the default Forbidden, turns off in-place
            ' text editing on ncText.
            Me.byAccessType = value
            Select Case Me.byAccessType
                Case Framework.Users.enTipoAccesso.ReadOnlyAccess
                    Me.ncText.EditEnabled = False
                Case Framework.Users.enTipoAccesso.ReadWrite
                    Me.ncText.EditEnabled = True
                Case Else
                    Me.ncText.EditEnabled = False
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Starts as Forbidden, so BeginEdit returns immediately until AccessType is assigned.
    ''' </summary>
    Private byAccessType As Framework.Users.enTipoAccesso = Framework.Users.enTipoAccesso.Forbidden
    ''' <summary>
    ''' Rappresenta il nodo attualmente selezionato dal treeview con relativa proprietà ad evento<br/>
    ''' Default: Nothing!
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedNode() As BaseNode
        Get
            Return Me.nSelectedNode
        End Get
        Protected Set(ByVal value As BaseNode)
            ' Compares references: assigning the node that is already selected raises nothing.
            ' Assigning Nothing after a node raises the event, and the property then reads
            ' Nothing.
            If Me.nSelectedNode IsNot value Then
                Me.nSelectedNode = value
                ' No event is raised when no handler is stored under the key; the custom
                ' RaiseEvent below also tolerates an empty entry.
                If Me.Events("SelectionChanged") IsNot Nothing Then
                    RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IconIndexDataPropertyName As String
        Get
            Return Me.ncIconIndex.DataPropertyName
        End Get
        Set(ByVal value As String)
            ' Null and empty values are both stored as String.Empty.
            If Not String.IsNullOrEmpty(value) Then
                Me.ncIconIndex.DataPropertyName = value
            Else
                Me.ncIconIndex.DataPropertyName = String.Empty
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnMoreDataPropertyName As String
        Get
            Return Me.ncMoreData.DataPropertyName
        End Get
        Set(ByVal value As String)
            ' The second column is visible exactly when a data property name is set;
            ' tvStruttura_Resize then gives it a third of the width.
            If Not String.IsNullOrEmpty(value) Then
                Me.ncMoreData.DataPropertyName = value
                Me.colSecond.IsVisible = True
            Else
                Me.ncMoreData.DataPropertyName = String.Empty
                Me.colSecond.IsVisible = False
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnFirstHeader As String
        Get
            Return Me.colFirst.Header
        End Get
        Set(ByVal value As String)
            ' A null or empty header hides the column, and any text shows it.
            Me.colFirst.IsVisible = Not String.IsNullOrEmpty(value)
            Me.colFirst.Header = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnSecondHeader As String
        Get
            Return Me.colSecond.Header
        End Get
        Set(ByVal value As String)
            Me.colSecond.IsVisible = Not String.IsNullOrEmpty(value)
            Me.colSecond.Header = value
        End Set
    End Property
#End Region

    Public Sub ReloadTree(ByRef cContextSync As Entities.Main.adrman,
                          ByRef cCurrentSync As Entities.Main.Doc)

        Me.Context = cContextSync
        Me.Current = cCurrentSync
        ''-----------------------------------------------------------------------------
        If Me.tipProvider Is Nothing Then
            ' The provider is created on the first call only and keeps the Context passed at that
            ' time. Later calls reuse it even when a different Context arrives.
            Me.tipProvider = New clToolTipProvider(Me.Context)
            ' Normal verbosity is the starting level. The same provider serves as the tree's
            ' default tooltip provider and supplies its default tooltip instance.
            Me.tipProvider.TipVerbosity = enTipVerbosity.Normal
            Me.tvStruttura.DefaultToolTipInstance = Me.tipProvider.GetToolTipInstance
            Me.tvStruttura.DefaultToolTipProvider = Me.tipProvider
        End If
        ''-----------------------------------------------------------------------------
        Me.Root = New NodeDoc(Me.Current)
        ' Me.Events is handed to the model here. This shares one list between the model, the
        ' handlers stored by the custom events and the Model setter.
        Me.Model = New BaseTreeModelEntityBase(Me.Root, Me.Events)
    End Sub

#Region " Will check node "

#Region " Begin edit node "
    ''' <summary>
    ''' Permette all'utente (in base a delle condizioni) di editare liberamente il nodo selezionato. Si basa sulla proprietà <see cref="Tree.enTipoAccesso">AccessType</see>
    ''' e sulla proprietà <see cref="BaseNode">SelectedNode</see> con l'aggiunta che prenderà altre condizioni pre-edit del nodo e deciderà se editarlo o no.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginEdit()
        ''-----------------------------------------------------------------------------
        If Me.AccessType = Framework.Users.enTipoAccesso.Forbidden Then Exit Sub
        ' Editing needs an access level other than Forbidden, a selected node and the text node
        ' control. ReadOnlyAccess is not rejected here, but the AccessType setter has already set
        ' EditEnabled to False for it.
        If Me.SelectedNode Is Nothing Then Exit Sub
        If Me.ncText Is Nothing Then Exit Sub
        ''-----------------------------------------------------------------------------
        Me.ncText.BeginEdit()
    End Sub
#End Region

#End Region

#Region " Click "
    ''' <summary>
    ''' Effettua un doppio click sul nodo correntemente selezionato dalla proprietà <see cref="BaseNode">SelectedNode</see>
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClickAgainSelectedNode()
        ''-----------------------------------------------------------------------------
        Dim cNodeTree As TreeNodeAdv = If(Me.SelectedNode Is Nothing, Nothing, Me.tvStruttura.FindNodeByTag(Me.SelectedNode))
        ' The TreeNodeAdv lookup only confirms that the selected node is present in the tree. The
        ' left press and release below go to wherever the mouse pointer currently is.
        If cNodeTree Is Nothing Then Exit Sub
        ''-----------------------------------------------------------------------------
        Win32.Classes.MouseOperations.MouseEvent(Win32.Enums.MouseEventFlags.LeftDown)
        Win32.Classes.MouseOperations.MouseEvent(Win32.Enums.MouseEventFlags.LeftUp)
        ''-----------------------------------------------------------------------------
    End Sub
#End Region

#Region " Select Node Changed "
    ''' <summary>
    ''' Si verifica quando il nodo selezionato dal treeview è stato modificato (click dell'utente)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Custom Event SelectionChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            ' The first handler is added to the Events list under "SelectionChanged". Later ones
            ' are combined into the stored multicast delegate and written back under the same key.
            Dim cHandler As EventHandler(Of EventArgs) = DirectCast(Me.Events("SelectionChanged"), EventHandler(Of EventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("SelectionChanged", value)
            Else
                Me.Events("SelectionChanged") = DirectCast([Delegate].Combine(cHandler, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            ' Delegate.Remove drops the last matching subscription. Once every handler is gone the
            ' entry holds Nothing, which the raise and the SelectedNode setter treat as having no
            ' handlers.
            Dim cHandler As EventHandler(Of EventArgs) = DirectCast(Me.Events("SelectionChanged"), EventHandler(Of EventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("SelectionChanged", value)
            Else
                Me.Events("SelectionChanged") = DirectCast([Delegate].Remove(cHandler, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim cHandler As EventHandler(Of EventArgs) = DirectCast(Me.Events("SelectionChanged"), EventHandler(Of EventArgs))
            If cHandler IsNot Nothing Then
                ' Handlers run synchronously on the raising thread, in subscription order.
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Model "
#Region " Delegate "
    ''' <summary>
    ''' Rappresenta l'evento personalizzato Events(&quot;CheckStateGetting&quot;) del modello.
    ''' </summary>
    ''' <param name="sender">sender as ITreeModel</param>
    ''' <param name="e">e As BaseTreeModelDataCheckStateCancelEventArgs</param>
    ''' <remarks></remarks>
    Public Custom Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)
        AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            ' Same storage pattern as SelectionChanged, keyed "CheckStateGetting". Because the
            ' list is the one handed to the model in ReloadTree, subscribers are stored in the
            ' list the model was given.
            Dim cHandler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("CheckStateGetting", value)
            Else
                Me.Events("CheckStateGetting") = DirectCast([Delegate].Combine(cHandler, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Dim cHandler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("CheckStateGetting", value)
            Else
                Me.Events("CheckStateGetting") = DirectCast([Delegate].Remove(cHandler, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
            Dim cHandler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Rappresenta l'evento del modello <br/>
    ''' Events("CheckStatePutting") - <see cref="BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)"></see>
    ''' </summary>
    ''' <param name="sender">Il modello che viene «cambiato»</param>
    ''' <param name="e">Oggetto che tracerà il percorso del nodo e la sorgente dell'Entity</param>
    ''' <remarks></remarks>
    Public Custom Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs)
        AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            ' Keyed "CheckStatePutting", with the same add, remove and raise logic as
            ' CheckStateGetting.
            Dim cHandler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("CheckStatePutting", value)
            Else
                Me.Events("CheckStatePutting") = DirectCast([Delegate].Combine(cHandler, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Dim cHandler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("CheckStatePutting", value)
            Else
                Me.Events("CheckStatePutting") = DirectCast([Delegate].Remove(cHandler, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
            Dim cHandler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#Region " Triggers "
    ''' <summary>
    ''' Viene scatenato quando i nodi vengono modificati. <br/>
    ''' Si applica quando io voglio cambiare le icone “all docs” oppure quando voglio cambiare il testo N, senza andare a toccare la struttura quindi.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            ' Keyed "NodesChanged" in the shared Events list; handlers receive TreeModelEventArgs.
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("NodesChanged", value)
            Else
                Me.Events("NodesChanged") = DirectCast([Delegate].Combine(cHandler, value), EventHandler(Of TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("NodesChanged", value)
            Else
                Me.Events("NodesChanged") = DirectCast([Delegate].Remove(cHandler, value), EventHandler(Of TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Viene scatenato quando sono cambiati tutti i nodi perchè è stata espansa l'intera istanza dell'albero <see cref="TreeViewAdvEventHandler"/>.
    ''' </summary>
    ''' <param name="sender">sender as ITreeModel</param>
    ''' <param name="e">TreePathEventArgs</param>
    ''' <remarks></remarks>
    Public Custom Event StructureChanged As EventHandler(Of TreePathEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            ' Keyed "StructureChanged". Its handlers receive a TreePathEventArgs rather than a
            ' TreeModelEventArgs.
            Dim cHandler As EventHandler(Of TreePathEventArgs) = DirectCast(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("StructureChanged", value)
            Else
                Me.Events("StructureChanged") = DirectCast([Delegate].Combine(cHandler, value), EventHandler(Of TreePathEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim cHandler As EventHandler(Of TreePathEventArgs) = DirectCast(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("StructureChanged", value)
            Else
                Me.Events("StructureChanged") = DirectCast([Delegate].Remove(cHandler, value), EventHandler(Of TreePathEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreePathEventArgs)
            Dim cHandler As EventHandler(Of TreePathEventArgs) = DirectCast(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Keyed "NodesInserted", with the same combine and remove logic as the other events.
    ''' </summary>
    Public Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("NodesInserted", value)
            Else
                Me.Events("NodesInserted") = DirectCast([Delegate].Combine(cHandler, value), EventHandler(Of TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("NodesInserted", value)
            Else
                Me.Events("NodesInserted") = DirectCast([Delegate].Remove(cHandler, value), EventHandler(Of TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Keyed "NodesRemoved", with the same combine and remove logic as the other events.
    ''' </summary>
    Public Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("NodesRemoved", value)
            Else
                Me.Events("NodesRemoved") = DirectCast([Delegate].Combine(cHandler, value), EventHandler(Of TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("NodesRemoved", value)
            Else
                Me.Events("NodesRemoved") = DirectCast([Delegate].Remove(cHandler, value), EventHandler(Of TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim cHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#End Region

#Region " Methods "
#Region " Reload "
    ''' <summary>
    ''' Effettua l'intero ricaricamento dell'albero
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OnReload() As Boolean
        ' An empty TreePath starts the refresh at the model root.
        Return OnReload(TreePath.Empty)
    End Function
    ''' <summary>
    ''' Refreshes the subtree at tPath in two passes. First the model reprocesses the children of
    ''' that path. Then a TreeViewAdvWalker visits the displayed nodes, and walker_UpdateNode
    ''' refreshes each node that needs it. Nothing is processed when Model is not an
    ''' AbstractBaseTreeModelEventHelper, yet the result is still True. Exceptions are logged and
    ''' give False.
    ''' </summary>
    Public Function OnReload(ByVal tPath As TreePath) As Boolean
        ''-----------------------------------------------------------------------------
        Dim bResult As Boolean = True
        ''-----------------------------------------------------------------------------
        Dim tW As New TreeViewAdvWalker(Me.tvStruttura)
        Dim tH As ProcessNodeEventHandler = AddressOf walker_UpdateNode
        ''-----------------------------------------------------------------------------
        Try
            ' Matched by EndUpdate in the Finally block, so painting resumes even after an
            ' exception.
            Me.tvStruttura.BeginUpdate()
            ''-----------------------------------------------------------------------------
            If Me.Model IsNot Nothing AndAlso TypeOf Me.Model Is AbstractBaseTreeModelEventHelper Then
                Dim cMM As AbstractBaseTreeModelEventHelper = DirectCast(Me.Model, AbstractBaseTreeModelEventHelper)
                cMM.ProcessChildren(tPath)
                ''-----------------------------------------------------------------------------
                AddHandler tW.ProcessNode, tH
                tW.ProcessTree()
            End If
            ''-----------------------------------------------------------------------------
        Catch ex As Exception
            bResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ''-----------------------------------------------------------------------------
            RemoveHandler tW.ProcessNode, tH
            tH = Nothing
            ''-----------------------------------------------------------------------------
            Me.tvStruttura.EndUpdate()
            ''-----------------------------------------------------------------------------
        End Try
        ''-----------------------------------------------------------------------------
        Return bResult
    End Function
#End Region

#Region " Expand "
    ''' <summary>
    ''' Effettua l'intero espanzionamento dell'albero
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OnExpand() As Boolean
        ' Expands each top-level node and selects the first one, which in turn updates
        ' SelectedNode through tvStruttura_SelectionChanged. With no top-level nodes the selection
        ' becomes Nothing. Exceptions are logged and give False.
        Dim bResult As Boolean = True
        ''-----------------------------------------------------------------------------
        Try
            Me.tvStruttura.BeginUpdate()
            ''-----------------------------------------------------------------------------
            Dim tFirstChildrenNode As TreeNodeAdv = Nothing
            For Each node As TreeNodeAdv In Me.tvStruttura.Root.Children
                node.Expand()
                If (tFirstChildrenNode Is Nothing) Then
                    tFirstChildrenNode = node
                End If
            Next
            ''-----------------------------------------------------------------------------
            Me.tvStruttura.SelectedNode = tFirstChildrenNode
            ''-----------------------------------------------------------------------------
        Catch ex As Exception
            bResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ''-----------------------------------------------------------------------------
            Me.tvStruttura.EndUpdate()
            ''-----------------------------------------------------------------------------
        End Try
        ''-----------------------------------------------------------------------------
        Return bResult
    End Function
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Called by the walker for each visited node. A node is refreshed when it has been expanded at
    ''' least once, or when its displayed leaf state differs from the model node's IsLeaf.
    ''' Descendants are walked only when the node was expanded before, so subtrees that were never
    ''' opened are skipped. Example: a never-opened node whose model node is no longer a leaf has
    ''' its children rebuilt but is not descended into.
    ''' </summary>
    Private Sub walker_UpdateNode(ByVal sender As Object, ByVal e As ProcessNodeEventArgs)
        Dim proc As Boolean = False
        ''-----------------------------------------------------------------------------
        Dim cNode As BaseNode = If(e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode, DirectCast(e.Node.Tag, BaseNode), Nothing)
        If e.Node.IsExpandedOnce OrElse e.Node.IsLeaf <> cNode.IsLeaf Then
            Dim mod1 As ITreeModel = cNode.Model
            Dim path As TreePath = TreePath.Empty
            If mod1 IsNot Nothing AndAlso TypeOf mod1 Is AbstractBaseTreeModelEventHelper Then
                Dim treeModelEventHelper As AbstractBaseTreeModelEventHelper = DirectCast(mod1, AbstractBaseTreeModelEventHelper)
                ''-----------------------------------------------------------------------------
                path = treeModelEventHelper.GetPath(cNode)
                treeModelEventHelper.ProcessChildren(path)
            End If
            proc = e.Node.IsExpandedOnce
        End If
        e.ProcessDescendants = proc
    End Sub
#End Region

#End Region

#Region " Model Events "
    ''' <summary>
    ''' Si verifica quando avviene un cambiamento di stato dello Node
    ''' </summary>
    ''' <param name="sender">sender As ITreeModel</param>
    ''' <param name="e">e As TreeModelEventArgs</param>
    ''' <remarks></remarks>
    Private Sub model_DataSyncing(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs)
        ' Supplies the child entities for a node being synchronised. The type checks run in order
        ' and the first match wins: NodeDoc, then BaseNodeDoc(Of TEntityBase), then NodeFolder. A
        ' Nothing node cancels the sync. An unrecognised node type gets Nothing without
        ' cancelling. Any exception clears the result, cancels the sync and is logged.
        Try
            If e.Node Is Nothing Then
                e.SourceEntities = Nothing
                e.Cancel = True
            ElseIf TypeOf e.Node Is NodeDoc Then
                e.SourceEntities = Me.proGetDocumentsLocalisation(DirectCast(e.Node, NodeDoc))
            ElseIf TypeOf e.Node Is BaseNodeDoc(Of TEntityBase) Then
                e.SourceEntities = Me.proGetDocumentsPages(DirectCast(e.Node, BaseNodeDoc(Of TEntityBase)))
            ElseIf TypeOf e.Node Is NodeFolder Then
                e.SourceEntities = Me.proGetDocumentPagesNotes(DirectCast(e.Node, NodeFolder))
            Else
                e.SourceEntities = Nothing
            End If
        Catch ex As Exception
            e.SourceEntities = Nothing
            e.Cancel = True
            ''-----------------------------------------------------------------------------
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Rappresenta l'elenco delle icone piccole da assegnare ai nodi 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable ReadOnly Property SmallImageList As ImageList
        Get
            ' Loaded from the icon manager on first access and then cached in ilSmallImageList.
            If Me.ilSmallImageList Is Nothing Then
                Me.ilSmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
            End If
            Return Me.ilSmallImageList
        End Get
    End Property
#End Region

#Region " Model "
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Property Model As ITreeModel
        Get
            Return Me.cModel
        End Get
        Set(ByVal value As ITreeModel)
            ' Acts only when a different reference is assigned. The DataSyncing handler is removed
            ' when a model was already set and added when the new value is not Nothing. Swapping
            ' models therefore leaves one registration in the shared Events list. A freshly built
            ' delegate for the same method and target compares equal, so the removal finds the
            ' earlier registration. The tree control is then bound to the new model.
            If Me.cModel IsNot value Then
                If Me.cModel IsNot Nothing Then
                    Dim model_DataSyncingEH As New BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)(
                        AddressOf model_DataSyncing)
                    Me.Events.RemoveHandler("DataSyncing", model_DataSyncingEH)
                End If
                If value IsNot Nothing Then
                    Dim model_DataSyncingEH As New BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs)(
                        AddressOf model_DataSyncing)
                    Me.Events.AddHandler("DataSyncing", model_DataSyncingEH)
                End If
                Me.cModel = value
                Me.tvStruttura.Model = Me.cModel
            End If
        End Set
    End Property
#End Region

#Region " IDataCRUDProperties "
    ''' <summary>
    ''' Has a protected setter, so only this class and its subclasses can assign the key.
    ''' </summary>
    Public Overridable Property ConnectionKey As String Implements Framework.Data.Entities.IDataCRUDProperties(Of Entities.Main.Doc, Entities.Main.adrman).ConnectionKey
        Get
            Return Me.sConnectionKey
        End Get
        Protected Set(ByVal value As String)
            Me.sConnectionKey = value
        End Set
    End Property

    ''' <summary>
    ''' Set by ReloadTree. The pro* helpers read its Local collections, so it must be assigned
    ''' before any node is synchronised.
    ''' </summary>
    Public Overridable Property Context As Entities.Main.adrman Implements Framework.Data.Entities.IDataCRUDProperties(Of Entities.Main.Doc, Entities.Main.adrman).Context
        Get
            Return Me.cContext
        End Get
        Protected Set(ByVal value As Entities.Main.adrman)
            Me.cContext = value
        End Set
    End Property

    ''' <summary>
    ''' Set by ReloadTree and used there to build the NodeDoc root.
    ''' </summary>
    Public Overridable Property Current As Entities.Main.Doc Implements Framework.Data.Entities.IDataCRUDProperties(Of Entities.Main.Doc, Entities.Main.adrman).Current
        Get
            Return Me.cCurrent
        End Get
        Protected Set(ByVal value As Entities.Main.Doc)
            Me.cCurrent = value
        End Set
    End Property
#End Region

End Class
End Namespace
