' Holds the archive tree form's drag-and-drop handlers and its clipboard-style edit commands for
' the nodes in the tree. ItemDrag and DragOver decide the allowed drag effects using the per-node
' CanCopy and CanPaste rules, and the drop target is recorded in DragOverNode. Copy opens a clone
' dialog for the selected node, while Copy(source, destination) asks for confirmation before
' cloning under a new parent. Both Copy paths and Delete hand the actual work to FormManager and
' reload on success. The parameterless Can* properties combine a flag set through their protected
' setters with the node-level checks on SelectedNode.
#Region " Imports "

Imports System.Linq.Expressions
Imports Aga.Controls.Tree
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Public.Objects.DataObjectCommand.MultiField.Insert
Imports Jallavik.DataObjects.Library.Public.Objects.DataObjectCommand.MultiField.Update
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Commands
Imports Jallavik.Framework.Data.Executer
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.Utility
Imports Jallavik.Macchine.Core.My.Resources
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Nodes

#End Region

Partial Public Class frmArchivio
    Inherits DockContent
    Implements ISupportContextMenuClickAndOpening, ISupportsEdit, IWinManagerHelper, IFactoryConsumer

#Region "EventHandler"

#Region "TreeNode"

    ''' <summary>
    ''' Starts a drag only when every selected node can be copied. The effect is reset for each
    ''' node, and the loop stops at the first node that fails, so a single non-copyable node cancels
    ''' the whole drag. Both mouse buttons offer only Copy.
    ''' </summary>
    Private Sub tvStruttura_ItemDrag(sender As Object, e As ItemDragEventArgs)
        If e.Item Is Nothing OrElse Not TypeOf (e.Item) Is TreeNodeAdv() Then Return

        Dim treeNodes As TreeNodeAdv() = CType(e.Item, TreeNodeAdv())

        Dim effects = DragDropEffects.None
        For Each selectedTreeNode In treeNodes
            effects = DragDropEffects.None

            If selectedTreeNode.Tag IsNot Nothing AndAlso TypeOf (selectedTreeNode.Tag) Is BaseNode Then
                Dim node As BaseNode = CType(selectedTreeNode.Tag, BaseNode)

                If e.Button = MouseButtons.Right Then
                    '' Copy
                    If CanCopy(node) Then effects = DragDropEffects.Copy
                Else
                    '' Copy
                    If CanCopy(node) Then effects = effects Or DragDropEffects.Copy
                End If
            End If

            If effects = DragDropEffects.None Then Exit For
        Next

        ' Hands the collected effect to the tree, which performs the drag of all currently
        ' selected nodes.
        If effects <> DragDropEffects.None Then tvStruttura.DoDragDropSelectedNodes(effects)
    End Sub

    ''' <summary>
    ''' Each early exit jumps to Render with the effect still None, so the cursor shows "no drop"
    ''' when the data is not tree nodes or there is no drop position.
    ''' </summary>
    Private Sub tvStruttura_DragOver(sender As Object, e As DragEventArgs)
        Dim effects = DragDropEffects.None

        If Not e.Data.GetDataPresent(GetType(TreeNodeAdv())) Then GoTo Render
        If tvStruttura.DropPosition.Node Is Nothing Then GoTo Render
        Dim draggedNodes As TreeNodeAdv() = CType(e.Data.GetData(GetType(TreeNodeAdv())), TreeNodeAdv())

        ' Dropping inside a row targets that row. Dropping before or after a row targets that
        ' row's parent, so the node would become its sibling.
        Dim destRowNode = If(tvStruttura.DropPosition.Position = NodePosition.Inside, _
                             tvStruttura.DropPosition.Node, _
                             tvStruttura.DropPosition.Node.Parent)

        If destRowNode Is Nothing Then GoTo Render

        '' Destination Node
        Dim nDestination = If(destRowNode.Tag IsNot Nothing AndAlso TypeOf (destRowNode.Tag) Is BaseNode, _
                              CType(destRowNode.Tag, BaseNode), _
                              CType(model.Root, BaseNode))

        ' The destination is recorded even when the effect later ends up as None.
        Me.DragOverNode = nDestination

        '' Source Node
        For Each draggedNode In draggedNodes
            ' As in ItemDrag, every dragged node must be pasteable onto the destination. The first
            ' failure leaves None and ends the loop.
            effects = DragDropEffects.None

            If draggedNode.Tag Is Nothing Then Exit For
            If Not TypeOf (draggedNode.Tag) Is BaseNode Then Exit For

            Dim nSource = CType(draggedNode.Tag, BaseNode)
            If CanPaste(nSource, nDestination) Then
                ' Move is preferred over Copy whenever the drag source allows both.
                If e.AllowedEffect.HasFlag(DragDropEffects.Move) Then
                    effects = DragDropEffects.Move
                ElseIf e.AllowedEffect.HasFlag(DragDropEffects.Copy) Then
                    effects = DragDropEffects.Copy
                End If
            End If

            If effects = DragDropEffects.None Then Exit For
        Next

Render:
        e.Effect = effects
    End Sub

#End Region

#End Region

#Region "IEDIT"

    Public Overridable Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            ' Both conditions must hold: the flag stored through the protected setter and the
            ' selected node's own copy rule. With no selection the result is False.
            Return If(Me.SelectedNode IsNot Nothing AndAlso Me.boCanCopy, Me.CanCopy(Me.SelectedNode), False)
        End Get
        Protected Set(value As Boolean)
            Me.boCanCopy = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), _
     System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property CanCopy(nNode As BaseNode) As Boolean
        Get
            ' SupportedEditOperations is read as enEditMenuState flags, and the user must also
            ' hold Allowed permission on the node. Cut, Delete and Paste follow the same pattern
            ' with their own flag.
            Return CType(nNode.SupportedEditOperations, enEditMenuState).HasFlag(enEditMenuState.CopyEnabled) AndAlso
                   nNode.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Allowed
        End Get
    End Property
    ''' <summary>
    ''' Chooses a clone filter, a data member table and a parent GUID from the selected node's type.
    ''' It then shows frmClone and, on OK, asks FormManager to clone the record. Node types not
    ''' listed below keep an empty filter and leave without doing anything.
    ''' </summary>
    Public Overridable Sub Copy() Implements ISupportsEdit.Copy
        If Not Me.CanCopy Then Exit Sub

        Dim sDataMemberTable As String = Me.SelectedNode.GroupName
        Dim sFilter = String.Empty
        Dim OrderedFTGuidParent As Guid = Guid.Empty

        If TypeOf Me.SelectedNode Is NodeAzienda Then
            sFilter = "AZIENDA.MAN"
        ElseIf TypeOf Me.SelectedNode Is NodeProgetto Then
            sFilter = "PROGETTO.MAN"
            ' Projects carry their parent GUID directly.
            OrderedFTGuidParent = Me.SelectedNode.GUIDParent

        ElseIf TypeOf Me.SelectedNode Is NodeMacchina Then
            Dim nLinea = CType(Me.SelectedNode, NodeMacchina)

            Dim nGuidParent = nLinea.Parent
            ' The filter includes the machine type as its integer value. For example, a type whose
            ' value is 1 yields "MACCHINA.MAN.1".
            sFilter = String.Concat("MACCHINA.MAN", ".", CInt(nLinea.TipologiaMacchina))
            ' A machine under a components container belongs to that container's project, so the
            ' project GUID is used. Otherwise the machine's direct parent supplies the GUID.
            If TypeOf nGuidParent Is NodeComponenti Then
                OrderedFTGuidParent = CType(nGuidParent, NodeComponenti).Progetto.GUID
            Else
                OrderedFTGuidParent = nGuidParent.GUID
            End If

        ElseIf TypeOf Me.SelectedNode Is NodeOrderedFT Then
            Dim NodeMacchina As NodeMacchina = Nothing
            ' Ordered technical-file nodes live in their own ordered model whose root is the
            ' machine. The clone parent is therefore that machine's GUID.
            If TypeOf Me.SelectedNode.Model Is BaseOrderedTreeModel Then
                Dim model = CType(Me.SelectedNode.Model, BaseOrderedTreeModel)
                If TypeOf model.Root Is NodeMacchina Then
                    NodeMacchina = CType(model.Root, NodeMacchina)
                End If
                OrderedFTGuidParent = NodeMacchina.GUID
            End If
            sFilter = "FASCICOLOTECNICO.MAN"
            sDataMemberTable = "FascicoloTecnico"

        ElseIf TypeOf Me.SelectedNode Is NodeNorma Then
            ' Norms grouped as "CKL" get a separate filter. All other norms use "NORMA.MAN".
            sFilter = If(Me.SelectedNode.GroupName = "CKL", _
                         "NORMA.MAN.CKL", _
                         "NORMA.MAN")
            sDataMemberTable = "Norma"
        End If

        If String.IsNullOrEmpty(sDataMemberTable) Then Exit Sub
        If String.IsNullOrEmpty(sFilter) Then Exit Sub

        ' The dialog receives the filter as a configuration string; for example, a project
        ' produces " Filter = 'PROGETTO.MAN' ".
        Dim sConfig = String.Format(" Filter = '{0}' ", sFilter)

        Using clFormClone As New frmClone(sConfig, Me)
            clFormClone.SelectedGUID = Me.SelectedNode.GUID
            clFormClone.ParentGUID = OrderedFTGuidParent

            ' Init must succeed before the dialog is shown. Only an OK result carries the dialog's
            ' Parameters into the clone request.
            If clFormClone.Init AndAlso clFormClone.ShowDialog(Me) = DialogResult.OK Then
                Dim clEventArgs As New OpenProFormConsumerEventArgs(sDataMemberTable, Me.SelectedNode.GUID, clFormClone.Parameters)

                Select Case sDataMemberTable.ToLowerInvariant
                    Case "norma"
                        ' Static makes this delegate be built once per form instance rather than
                        ' on every copy. It returns Nothing for whatever field it is registered
                        ' on.
                        Static DataObjectCommandSingleFieldValueGetterDelegate As DataObjectCommandSingleFieldValueGetterDelegate = _
                            Function(rowOriginal As DataRow, _
                                     valueOriginal As Object, _
                                     sColumnName As String, _
                                     sender As DataObjectCommand) As Object
                                Return Nothing
                            End Function

                        ' When the dialog reports a custom norm, the two requirement getters are
                        ' registered under their column keys so the clone applies the delegate to
                        ' those fields.
                        If clEventArgs.Parameters.ContainsKey("IsCustom") Then
                            clEventArgs.Parameters.Add("Requisito;GETTER.REQUISITO.TITOLO", DataObjectCommandSingleFieldValueGetterDelegate)
                            clEventArgs.Parameters.Add("Requisito;GETTER.REQUISITO.DS", DataObjectCommandSingleFieldValueGetterDelegate)
                        End If
                End Select

                clEventArgs.ParentConsumer = Me
                ' The reload is only raised when the clone operation reports success.
                If FormManager(Of WinManager.WinManager).Current.OpenPerfClone(clEventArgs) Then FormManager.Current.OnReload(clEventArgs)
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Clones nSourceNode under nDestinationNode after the user confirms, copying the record once
    ''' together with its sub-nodes. It returns False when the source has no data member table, when
    ''' the destination type is not handled, or when the user does not answer Yes.
    ''' </summary>
    Public Overridable Function Copy(nSourceNode As BaseNode, nDestinationNode As BaseNode) As Boolean
        Dim boDatasetCloned As Boolean = False

        Dim sDataMemberTable As String = Me.DataMemberTable(nSourceNode)
        If String.IsNullOrEmpty(sDataMemberTable) Then Return boDatasetCloned

        Dim GuidKeyNewFatherValue As Guid = Guid.Empty
        Dim boConfirmClone As Boolean = False

        ' Dropping on the root uses message 2510 and sets no new parent. The clone then keeps its
        ' original place in the hierarchy.
        If nDestinationNode Is Me.model.Root Then
            If BaseApp.Current.EventMan.Generate(2510, {nSourceNode.Text}) Then
                boConfirmClone = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
            End If
        ElseIf TypeOf (nDestinationNode) Is NodeAzienda Then

            GuidKeyNewFatherValue = nDestinationNode.GUID
            If BaseApp.Current.EventMan.Generate(2511, {nSourceNode.Text, nDestinationNode.Text}) Then
                boConfirmClone = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
            End If

        ElseIf TypeOf (nDestinationNode) Is NodeProgetto Then

            GuidKeyNewFatherValue = nDestinationNode.GUID
            If BaseApp.Current.EventMan.Generate(2511, {nSourceNode.Text, nDestinationNode.Text}) Then
                boConfirmClone = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
            End If

        ElseIf TypeOf (nDestinationNode) Is NodeComponenti Then

            ' A components container is not a record of its own, so its project supplies the new
            ' parent GUID and the name shown in the message.
            Dim nParentProgetto = CType(nDestinationNode, NodeComponenti)
            GuidKeyNewFatherValue = nParentProgetto.Progetto.GUID
            If BaseApp.Current.EventMan.Generate(2511, {nSourceNode.Text, nParentProgetto.Progetto.Text}) Then
                boConfirmClone = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
            End If

        ElseIf TypeOf (nDestinationNode) Is NodeMacchina Then

            GuidKeyNewFatherValue = nDestinationNode.GUID
            If BaseApp.Current.EventMan.Generate(2511, {nSourceNode.Text, nDestinationNode.Text}) Then
                boConfirmClone = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
            End If

        ElseIf TypeOf (nDestinationNode) Is NodeOrderedFT Then

            Dim NodeMacchina As NodeMacchina = Nothing
            ' For ordered technical-file nodes the new parent is the machine at the root of their
            ' ordered model, not the destination node itself.
            If TypeOf nDestinationNode.Model Is BaseOrderedTreeModel Then
                Dim model = CType(nDestinationNode.Model, BaseOrderedTreeModel)

                If TypeOf model.Root Is NodeMacchina Then
                    NodeMacchina = CType(model.Root, NodeMacchina)
                End If
                GuidKeyNewFatherValue = NodeMacchina.GUID

                If BaseApp.Current.EventMan.Generate(2511, {nSourceNode.Text, nDestinationNode.Text}) Then
                    boConfirmClone = (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
                End If
            End If
        End If

        If Not boConfirmClone Then Return boDatasetCloned

        '' Clone something
        ' 1 time
        ' sub nodes clone

        Dim clArgs As New Dictionary(Of String, Object) From _
            {
                {"RepeatCount", 1},
                {"SubClone", True}
            }

        Dim clEventArgs As New OpenProFormConsumerEventArgs(sDataMemberTable, nSourceNode.GUID, clArgs)
        ' The new-parent key is added only when a parent was chosen. Root drops therefore send
        ' just RepeatCount and SubClone.
        If GuidKeyNewFatherValue <> Guid.Empty Then clEventArgs.Parameters.Add("KeyNewFatherValue", GuidKeyNewFatherValue)

        clEventArgs.ParentConsumer = Me
        boDatasetCloned = FormManager(Of WinManager.WinManager).Current.OpenPerfClone(clEventArgs)

        Return boDatasetCloned
    End Function

    Public Overridable Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            ' Cut follows the same rule as copy: the stored flag and the selected node's
            ' CutEnabled flag and user permission must all hold.
            Return If(Me.SelectedNode IsNot Nothing AndAlso Me.boCanCut, Me.CanCut(Me.SelectedNode), False)
        End Get
        Protected Set(value As Boolean)
            Me.boCanCut = value
        End Set
    End Property
    Public Overridable ReadOnly Property CanCut(nNode As BaseNode) As Boolean
        Get
            Return CType(nNode.SupportedEditOperations, enEditMenuState).HasFlag(enEditMenuState.CutEnabled) AndAlso
                   nNode.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Allowed
        End Get
    End Property
    Public Sub Cut() Implements ISupportsEdit.Cut
        If Not Me.CanCut Then Exit Sub

    End Sub

    Public Overridable Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            ' Requires a selection, the stored flag and the node-level delete rule.
            Return If(Me.SelectedNode IsNot Nothing AndAlso Me.boCanDelete, Me.CanDelete(Me.SelectedNode), False)
        End Get
        Protected Set(value As Boolean)
            Me.boCanDelete = value
        End Set
    End Property
    Public Overridable ReadOnly Property CanDelete(nNode As BaseNode) As Boolean
        Get
            Return CType(nNode.SupportedEditOperations, enEditMenuState).HasFlag(enEditMenuState.DeleteEnabled) AndAlso
                   nNode.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Allowed
        End Get
    End Property
    ''' <summary>
    ''' Shows a confirmation built by proERRDelete and deletes the selected record only on Yes. It
    ''' then reloads the views bound to this data member table and GUID.
    ''' </summary>
    Public Overridable Sub Delete() Implements ISupportsEdit.Delete
        If Not Me.CanDelete Then Exit Sub

        Dim msgResult As DialogResult = DialogResult.None
        ' If no message could be generated, msgResult stays None and the method returns without
        ' deleting.
        If Me.proERRDelete() Then
            '' result
            msgResult = BaseApp.Current.EventMan.Display
        End If

        If msgResult <> DialogResult.Yes Then Exit Sub

        If FormManager(Of WinManager.WinManager).Current.OpenPerfDelete(Me, Me.SelectedNode.GUID) Then
            FormManager.Current.OnReload(Me.DataMemberTable, Me.SelectedNode.GUID)
        End If
    End Sub

    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            ' Always False, so Paste returns at once. Pasting in this form happens only through
            ' drag and drop, which uses the two-node overload.
            Return False
        End Get
    End Property
    Public ReadOnly Property CanPaste(nNode As BaseNode) As Boolean
        Get
            ' The root accepts any paste at this level. Whether a particular source may go there
            ' is decided by the two-node overload.
            If nNode Is Me.model.Root Then Return True
            Return CType(nNode.SupportedEditOperations, enEditMenuState).HasFlag(enEditMenuState.PasteEnabled) AndAlso
                   nNode.UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Allowed
        End Get
    End Property
    ''' <summary>
    ''' Decides whether a dragged node may land on a destination. The destination must accept paste
    ''' and the source must be cut- or copy-enabled; then a fixed parent/child table by node type
    ''' decides.
    ''' </summary>
    Public ReadOnly Property CanPaste(nSourceNode As BaseNode, nDestinationNode As BaseNode) As Boolean
        Get
            Dim boAllowed = False

            If Not Me.CanPaste(nDestinationNode) Then
                Return boAllowed
            End If

            ' A source passes this check if it supports either cut or copy. It is rejected only
            ' when it supports neither.
            If Not Me.CanCut(nSourceNode) And Not Me.CanCopy(nSourceNode) Then
                Return boAllowed
            End If

            If TypeOf (nDestinationNode) Is NodeAzienda AndAlso TypeOf (nSourceNode) Is NodeProgetto Then
                Return True

            ElseIf TypeOf (nDestinationNode) Is NodeProgetto AndAlso TypeOf (nSourceNode) Is NodeMacchina Then
                Dim nDestination = CType(nDestinationNode, NodeProgetto)
                Dim nSource = CType(nSourceNode, NodeMacchina)

                Select Case nSource.TipologiaMacchina
                    Case NodeMacchina.enTipologiaMacchina.Macchina
                        ' A plain machine goes only into a project that is not a line.
                        Return Not nDestination.flLinea

                    Case NodeMacchina.enTipologiaMacchina.Componente

                        ' A component goes only into a line project that already has at least one
                        ' child. For example, a line with two machines accepts it, while an empty
                        ' line does not.
                        If nDestination.flLinea Then
                            Dim intConta As Integer = 0
                            ' Children are counted by enumerating the model's children of the
                            ' project's path. A Nothing result counts as zero.
                            Dim ls = Me.model.GetChildren(Me.model.GetPath(nDestination))
                            If ls IsNot Nothing Then
                                For Each ElementiLinea In ls
                                    intConta = intConta + 1
                                Next
                            End If
                            Return (intConta > 0)
                        Else
                            Return False
                        End If

                    Case NodeMacchina.enTipologiaMacchina.Linea

                        ' A line machine goes only into a line project that still has no children.
                        ' This is the reverse of the component rule.
                        If nDestination.flLinea Then
                            Dim intConta As Integer = 0
                            Dim ls = Me.model.GetChildren(Me.model.GetPath(nDestination))
                            If ls IsNot Nothing Then
                                For Each ElementiLinea In ls
                                    intConta = intConta + 1
                                Next
                            End If
                            Return (intConta = 0)
                        Else
                            Return False
                        End If

                    Case Else : Return False
                End Select


            ElseIf TypeOf (nDestinationNode) Is NodeComponenti AndAlso TypeOf (nSourceNode) Is NodeMacchina Then

                Dim nSource = CType(nSourceNode, NodeMacchina)
                ' A components container accepts only machines of the Componente type.
                Return (nSource.TipologiaMacchina = NodeMacchina.enTipologiaMacchina.Componente)

            ElseIf TypeOf (nDestinationNode) Is NodeOrderedFT AndAlso TypeOf (nSourceNode) Is NodeOrderedFT Then
                ' Technical-file entries may move only into their matching section group. For
                ' example, "MC1" may go only into "S40", and any unlisted group name is refused.
                Select Case nSourceNode.GroupName
                    Case "AS1", _
                         "AS2", _
                         "VR1", _
                         "VR2"

                        Return (nDestinationNode.GroupName = "S10") Or _
                               (nDestinationNode.GroupName = "S30")

                    Case "DC1", _
                         "DC2", _
                         "DC3", _
                         "DC4", _
                         "DF1", _
                         "DF2", _
                         "DI2", _
                         "DF3"

                        Return (nDestinationNode.GroupName = "S20")

                    Case "MC1", "MC2"
                        Return nDestinationNode.GroupName = "S40"

                    Case "AX1", _
                         "AX2", _
                         "VX1", _
                         "VX2", _
                         "CK1"

                        Return nDestinationNode.GroupName = "S50"
                    Case "CKL"
                        Return nDestinationNode.GroupName = "S60"
                    Case Else : Return False
                End Select


            ElseIf nDestinationNode Is Me.model.Root AndAlso TypeOf (nSourceNode) Is NodeAzienda Then
                Return True

            Else
                Return False
            End If

        End Get
    End Property
    Public Sub Paste() Implements ISupportsEdit.Paste
        If Not Me.CanPaste Then Exit Sub

    End Sub

    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property
    Public Sub Redo() Implements ISupportsEdit.Redo
    End Sub

    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property
    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
    End Sub

    Public Overridable Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            ' Properties need a selection, the stored flag and the PropertiesEnabled flag. Unlike
            ' the other operations, user permission is not checked here.
            Return If(Me.SelectedNode IsNot Nothing AndAlso Me.boCanShowProperties,
                      CType(Me.SelectedNode.SupportedEditOperations, enEditMenuState).HasFlag(enEditMenuState.PropertiesEnabled),
                      False)
        End Get
        Protected Set(value As Boolean)
            Me.boCanShowProperties = value
        End Set
    End Property
    ''' <summary>
    ''' Opens the edit form for the selected record and reloads only when that form closes with OK.
    ''' </summary>
    Public Overridable Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        If Not Me.CanShowProperties Then Exit Sub

        ' An empty data member table means there is no form to open, so nothing happens.
        Dim sMemberTable As String = Me.DataMemberTable
        If String.IsNullOrEmpty(sMemberTable) Then Exit Sub
        Dim guidKeySelectedValue As Guid = Me.SelectedNode.GUID

        Dim clEventArgs As New OpenProFormConsumerEventArgs(sMemberTable, guidKeySelectedValue)

        If FormManager.Current.Open(clEventArgs) Then
            If clEventArgs.FormResult = DialogResult.OK Then
                FormManager.Current.OnReload(clEventArgs)
            End If
        End If
    End Sub

    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property
    Public Sub Undo() Implements ISupportsEdit.Undo
    End Sub

    ''' <summary>
    ''' Builds the delete confirmation message for the selected node and returns whether it was
    ''' generated. Nodes without DeleteEnabled get the system message 204 instead of 203. When
    ''' called from Delete with CanDelete not overridden, the 204 branch is not reached, because
    ''' CanDelete already requires that flag.
    ''' </summary>
    Protected Overridable Function proERRDelete() As Boolean
        If Me.SelectedNode Is Nothing Then Return False

        If Not CType(Me.SelectedNode.SupportedEditOperations, enEditMenuState).HasFlag(enEditMenuState.DeleteEnabled) Then Return Me.proERRDeleteSYS

        Return BaseApp.Current.EventMan.Generate(203, {Me.SelectedNode.Text})
    End Function
    Protected Overridable Function proERRDeleteSYS() As Boolean
        Return BaseApp.Current.EventMan.Generate(204, {Me.SelectedNode.Text})
    End Function

#End Region

End Class
