' Holds the controls, state and command plumbing for a dockable archive form built around a tree.
' Toolbar and context-menu commands are passed to listeners through two custom events kept in the
' component's Events list, and the callers learn whether any listener cancelled the command.
' Changing either menu layout property clears the matching split button's drop-down so it can be
' filled again. The tree's context menu is built once, on first access, from a namespace chosen by
' the archive type. proSetAddButton relabels the add button for the selected node's group name and
' falls back to the archive defaults when no node or an unknown group is given.
Imports System.ComponentModel
Imports System.Timers
Imports System.Windows.Forms.DragEventArgs

Imports Aga.Controls.Tree
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Devices
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Media
Imports Jallavik.Framework.Localization
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Charts
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Icons
Imports Jallavik.Macchine.Reports
Imports Jallavik.Macchine.Core.UI.Tree.GroupNames
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Macchine.Core.Forms.Lavorazione
Imports Jallavik.Macchine.Core.Commands
Imports Jallavik.Macchine.AppCore.Helpers
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.DataObjects.Library.Interfaces

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmArchivio
    Inherits DockContent
    Implements ISupportContextMenuClickAndOpening
    Implements ISupportsEdit
    Implements IWinManagerHelper
    Implements IFactoryConsumer

#Region " Controlli "

    Private components As System.ComponentModel.IContainer
    ' The archive tree's model, built in frmArchivio.Tree and shown by tvStruttura.
    Private model As UI.Tree.Models.BaseTreeModel
    ''' <summary>
    ''' Add button: proSetAddButton sets its label, tooltip and enabled state, and setting
    ''' MenuLayoutNewItem to a new value clears its drop-down items.
    ''' </summary>
    Private buAdd As ToolStripSplitButton
    ''' <summary>
    ''' Manage button: setting MenuLayoutManager to a new value clears its drop-down items.
    ''' </summary>
    Private buManage As ToolStripSplitButton
    ''' <summary>
    ''' Backing field for ContextMenuTree; it stays Nothing until that property is first read.
    ''' </summary>
    Private mnuContextMenuTree As ContextMenuStrip
    Friend WithEvents barDatabase As ToolStrip
    Friend WithEvents tvStruttura As Aga.Controls.Tree.TreeViewAdv
    Friend WithEvents colStateIco As UI.Tree.NodeControls.NodeStateIconAdv
    Friend WithEvents colText As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colExp As Aga.Controls.Tree.NodeControls.ExpandingIcon
    Friend WithEvents colMoreData As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colFirst As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colSecond As Aga.Controls.Tree.TreeColumn
    Private il16 As ImageList
    Private il32 As ImageList

#End Region

#Region " Campi privati "

    ''' <summary>
    ''' Backing fields for MenuLayoutManager and MenuLayoutNewItem; the setters compare against
    ''' these before clearing any drop-down.
    ''' </summary>
    Private sMenuLayoutManager As String
    Private sMenuLayoutNewItem As String

    Private boForceUpdate As Boolean
    Private lisGroupNameScopes As List(Of String)
    Private nDragOverNode As UI.Tree.BaseNode
    Private nDragOverNodeLastCheck As UI.Tree.BaseNode
    Private timDragOverTimer As Timers.Timer
    Private boCanCopy As Boolean
    Private boCanCut As Boolean
    Private boCanDelete As Boolean
    Private boCanShowProperties As Boolean
    Private tipProvider As UI.clToolTipProvider
    Private sOggettoTarget As String
    Private gGUIDTarget As System.Guid
    Private nNodeTarget As Aga.Controls.Tree.TreeNodeAdv

    Private factory As Global.Jallavik.DataObjects.Library.DataObjectFactory
    Private byArchiveType As enArchiveType

    Private nSelectedNode As UI.Tree.BaseNode

#End Region

