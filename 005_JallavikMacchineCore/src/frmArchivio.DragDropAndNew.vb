' Copies tree nodes by drag and drop, expands nodes the pointer rests on while dragging, and turns
' the current tree selection into requests to create or manage records through FormManager. A drop
' copies each dragged node under a target taken from the drop position, then reloads once if at
' least one copy succeeded. A timer compares the hovered node across two ticks to decide when to
' expand. SelectedNode keeps the add and manage buttons in step with the selection, NewItem maps
' the selected node to an object name and parameters, and Manage tries the selected node before
' opening a list; ArchiveType picks the fallback between norms and companies.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.SqlServer
Imports Jallavik.DataObjects.Library.Auth
Imports Jallavik.DataObjects.Library.Business
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Dialogs
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Framework.UI.GUI
Imports Jallavik.Framework.UI.Lists
Imports Jallavik.Framework.Objects
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Layout
Imports Jallavik.Macchine.Core.UI.Forms
Imports Jallavik.Framework.UI.Interfaces
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Framework.IO
Imports Aga.Controls.Tree
Imports System.Timers
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Events

Partial Public Class frmArchivio
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent
    Implements ISupportContextMenuClickAndOpening
    Implements ISupportsEdit
    Implements WinManager.Interfaces.IWinManagerHelper
    Implements Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer

