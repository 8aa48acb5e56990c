' Shows an archive tree in a docking panel and lets the user copy, cut, paste and delete the
' entities behind its nodes. InitializeModel creates the tree model once and hooks
' model_DataSyncing, which supplies each node's children from the entity context on demand.
' InitializeReload registers BaseApp_Reload for the application-wide "Reload" event and
' unregisters it when the form closes. A reload reprocesses the model and then walks the visible
' tree with walker_UpdateNode. The clipboard members pass entities between panels as JSON under
' format names built by proGetClipFormat, and Paste hands the result to the window manager.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Core.UI.Tree.Models
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.JSON
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.DockingSuite.Docking

Namespace Core
Partial Public Class frmPanelArchivio
    Inherits DockContent
    Implements ISupportContextMenuClick, ISupportsEdit

    ' The tree model of the panel, built by InitializeModel.
    Protected model As BaseTreeModelEntityBase(Of adrman) = Nothing

    ''' <summary>
    ''' Supplies the child entities for a node being synced. The root lists companies whose Stato is
    ''' not "DEL", sorted by NomeImpresa. Company and folder nodes both go through
    ''' proGetAziendaFolders, and document nodes go through proGetDocumentsLocalisation. A null
    ''' node, or any exception, cancels the sync with no entities, and exceptions are also logged.
    ''' Other node types leave SourceEntities untouched.
    ''' </summary>
    Private Sub model_DataSyncing(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs(Of adrman))
        Try
            If e.Node Is Nothing Then
                e.SourceEntities = Nothing
                e.Cancel = True
            ElseIf (e.Node Is model.Root) Then
                ' A null Stato compares as empty, so companies with no state are kept and only an
                ' exact "DEL" is filtered out. A null NomeImpresa sorts as empty, which puts
                ' nameless companies first. ToArray runs the query here instead of deferring it.
                e.SourceEntities = (From azienda In e.Context.Azienda
                                    Where If(azienda.Stato Is Nothing, String.Empty, azienda.Stato) <> "DEL"
                                    Select azienda
                                   ).OrderBy(Function(azienda) If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa)).ToArray
            ElseIf (TypeOf e.Node Is NodeAzienda) Then
                e.SourceEntities = proGetAziendaFolders(e.Context, e.Node)
            ElseIf (TypeOf e.Node Is NodeFolder) Then
                e.SourceEntities = proGetAziendaFolders(e.Context, e.Node)
            ElseIf (TypeOf e.Node Is NodeDoc) Then
                e.SourceEntities = proGetDocumentsLocalisation(e.Context, DirectCast(e.Node, NodeDoc))
            End If
        Catch ex As Exception
            e.SourceEntities = Nothing
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the connection key and the context fields on every call, but builds the model only
    ''' while it is Nothing. A second call therefore neither replaces the model nor adds a second
    ''' DataSyncing handler. The model name follows ArchiveType: Documenti gives "DOCUMENTI", Eventi
    ''' gives "EVENTI", and any other value keeps "ANAGRAFICA".
    ''' </summary>
    Public Sub InitializeModel()
        Try
            'Connection Key
            If BaseApp.DesignMode = False Then
                ' In design mode there is no running application connection, so the key is left
                ' empty.
                sConnectionKey = BaseApp.Current.ConnectionKey
            Else
                sConnectionKey = [String].Empty
            End If
            ' Context
            cContext = Nothing
            boMustDisposeContext = False
            ' Modello
            If ((model Is Nothing)) Then
                Dim strModelName As String = "ANAGRAFICA"
                If Me.ArchiveType = enArchiveType.Documenti Then
                    strModelName = "DOCUMENTI"
                ElseIf Me.ArchiveType = enArchiveType.Eventi Then
                    strModelName = "EVENTI"
                End If
                model = New BaseTreeModelEntityBase(Of adrman)(Me.DbContextFactory, strModelName)
                AddHandler model.DataSyncing, AddressOf model_DataSyncing
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Overridable Property GroupNameScopes As List(Of String)
        Get
            Return lisGroupNameScopes
        End Get
        Protected Set(ByVal value As List(Of String))
            lisGroupNameScopes = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads from the root of the tree.
    ''' </summary>
    Public Function OnReload() As Boolean
        Return OnReload(TreePath.Empty)
    End Function
    ''' <summary>
    ''' First reprocesses the model children at the given path, then walks every visual node,
    ''' letting walker_UpdateNode decide per node whether to resync and descend. If the model is
    ''' Nothing, nothing happens and True is returned. False comes back only when an exception was
    ''' caught and logged.
    ''' </summary>
    Public Function OnReload(ByVal tPath As TreePath) As Boolean
        Dim boReturn As Boolean = True
        Dim walker As New TreeViewAdvWalker(tvStruttura)
        Dim handler As Aga.Controls.Tree.ProcessNodeEventHandler = AddressOf walker_UpdateNode

        Try
            ' Suspends redrawing for the whole reload. EndUpdate sits in the Finally block so the
            ' tree is repainted even after a failure.
            tvStruttura.BeginUpdate()
            If (Not (Me.model) Is Nothing) Then
                Me.model.ProcessChildren(tPath)
                AddHandler walker.ProcessNode, handler
                walker.ProcessTree()
            End If
        Catch ex As Exception
            boReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Also runs when AddHandler was never reached; in VB, removing a handler that is not
            ' attached does nothing.
            RemoveHandler walker.ProcessNode, handler
            handler = Nothing
            tvStruttura.EndUpdate()
        End Try
        Return boReturn
    End Function

    ''' <summary>
    ''' Runs on FormClosed and undoes both registrations made in InitializeReload, so the
    ''' application stops calling into a closed panel.
    ''' </summary>
    Private Sub frmPanelArchivio_Closed_Reload(sender As Object, e As EventArgs)
        BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
        RemoveHandler Me.FormClosed, AddressOf frmPanelArchivio_Closed_Reload
    End Sub
    ''' <summary>
    ''' A null or empty e.Object forces every node to resync (boForceUpdate True). A name contained
    ''' in GroupNameScopes reloads only nodes already expanded, and any other name is ignored. For
    ''' example, in an Eventi panel "Trasporto" triggers a reload but "Doc" does not.
    ''' </summary>
    Public Sub BaseApp_Reload(sender As Object, e As OpenDocFormEventArgs)
        If (String.IsNullOrEmpty(e.Object)) Then
            boForceUpdate = True
            OnReload()
        ElseIf (GroupNameScopes.Contains(e.Object)) Then
            boForceUpdate = False
            OnReload()
        End If
    End Sub

    ''' <summary>
    ''' Decides, for one visual node, whether to resync it and whether to continue into its
    ''' children. A node is reprocessed through its own model when it has been expanded once, when a
    ''' forced update is running, or when its visual leaf state no longer matches the model node's
    ''' IsLeaf.
    ''' </summary>
    Private Sub walker_UpdateNode(sender As Object, e As ProcessNodeEventArgs)
        Dim bVal As Boolean = False
        Dim mNode As BaseNode = If(e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode, DirectCast(e.Node.Tag, BaseNode), Nothing)
        If e.Node.IsExpandedOnce = True Or boForceUpdate = True _
        OrElse e.Node.IsLeaf <> mNode.IsLeaf Then
            Dim model As ITreeModel = mNode.Model
            Dim tp As TreePath = TreePath.Empty
            If Not model Is Nothing AndAlso TypeOf model Is AbstractBaseTreeModelEventHelper Then
                Dim bModel As AbstractBaseTreeModelEventHelper = DirectCast(model, AbstractBaseTreeModelEventHelper)
                tp = bModel.GetPath(mNode)
                bModel.ProcessChildren(tp)
            End If
            ' Anagrafica panels keep bVal False, so the walker never descends below a node from
            ' here. Other archive types descend only into nodes that were expanded or when the
            ' update is forced.
            If Me.ArchiveType <> enArchiveType.Anagrafica Then bVal = e.Node.IsExpandedOnce = True Or boForceUpdate = True
        End If
        e.ProcessDescendants = bVal
    End Sub

    ''' <summary>
    ''' Chooses which Reload object names concern this panel: Eventi reacts to "Azienda" and
    ''' "Trasporto", Anagrafica to "Azienda" and "Dipendente", and every other type to the
    ''' document-related names. It then registers the Reload handler. If anything throws, both the
    ''' FormClosed hook and the Reload registration are removed again.
    ''' </summary>
    Public Sub InitializeReload()
        Try
            AddHandler Me.FormClosed, AddressOf frmPanelArchivio_Closed_Reload
            If (Me.ArchiveType = enArchiveType.Eventi) Then
                lisGroupNameScopes = New List(Of String)(New String() {"Azienda", "Trasporto"})
            ElseIf (Me.ArchiveType = enArchiveType.Anagrafica) Then
                lisGroupNameScopes = New List(Of String)(New String() {"Azienda", "Dipendente"})
            Else
                lisGroupNameScopes = New List(Of String)(New String() {"Azienda", "Doc", "DocRelazione", "DocRelazione.RAI", "DocRelazione.RAA", "DocRelazione.RAX", "DocRelazioneIncidente", "DocProcedura", "docScheda.CALVIVAN", "docScheda.ONU", "DocRicerca", "DocEsenzione"})
            End If
            BaseApp.Current.AddCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
        Catch ex As Exception
            RemoveHandler Me.FormClosed, AddressOf frmPanelArchivio_Closed_Reload
            BaseApp.Current.GlobalLogger.Append(ex)
            BaseApp.Current.RemoveCustomHandler(Of OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
        End Try
    End Sub

#Region "Copia/Taglia/Incolla"

    ''' <summary>
    ''' The format is computed from the node selected at the first read and then cached. Later
    ''' selection changes do not alter it unless the setter resets the field. The same applies to
    ''' ClipFormatCut.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ClipFormatCopy As String
        Get
            If (String.IsNullOrEmpty(sClipFormatCopy) = True) Then
                sClipFormatCopy = proGetClipFormat(enMenuIndex.Copy, SelectedNode)
            End If
            Return sClipFormatCopy
        End Get
        Protected Set(ByVal value As String)
            sClipFormatCopy = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property ClipFormatCut As String
        Get
            If (String.IsNullOrEmpty(sClipFormatCut) = True) Then
                sClipFormatCut = proGetClipFormat(enMenuIndex.Cut, SelectedNode)
            End If
            Return sClipFormatCut
        End Get
        Protected Set(ByVal value As String)
            sClipFormatCut = value
        End Set
    End Property

    ''' <summary>
    ''' True only when a node is selected, the boCanCopy switch is on, and that node's
    ''' SupportedEditOperations include CopyEnabled. CanCut and CanDelete follow the same three
    ''' checks with their own switch and flag.
    ''' </summary>
    Public Overridable Property CanCopy As Boolean Implements ISupportsEdit.CanCopy
        Get
            If (Me.SelectedNode IsNot Nothing AndAlso boCanCopy = True) Then
                Return Me.CanCopy(SelectedNode)
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            boCanCopy = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the node's flags directly, so nNode must not be Nothing.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)>
    Public Overridable ReadOnly Property CanCopy(ByVal nNode As BaseNode) As Boolean
        Get
            Return nNode.SupportedEditOperations.HasFlag(enEditMenuState.CopyEnabled)
        End Get
    End Property

    Public Overridable Property CanCut As Boolean Implements ISupportsEdit.CanCut
        Get
            If (Me.SelectedNode IsNot Nothing AndAlso boCanCut = True) Then
                Return Me.CanCut(SelectedNode)
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            boCanCut = value
        End Set
    End Property
    Public Overridable ReadOnly Property CanCut(ByVal nNode As BaseNode) As Boolean
        Get
            Return nNode.SupportedEditOperations.HasFlag(enEditMenuState.CutEnabled)
        End Get
    End Property

    Public Overridable Property CanDelete As Boolean Implements ISupportsEdit.CanDelete
        Get
            If (Me.SelectedNode IsNot Nothing AndAlso boCanDelete = True) Then
                Return Me.CanDelete(SelectedNode)
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            boCanDelete = value
        End Set
    End Property
    Public Overridable ReadOnly Property CanDelete(ByVal nNode As BaseNode) As Boolean
        Get
            Return nNode.SupportedEditOperations.HasFlag(enEditMenuState.DeleteEnabled)
        End Get
    End Property

    Public ReadOnly Property CanPaste As Boolean Implements ISupportsEdit.CanPaste
        Get
            Return CanPaste(Me.SelectedNode)
        End Get
    End Property
    ''' <summary>
    ''' A Nothing destination or the model root always accepts a paste, while any other node needs
    ''' PasteEnabled. The clipboard must then hold data in the copy format or, failing that, the cut
    ''' format. Any exception yields False.
    ''' </summary>
    Public ReadOnly Property CanPaste(ByVal nDestinationNode As BaseNode) As Boolean
        Get
            Dim boReturn As Boolean = False
            Try
                If nDestinationNode Is Me.model.Root Or nDestinationNode Is Nothing Then
                    boReturn = True
                Else
                    boReturn = nDestinationNode.SupportedEditOperations.HasFlag(enEditMenuState.PasteEnabled)
                End If
                If boReturn = True Then
                    boReturn = Clipboard.ContainsData(Me.ClipFormatCopy)
                    If boReturn = False Then boReturn = Clipboard.ContainsData(Me.ClipFormatCut)
                End If
            Catch ex As Exception
                boReturn = False
            Finally
                ' boPreviousCanPaste remembers the last result, so the empty Indicate.Copy line is
                ' written only when the answer changes from True to False, not on every query.
                If ((boReturn = False) And (boPreviousCanPaste = True)) Then BaseApp.Current.GlobalLogger.AppendLine($"Indicate.{enMenuIndex.Copy.ToString}", String.Empty)
                boPreviousCanPaste = boReturn
            End Try
            Return boReturn
        End Get
    End Property
    ''' <summary>
    ''' Paste between two explicit nodes is not supported and always reports False. Undo, redo and
    ''' select-all below are likewise reported as unavailable.
    ''' </summary>
    Public ReadOnly Property CanPaste(ByVal nSourceNode As BaseNode, ByVal nDestinationNode As BaseNode) As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public Overridable Property CanShowProperties As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            If (Me.SelectedNode IsNot Nothing AndAlso boCanShowProperties = True) Then
                Return SelectedNode.SupportedEditOperations.HasFlag(enEditMenuState.PropertiesEnabled)
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            boCanShowProperties = value
        End Set
    End Property

    Public ReadOnly Property CanUndo As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RedoVisible As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property UndoVisible As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Serializes the entity in the selected node's Tag to JSON and puts it on the clipboard, then
    ''' logs an info line naming the entity. The format is taken from the selected node's parent. A
    ''' Tag that is not an EntityBase makes the cast throw, and that exception is caught and logged.
    ''' </summary>
    Public Overridable Sub Copy() Implements ISupportsEdit.Copy
        If (Me.CanCopy) Then
            Try
                Dim jsonParams As New JSONParameters With {.UseBaseType = True}
                Dim entity As EntityBase = DirectCast(SelectedNode.Tag, EntityBase)
                Dim strData = JSON.Instance.ToJSON(entity, jsonParams)
                Dim dataObject As New DataObject
                ' With autoConvert set to False, the JSON text is stored only under this format
                ' name.
                dataObject.SetData(proGetClipFormat(enMenuIndex.Copy, SelectedNode.Parent), False, strData)
                Clipboard.SetDataObject(dataObject)
                BaseApp.Current.GlobalLogger.AppendLine($"Indicate.{enMenuIndex.Copy.ToString}", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("1 elemento copiato negli appunti di Windows ({0})", New Object() {entity.DSComplete}))
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub
    Public Overridable Function Copy(ByVal nSourceNode As BaseNode, ByVal nDestinationNode As BaseNode) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Places the entity on the clipboard exactly like Copy, but under the cut format. Nothing is
    ''' removed from the source here; the move happens only when Paste passes the object to the
    ''' window manager's Cut.
    ''' </summary>
    Public Sub Cut() Implements ISupportsEdit.Cut
        If (Me.CanCut) Then
            Try
                Dim jsonParams As New JSONParameters With {.UseBaseType = True}
                Dim entity As EntityBase = DirectCast(SelectedNode.Tag, EntityBase)
                Dim strData = JSON.Instance.ToJSON(entity, jsonParams)
                Dim dataObject As New DataObject
                dataObject.SetData(proGetClipFormat(enMenuIndex.Cut, SelectedNode.Parent), False, strData)
                Clipboard.SetDataObject(dataObject)
                BaseApp.Current.GlobalLogger.AppendLine($"Indicate.{enMenuIndex.Cut.ToString}", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("1 elemento tagliato negli appunti di Windows ({0})", New Object() {entity.DSComplete}))
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected entity. When proErrDelete reports a problem, the user is asked through
    ''' EventMan and the deletion goes ahead only on Yes. A fresh context is created from the
    ''' connection manager for ConnectionKey and is disposed by the Using block.
    ''' </summary>
    Public Overridable Sub Delete() Implements ISupportsEdit.Delete
        If (Me.CanDelete = True AndAlso Me.SelectedNode.Tag IsNot Nothing _
                AndAlso TypeOf Me.SelectedNode.Tag Is EntityBase) Then
            Dim ent As EntityBase = DirectCast(Me.SelectedNode.Tag, EntityBase)
            Dim meDeleteOk As Boolean = True
            If proErrDelete(ent) Then
                meDeleteOk = (BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes)
            End If
            If meDeleteOk Then
                Dim boAnyChanges As Boolean = False
                Using dbContext As adrman = DirectCast(BaseApp.Current.ConnectionMan(ConnectionKey).DbContextFactory.Create(), adrman)
                    ' Attaches the detached entity to the new context so that the changes made by
                    ' proDelete are tracked and can be saved.
                    dbContext.Set(ent.GetType).Attach(ent)
                    If TypeOf ent Is IStateEntity Then
                        boAnyChanges = proDelete(DirectCast(ent, IStateEntity))
                    Else
                        boAnyChanges = proDelete(ent)
                    End If
                    ' Saves and reloads every form only when proDelete reports that something
                    ' changed, so a refused deletion costs no round trip.
                    If boAnyChanges = True Then
                        dbContext.SaveChanges()
                        FormManager.FormManager.Current.OnReload()
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the copy format first and falls back to cut, so copied data wins when both are
    ''' present. The JSON is turned back into an object and then sent to the window manager, with
    ''' the company or employee under the selection as the target.
    ''' </summary>
    Public Sub Paste() Implements ISupportsEdit.Paste
        If (Me.CanPaste) Then
            Dim objClip As Object = Nothing, boIsForCopy As Boolean = False

            If (Clipboard.ContainsData(Me.ClipFormatCopy) = True) Then
                ' Reads the backing fields directly. The ContainsData calls above went through the
                ' properties, which have already filled these caches.
                objClip = Clipboard.GetData(sClipFormatCopy)
                boIsForCopy = True
            ElseIf (Clipboard.ContainsData(Me.ClipFormatCut) = True) Then
                objClip = Clipboard.GetData(sClipFormatCut)
                boIsForCopy = False
            End If
            If (objClip Is Nothing = False) Then
                Dim boReturn As Boolean = False
                Dim obj = JSON.Instance.ToObject(CStr(objClip))
                If Not obj Is Nothing Then
                    Dim nDestNode As BaseNode = Me.SelectedNode
                    Dim nCurrent As Object = Nothing
                    Dim bFoundMarked As Boolean = False
                    ' Climbs from the selected node to the nearest company or employee node and
                    ' takes its Current as the paste target. Folders and any other node types are
                    ' passed over. Reaching the top leaves nCurrent Nothing. For example, a folder
                    ' selected under a company resolves to that company's Current.
                    While (Not bFoundMarked)
                        If (Not nDestNode Is Nothing) Then
                            If (TypeOf nDestNode Is NodeFolder) Then
                                bFoundMarked = False
                            ElseIf (TypeOf nDestNode Is NodeAzienda) Then
                                bFoundMarked = True
                                nCurrent = DirectCast(nDestNode, NodeAzienda).Current
                            ElseIf (TypeOf nDestNode Is NodeDipendente) Then
                                bFoundMarked = True
                                nCurrent = DirectCast(nDestNode, NodeDipendente).Current
                            End If
                        Else
                            bFoundMarked = True
                        End If
                        If (bFoundMarked = False) Then
                            nDestNode = nDestNode.Parent
                        End If
                    End While
                    ' A single pasted object gets its paste configuration columns and is wrapped
                    ' in a one-item list, while an enumerable is passed on without columns. Items
                    ' that support edit copy are switched to their default delegate before the
                    ' matching Copy overload is chosen, based on whether columns and a target
                    ' exist.
                    If (boIsForCopy = True) Then
                        Dim enumerableSource As IEnumerable = Nothing, dtaColumns As DataTable() = Nothing
                        If (TypeOf obj Is IEnumerable) Then
                            enumerableSource = DirectCast(obj, IEnumerable)
                        Else
                            dtaColumns = proGetPasteConfig(obj)
                            enumerableSource = New List(Of Object)(New Object() {obj})
                        End If
                        For Each dataValue In enumerableSource
                            If TypeOf dataValue Is ISupportEditCopyEntity Then
                                DirectCast(dataValue, ISupportEditCopyEntity).UseDefaultDelegate = True
                            End If
                        Next
                        If (Not dtaColumns Is Nothing) Then
                            If (Not nCurrent Is Nothing) Then
                                boReturn = FormManager.FormManager(Of WinManager.WinManager).Current.Copy(Me, enumerableSource, dtaColumns, nCurrent)
                            Else
                                boReturn = FormManager.FormManager(Of WinManager.WinManager).Current.Copy(Me, enumerableSource, dtaColumns)
                            End If
                        Else
                            If (Not nCurrent Is Nothing) Then
                                boReturn = FormManager.FormManager(Of WinManager.WinManager).Current.Copy(Me, enumerableSource, nCurrent)
                            Else
                                boReturn = FormManager.FormManager(Of WinManager.WinManager).Current.Copy(Me, enumerableSource)
                            End If
                        End If
                    Else
                        ' A cut always asks for the paste configuration and passes nCurrent even
                        ' when it is Nothing.
                        Dim dtaColumns As DataTable() = proGetPasteConfig(obj)
                        If (Not dtaColumns Is Nothing) Then
                            boReturn = FormManager.FormManager(Of WinManager.WinManager).Current.Cut(obj, dtaColumns, nCurrent)
                        Else
                            boReturn = FormManager.FormManager(Of WinManager.WinManager).Current.Cut(obj, nCurrent)
                        End If
                    End If
                    ' On failure the pending message is shown through EventMan and the paste
                    ' stops. On success every form is reloaded under a wait cursor.
                    If (boReturn = False) Then
                        BaseApp.Current.EventMan.Display()
                        Exit Sub
                    Else
                        Using New clWaitCursor
                            FormManager.FormManager.Current.OnReload()
                        End Using
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redo and SelectAll do nothing, matching CanRedo and CanSelectAll, which always report False.
    ''' </summary>
    Public Sub Redo() Implements ISupportsEdit.Redo
    End Sub

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
    End Sub

#End Region

End Class
End Namespace