#Region " Eventi "

    ''' <summary>
    ''' Returns True only when at least one handler is subscribed and none of them set Cancel. With
    ''' no subscribers it returns False, so a caller cannot tell "nobody listening" from
    ''' "cancelled". Example: one handler that sets e.Cancel = True gives False.
    ''' </summary>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnExecuteUICommand
        Dim boResult As Boolean = False
        ' The entry is checked first so the argument object is created only when there is a
        ' listener; an entry that became Nothing after the last handler was removed also counts as
        ' no listener.
        If Events("ExecuteUICommand") IsNot Nothing Then
            Dim eArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, eArgs)
            boResult = Not eArgs.Cancel
        End If
        Return boResult
    End Function

    ''' <summary>
    ''' Handlers are stored in the inherited EventHandlerList under the key "ExecuteUICommand", so
    ''' every accessor and OnExecuteUICommand must use exactly this key.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.ExecuteUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' The first subscriber creates the list entry; later subscribers are combined with the
            ' stored delegate and written back, so handlers run in the order they were added.
            If hHandler Is Nothing Then
                Events.AddHandler("ExecuteUICommand", value)
                Return
            End If
            Events("ExecuteUICommand") = CType([Delegate].Combine(hHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End AddHandler

        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' With nothing stored, the call only forwards the removal to the list and returns.
            If hHandler Is Nothing Then
                Events.RemoveHandler("ExecuteUICommand", value)
                Return
            End If
            ' Delegate.Remove takes out the last matching occurrence; removing the only handler
            ' leaves Nothing in the entry, which the guards below treat as no subscriber.
            Events("ExecuteUICommand") = CType([Delegate].Remove(hHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hHandler IsNot Nothing Then
                hHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same contract as OnExecuteUICommand, but for the moment a drop-down opens. It returns False
    ''' when nobody is subscribed or a handler cancels.
    ''' </summary>
    Protected Function OnDropDownOpeningUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
        Dim boResult As Boolean = False
        If Events("DropDownOpeningUICommand") IsNot Nothing Then
            Dim eArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent DropDownOpeningUICommand(sender, eArgs)
            boResult = Not eArgs.Cancel
        End If
        Return boResult
    End Function

    ''' <summary>
    ''' Same storage pattern as ExecuteUICommand, under its own key "DropDownOpeningUICommand"; the
    ''' two events never share handlers.
    ''' </summary>
    Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hHandler Is Nothing Then
                Events.AddHandler("DropDownOpeningUICommand", value)
                Return
            End If
            Events("DropDownOpeningUICommand") = CType([Delegate].Combine(hHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End AddHandler

        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hHandler Is Nothing Then
                Events.RemoveHandler("DropDownOpeningUICommand", value)
                Return
            End If
            Events("DropDownOpeningUICommand") = CType([Delegate].Remove(hHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If hHandler IsNot Nothing Then
                hHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " Tool bar "
    ''' <summary>Indica il layout dei menù e tollbar per le funzioni di gestione archivio.</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property MenuLayoutManager As String
        Get
            Return sMenuLayoutManager
        End Get
        Protected Set(ByVal value As String)
            ' Visual Basic string comparison treats Nothing and "" as equal, so changing the value
            ' from Nothing to "" does not clear anything. Reassigning the same layout also leaves
            ' the drop-down alone.
            If sMenuLayoutManager <> value Then
                sMenuLayoutManager = value

                If Not BaseApp.DesignMode Then
                    ' Dropping the current items means the button is rebuilt from the new layout
                    ' the next time it is filled; this is skipped while BaseApp reports design
                    ' mode.
                    buManage.DropDownItems.Clear()
                End If
            End If
        End Set
    End Property

    ''' <summary>Indica il layout dei menù e tollbar tramite cui creare un nuovo elemento archivio.</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property MenuLayoutNewItem As String
        Get
            Return sMenuLayoutNewItem
        End Get
        Protected Set(ByVal value As String)
            ' Same rule as MenuLayoutManager: only a real change clears buAdd's drop-down, and
            ' Nothing and "" count as equal.
            If sMenuLayoutNewItem <> value Then
                sMenuLayoutNewItem = value

                If Not BaseApp.DesignMode Then
                    buAdd.DropDownItems.Clear()
                End If
            End If
        End Set
    End Property
#End Region

#Region " Menu contestuale "

    ''' <summary>Bottone destro sulla treeview 'start up'.</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property ContextMenuTree As ContextMenuStrip
        Get
            ' The strip is built lazily and only once. The namespace comes from ArchiveType at
            ' that first read, so a later change of archive type does not rebuild the menu.
            ' Example: Normativa gives "ARC.MAN.EDIT.NOR"; any other type gives "ARC.MAN.EDIT".
            If mnuContextMenuTree Is Nothing Then
                Dim sNamespace As String

                If ArchiveType = enArchiveType.Normativa Then
                    sNamespace = "ARC.MAN.EDIT.NOR"
                Else
                    sNamespace = "ARC.MAN.EDIT"
                End If

                ' Each item click is routed to cmd_Click, and the form is passed in as the owner
                ' of the strip. The Opening handler is attached only here, so it is attached just
                ' once.
                mnuContextMenuTree = clContextMenuManager.CreateStrip(sNamespace, AddressOf Me.cmd_Click, Me)
                AddHandler mnuContextMenuTree.Opening, AddressOf mnuContextMenuTree_Opening
            End If

            Return mnuContextMenuTree
        End Get
    End Property

#End Region

#Region " UI "

#Region "Private methods"
    ''' <summary>
    ''' With Nothing it sets only the default text and tooltip and leaves buAdd.Enabled as it was.
    ''' With a node, Enabled follows the node's UserAllowedOperation, and the labels follow its
    ''' group name.
    ''' </summary>
    Protected Overridable Sub proSetAddButton(ByVal nNode As UI.Tree.BaseNode)
        Try
            If nNode Is Nothing Then
                ' Set "default" values
                If ArchiveType = enArchiveType.Normativa Then
                    buAdd.Text = BaseApp.GetString("Aggiungi norma")
                    buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova norma")
                Else
                    buAdd.Text = BaseApp.GetString("Aggiungi azienda")
                    buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova azienda all'archivio")
                End If
            Else
                Dim sGroupName As String = nNode.GroupName
                Dim sText As String = nNode.Text

                ' Enabled is set before the Select, so an unknown group falls back to the default
                ' labels but keeps the enabled state of the node.
                buAdd.Enabled = (nNode.UserAllowedOperation = UI.Tree.BaseNode.UserAllowedOperationEnum.Allowed)

                ' Switch soltanto sul primo elemento, perchè:
                ' - il NewItemNameToolTip è cambiato dinamicamente con l'invocazione del costruttore del nodo
                ' - l'etichetta è standard per quasi tutti i nodi contenitori (Aggiungi [textualnodeid]).
                Select Case sGroupName.ToString
                    Case "Azienda"
                        buAdd.Text = BaseApp.GetString("Aggiungi progetto")
                        buAdd.ToolTipText = String.Format(BaseApp.GetString("Aggiunge un nuovo progetto nell'azienda '{0}'"), sText)

                    Case "Progetto"
                        buAdd.Text = BaseApp.GetString("Aggiungi macchina")
                        buAdd.ToolTipText = String.Format(BaseApp.GetString("Aggiunge una nuova macchina nel progetto '{0}'"), sText)

                    Case "Macchina"
                        ' A machine node names its parent project in the tooltip. Example: machine
                        ' "M1" under project "P1" gives a tooltip about adding a machine to 'P1'.
                        ' This needs nNode.Parent to be set; otherwise the exception is logged by
                        ' the Catch below.
                        sText = nNode.Parent.Text
                        buAdd.Text = BaseApp.GetString("Aggiungi macchina")
                        buAdd.ToolTipText = String.Format(BaseApp.GetString("Aggiunge una nuova macchina nel progetto '{0}'"), sText)

                    Case "ListaComponenti"
                        buAdd.Text = BaseApp.GetString("Aggiungi componente")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova macchina componente nel progetto di linea")

                    ' These group codes and those on the S50 line share the label "Aggiungi
                    ' valutazione" and differ only in the tooltip.
                    Case "S10", "S30", "AS1", "AS2", "VR1", "VR2", "CR2"
                        buAdd.Text = BaseApp.GetString("Aggiungi valutazione")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova valutazione del rischio per la direttiva vigente")

                    Case "S20", "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3"
                        buAdd.Text = BaseApp.GetString("Aggiungi dichiarazione")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova dichiarazione")

                    Case "S40", "MC1", "MC2"
                        buAdd.Text = BaseApp.GetString("Aggiungi targa")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una targa di Marcatura CE")

                    Case "S50", "AX1", "AX2", "VX1", "VX2", "CK1"
                        buAdd.Text = BaseApp.GetString("Aggiungi valutazione")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova valutazione del rischio per una norma personalizzata")
                    Case "Norma", "NormaGruppo"
                        buAdd.Text = BaseApp.GetString("Aggiungi norma")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova norma")
                    Case "CheckListGruppo"
                        buAdd.Text = BaseApp.GetString("Aggiungi check list")
                        buAdd.ToolTipText = BaseApp.GetString("Aggiunge una nuova check list")
                    Case Else
                        ' Any group name not listed here gets the archive-type defaults through
                        ' the Nothing branch. The recursion ends after one level.
                        proSetAddButton(Nothing)
                End Select
            End If

        Catch ex As Exception
            ' Any exception, including one from a Nothing GroupName or Parent, is logged and
            ' swallowed. The button keeps whatever text, tooltip or enabled state was set before
            ' the failure.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region
#End Region

#Region "Dati per binding"
    Private dsConsumerDataSource As Macchine.Datasets.cemfuDataSet
#End Region

End Class