#Region " Drag & Drop "

    Private Sub tvStruttura_DragDrop(sender As Object, e As DragEventArgs) Handles tvStruttura.DragDrop

        Dim nDDEffect = e.Effect
        Dim DragOverReal As BaseNode
        ' Counts successful copies, so one reload at the end covers the whole batch.
        Dim nImportCount = 0

        ' A refused drop does nothing, not even a reload.
        If (nDDEffect) = DragDropEffects.None Then Exit Sub
        If (e.Data.GetDataPresent(GetType(TreeNodeAdv()))) Then

            ' Without a drop position there is no target, so nothing is copied.
            If tvStruttura.DropPosition.Node Is Nothing Then Exit Sub

            Dim nDragNodes() As TreeNodeAdv = CType(e.Data.GetData(GetType(TreeNodeAdv())), TreeNodeAdv())

            If nDragNodes Is Nothing Then Exit Sub

            ' Inside drops into the hovered node; a drop before or after it targets its parent, so
            ' the dragged node becomes a sibling. A top-level node's parent may be Nothing, which
            ' ends the drop at the next check.
            Dim nDragOverAdv As TreeNodeAdv = If(tvStruttura.DropPosition.Position = NodePosition.Inside, tvStruttura.DropPosition.Node, tvStruttura.DropPosition.Node.Parent)

            If nDragOverAdv Is Nothing Then Exit Sub

            ' A target with no BaseNode tag, such as the tree's own root, stands for the model
            ' root.
            If nDragOverAdv.Tag IsNot Nothing AndAlso TypeOf nDragOverAdv.Tag Is BaseNode Then
                DragOverReal = CType(nDragOverAdv.Tag, BaseNode)
            Else
                DragOverReal = Me.model.Root
            End If

            For Each nDragNode As TreeNodeAdv In nDragNodes

                Dim nDragReal = CType(nDragNode.Tag, BaseNode)

                ' Only Copy drops act; other effects leave the nodes unchanged and add nothing to
                ' the count.
                If (nDDEffect = DragDropEffects.Copy) Then
                    If (Copy(nDragReal, DragOverReal)) Then nImportCount += 1
                Else
                End If

            Next

        End If

        ' Reload after the loop, not per node, so several dropped nodes cause one refresh.
        If (nImportCount > 0) Then
            FormManager.Current.OnReload()
        End If

    End Sub

    Private Sub tvStruttura_DragLeave(sender As Object, e As EventArgs) Handles tvStruttura.DragLeave

        ' Clears the hovered node so the timer no longer treats a node as still under the pointer
        ' once the drag leaves the tree.
        DragOverNode = Nothing

    End Sub

    ''' <summary>
    ''' Expands a node only when the hovered node is the same object as at the previous tick. The
    ''' pointer must stay on one node for a full interval, and moving across nodes never expands
    ''' them.
    ''' </summary>
    Private Sub AsyncTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        If nDragOverNode Is nDragOverNodeLastCheck Then
            If (tvStruttura.DropPosition.Node IsNot Nothing) Then
                ' Uses the same inside-or-parent rule as the drop, so the node that expands is the
                ' one a drop would target.
                Dim TargetNodeAdv As TreeNodeAdv = If(tvStruttura.DropPosition.Position = NodePosition.Inside, tvStruttura.DropPosition.Node, tvStruttura.DropPosition.Node.Parent)
                If TargetNodeAdv IsNot Nothing AndAlso Not TargetNodeAdv.IsExpanded Then TargetNodeAdv.Expand()
            End If
        End If

        ' Saves this tick's hovered node for the next tick's comparison; without it, expansion
        ' would never trigger or would trigger at once.
        nDragOverNodeLastCheck = nDragOverNode

    End Sub

#End Region

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable Property ArchiveType As enArchiveType
        Get
            ' NewItem and Manage read this value: the Normativa archive falls back to norms, every
            ' other archive to companies.
            Return byArchiveType
        End Get
        Protected Set(value As enArchiveType)
            byArchiveType = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SelectedNode As BaseNode
        Get
            Return nSelectedNode
        End Get
        Protected Set(value As BaseNode)
            ' Compares by reference, so setting the same node again does not refresh the buttons.
            If nSelectedNode IsNot value Then
                nSelectedNode = value
                ' Refreshes the add and manage buttons from the new node, which may be Nothing.
                proSetAddButton(nSelectedNode)
                proSetManButton(nSelectedNode)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Picks the object to create from the selected node's type, checked in order with the first
    ''' match winning, plus its group name. Any selection with no mapping, or no selection at all,
    ''' creates a Norma or an Azienda with no parameters.
    ''' </summary>
    Public Function NewItem() As Boolean

        Dim bResult = False

        Dim sOggetto As String = String.Empty
        Dim transPar As Dictionary(Of String, Object) = Nothing

        If SelectedNode IsNot Nothing Then

            Dim sNodeType = SelectedNode.GroupName

            If TypeOf SelectedNode Is NodeOrderedFT Then

                ' True when the global Direttiva GUID equals the one stored under the 98/37/CE
                ' key; it only decides MC1 against MC2 below.
                Dim nAziende = CType(Framework.App.BaseApp.Current.GlobalGUID("Direttiva") = Framework.App.BaseApp.Current.GlobalGUID("98/37/CE"), Boolean)
                Dim nNodeMacchina = proGetFTNodeMacchina(SelectedNode)

                Dim sTPD_Principale = String.Empty
                Dim sTPD_Sicurezza = String.Empty
                Dim nGUIDNorma = Guid.Empty
                ' Marking processes of the owning machine. Stays Nothing when no machine node is
                ' found, and the VR2 tests below then take their else branch.
                Dim nProcessoMarcatura As List(Of String) = If(nNodeMacchina Is Nothing, Nothing, nNodeMacchina.GetSelectedProcessoMarcatura)

                ' Maps the group name to a document type. Example: group "AX1" with processes
                ' containing "VR2" gives Tipo "VX2" and TipoParent "FT2;S50;SC". Without VR2 it
                ' gives "VX1" and "FT2;S50;SC1". An unlisted group leaves the type empty, so the
                ' fallback below runs.
                Select Case sNodeType
                    Case "S10", "AS1", "AS2"
                        If (nProcessoMarcatura IsNot Nothing) AndAlso (nProcessoMarcatura.Count > 0) AndAlso (nProcessoMarcatura.Contains("VR2")) Then
                            sTPD_Principale = "VR2"
                        Else
                            sTPD_Principale = "VR1"
                        End If
                    Case "S20", "DC1", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3"
                        ' Only this branch sets a norm GUID. If no machine is found, Guid.Empty
                        ' goes to proGetTipoDichiarazione and GUID_Norma is not added.
                        If nNodeMacchina IsNot Nothing Then nGUIDNorma = nNodeMacchina.GUIDDirettiva
                        sTPD_Principale = proGetTipoDichiarazione(nProcessoMarcatura, nGUIDNorma)
                    Case "S30", "VR2", "CR2"
                        sTPD_Principale = "VR2"
                    Case "S40", "MC1", "MC2"
                        sTPD_Principale = If(nAziende, "MC1", "MC2")
                    Case "S50", "AX1", "AX2"
                        If (nProcessoMarcatura IsNot Nothing) AndAlso (nProcessoMarcatura.Count > 0) AndAlso (nProcessoMarcatura.Contains("VR2")) Then
                            sTPD_Principale = "VX2"
                            sTPD_Sicurezza = "FT2;S50;SC"
                        Else
                            sTPD_Principale = "VX1"
                            sTPD_Sicurezza = "FT2;S50;SC1"
                        End If
                    Case "S60", "CKL"
                        sTPD_Principale = "CK1"
                    Case "VR1", "VX1", "VX2", "CK1"
                        sTPD_Principale = sNodeType
                End Select

                ' GUIDP is the node's GUIDRoot, not its own GUID; optional keys are added only
                ' when set.
                If Not String.IsNullOrEmpty(sTPD_Principale) Then
                    transPar = New Dictionary(Of String, Object) From {
                        {"GUIDP", SelectedNode.GUIDRoot},
                        {"Tipo", sTPD_Principale}
                    }
                    If Not String.IsNullOrEmpty(sTPD_Sicurezza) Then
                        transPar.Add("TipoParent", sTPD_Sicurezza)
                    End If
                    If nGUIDNorma <> Guid.Empty Then
                        transPar.Add("GUID_Norma", nGUIDNorma)
                    End If
                    sOggetto = "FascicoloTecnico"
                End If

            ElseIf TypeOf SelectedNode Is NodeComponenti Then

                ' Components create a machine under the node's project.
                transPar = New Dictionary(Of String, Object) From {
                    {"GUIDP", CType(SelectedNode, NodeComponenti).Progetto.GUID}
                }
                sOggetto = "Macchina"

            ElseIf TypeOf SelectedNode Is NodeMacchina Then

                ' A selected machine creates a sibling machine under the same parent.
                transPar = New Dictionary(Of String, Object) From {
                    {"GUIDP", SelectedNode.GUIDParent}
                }
                sOggetto = "Macchina"

            ElseIf TypeOf SelectedNode Is NodeNorma Then

                transPar = New Dictionary(Of String, Object) From {
                    {"TIPO", SelectedNode.GroupName}
                }
                sOggetto = "Norma"

            ElseIf TypeOf SelectedNode Is NodeNormaGruppo Then

                ' Checklist groups send TIPO "CKL" and their tag as TIPOCKL. Other groups send the
                ' tag as TIPO. A missing tag becomes an empty string.
                If SelectedNode.GroupName = "CheckListGruppo" Then
                    transPar = New Dictionary(Of String, Object) From {
                        {"TIPO", "CKL"},
                        {"TIPOCKL", If(SelectedNode.Tag Is Nothing, String.Empty, SelectedNode.Tag.ToString)}
                    }
                Else
                    transPar = New Dictionary(Of String, Object) From {
                        {"TIPO", If(SelectedNode.Tag Is Nothing, String.Empty, SelectedNode.Tag.ToString)}
                    }
                End If
                sOggetto = "Norma"

            Else

                ' Parameters are built here even when the group name below matches nothing;
                ' sOggetto then stays empty and the fallback drops them.
                transPar = New Dictionary(Of String, Object) From {
                    {"GUIDP", SelectedNode.GUID}
                }
                Select Case sNodeType
                    Case "Azienda"
                        sOggetto = "Progetto"
                    Case "Progetto", "ListaComponenti"
                        sOggetto = "Macchina"
                End Select

            End If

        End If

        If Not String.IsNullOrEmpty(sOggetto) Then
            bResult = NewItem(sOggetto, transPar)
        Else
            ' The fallback passes no parameters, so the new record has no parent context.
            bResult = If(ArchiveType = enArchiveType.Normativa,
                                   NewItem("Norma"),
                                   NewItem("Azienda"))
        End If

        Return bResult

    End Function

    Public Function NewItem(sObject As String) As Boolean
        Return NewItem(sObject, Nothing)
    End Function

    ''' <summary>
    ''' Returns whether FormManager opened the form, not the dialog result, so a cancelled form
    ''' still returns True.
    ''' </summary>
    Public Function NewItem(sObject As String, ByRef dicPara As Dictionary(Of String, Object)) As Boolean

        Dim nEvent As New OpenProFormConsumerEventArgs(sObject, dicPara)

        Dim bEsito = FormManager.Current.Open(nEvent)

        ' Reloads only after a successful open that ended with OK, passing the event so the reload
        ' can use it.
        If (bEsito AndAlso nEvent.FormResult = Windows.Forms.DialogResult.OK) Then
            FormManager.Current.OnReload(nEvent)
        End If

        Return bEsito

    End Function

    Public Function Manage() As Boolean

        ' Opens the selected node when possible; otherwise shows the full list for the archive
        ' type.
        If proOpenNode() Then
            Return True
        Else
            Return If(ArchiveType = enArchiveType.Normativa,
                                   Manage("Norma"),
                                   Manage("Azienda"))
        End If

    End Function

    ''' <summary>
    ''' Returns False only for an unknown object name. A known name returns True whatever Open
    ''' returns, because that result is ignored.
    ''' </summary>
    Public Function Manage(sOggetto As String) As Boolean

        Dim bResult As Boolean = True
        Dim objEvent As OpenFormEventArgs = Nothing

        Select Case sOggetto
            Case "Azienda"
                Dim dicPara As New Dictionary(Of String, Object) From {
                    {enDefaultParameters.WinDocTitle.ToString, Framework.App.BaseApp.GetString("Gestione aziende")},
                    {enDefaultParameters.Description.ToString, Framework.App.BaseApp.GetString("Tutte le aziende")},
                    {"ORDER", " RagioneSociale ASC "},
                    {"ICON32", LargeImageList.Images("AzZZZ")}
                }
                ' Each case sets a title, a description, a sort clause and a 32-pixel icon. The
                ' icon is flagged through ExcludeParameter right after the event is built.
                objEvent = New Framework.UI.FormManager.Events.OpenManFormEventArgs(sOggetto, dicPara)
                objEvent.ExcludeParameter("ICON32") = True
            Case "Progetto"
                Dim TransPar As New Dictionary(Of String, Object) From {
                    {enDefaultParameters.WinDocTitle.ToString, Framework.App.BaseApp.GetString("Gestione progetti")},
                    {enDefaultParameters.Description.ToString, Framework.App.BaseApp.GetString("Tutti i progetti")},
                    {"ORDER", " CI ASC "},
                    {"ICON32", LargeImageList.Images("PrZZZ")}
                }
                ' For Progetto and Macchina the object one level above ("Azienda", "Progetto") is
                ' passed as an extra leading argument. Azienda and Norma use the single-name
                ' constructor.
                objEvent = New Framework.UI.FormManager.Events.OpenManFormEventArgs("Azienda", sOggetto, TransPar)
                objEvent.ExcludeParameter("ICON32") = True
            Case "Macchina"
                Dim TransPar As New Dictionary(Of String, Object) From {
                    {enDefaultParameters.WinDocTitle.ToString, Framework.App.BaseApp.GetString("Gestione macchine")},
                    {enDefaultParameters.Description.ToString, Framework.App.BaseApp.GetString("Tutte le macchine")},
                    {"ORDER", " CI ASC "},
                    {"ICON32", LargeImageList.Images("Ma0ZZZ")}
                }
                objEvent = New Framework.UI.FormManager.Events.OpenManFormEventArgs("Progetto", sOggetto, TransPar)
                objEvent.ExcludeParameter("ICON32") = True
            Case "Norma"
                Dim TransPar As New Dictionary(Of String, Object) From {
                    {enDefaultParameters.WinDocTitle.ToString, Framework.App.BaseApp.GetString("Gestione norme")},
                    {enDefaultParameters.Description.ToString, Framework.App.BaseApp.GetString("Tutte le norme")},
                    {"ORDER", " CI ASC "},
                    {"ICON32", LargeImageList.Images("NorTEZZZZ")}
                }
                objEvent = New Framework.UI.FormManager.Events.OpenManFormEventArgs(sOggetto, TransPar)
                objEvent.ExcludeParameter("ICON32") = True
        End Select

        If objEvent Is Nothing Then
            bResult = False
        Else
            bResult = True
            FormManager.Current.Open(objEvent)
        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Works only when the tree's selected node carries a BaseNode tag. It passes both the model
    ''' node and the tree node to the overload, and returns False otherwise, so Manage opens a list
    ''' instead.
    ''' </summary>
    Protected Overridable Function proOpenNode() As Boolean

        Dim bSuccess = False

        If tvStruttura.SelectedNode IsNot Nothing AndAlso tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf tvStruttura.SelectedNode.Tag Is BaseNode Then
            Dim nBaseNode = CType(tvStruttura.SelectedNode.Tag, BaseNode)
            bSuccess = proOpenNode(nBaseNode, tvStruttura.SelectedNode)
        End If

        Return bSuccess

    End Function

End Class
