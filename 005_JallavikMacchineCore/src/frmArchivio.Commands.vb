' Drives the archive window's command toolbar and menus: it builds the toolbar from a layout key
' chosen by the archive type, then sets the manage button's title and drop-down layout key from
' the selected tree node. Drop-downs are filled the first time they open, and their new-item and
' export entries are refreshed on every opening from the add button and the selected node. Clicks
' flow through cmd_Click into OnExecuteUICommand and then to the ExecuteUICommand handler, which
' dispatches by item name to NewItem or Manage. InitializeCommands must run first, since it hooks
' the handlers and locates buAdd and buManage; closing the form unhooks them.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.UI.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Reports
Imports Jallavik.Framework

Partial Public Class frmArchivio
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent
    Implements Jallavik.Framework.UI.Menu.ISupportContextMenuClickAndOpening
    Implements Jallavik.Framework.UI.Menu.ISupportsEdit
    Implements IWinManagerHelper
    Implements Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer

#Region "Private Properties"

#End Region

#Region "Button Handlers"

    ''' <summary>
    ''' Sets the text, tooltip, icon and drop-down layout key of the manage button for the given
    ''' node. With no node it falls back to the root command for the archive type; otherwise the
    ''' node's GroupName picks the case, and frmManAzienda nodes reuse the root setup by calling
    ''' itself with Nothing. Any exception, including a Nothing GroupName failing on ToString, is
    ''' logged and can leave the button partly updated.
    ''' </summary>
    Protected Overridable Sub proSetManButton(ByVal nNode As UI.Tree.BaseNode)
        Try
            If nNode Is Nothing Then
                If Me.ArchiveType = enArchiveType.Normativa Then
                    buManage.Text = Framework.App.BaseApp.GetString("Gestione norme")
                    buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione di tutte le norme")
                    buManage.Image = Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage("tbrManage", Framework.UI.Icons.enIconSize.Size16x16, False)
                    ' The layout key chosen here is what the drop-down opening handler later
                    ' passes to CreateItems; keys without EDIT, like this one, skip
                    ' EnableEditCommands.
                    Me.MenuLayoutManager = "ARC.MAN.NOR"
                Else
                    buManage.Text = Framework.App.BaseApp.GetString("Gestione aziende")
                    buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione di tutte le aziende")
                    buManage.Image = Me.SmallImageList.Images("AzZZZ")
                    Me.MenuLayoutManager = "ARC.MAN.GEN"
                End If
            Else
                Dim sGroup As String = nNode.GroupName
                ' The node text is put into the {0} of the localized tooltips below, so the
                ' tooltip names the selected company, project or machine.
                Dim sValue As String = nNode.Text
                Select Case sGroup.ToString
                    Case "frmManAzienda"
                        proSetManButton(Nothing)
                    Case "Azienda"
                        'Progetti
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione progetti")
                        buManage.ToolTipText = String.Format(Framework.App.BaseApp.GetString("Apre la finestra di gestione dei progetti dell'azienda '{0}'"), sValue)
                        buManage.Image = Me.SmallImageList.Images("PrZZZ")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "Progetto"
                        'Macchine
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione macchine")
                        buManage.ToolTipText = String.Format(Framework.App.BaseApp.GetString("Apre la finestra di gestione delle macchine del progetto '{0}'"), sValue)
                        buManage.Image = Me.SmallImageList.Images("Ma0ZZZ")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "Macchina"
                        'Mi posiziono sulla home della macchina
                        buManage.Text = Framework.App.BaseApp.GetString("Home")
                        buManage.ToolTipText = String.Format(Framework.App.BaseApp.GetString("Apre la home della macchina '{0}'"), sValue)
                        buManage.Image = Core.Resources.Resources.tbrHomes16
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "ListaComponenti"
                        'Gestione lista componenti
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione componenti")
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione componenti della linea")
                        buManage.Image = Me.SmallImageList.Images("Ma2ZZZ")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    ' S10 and S30 nodes share the risk-assessment command; the text and layout are
                    ' fixed and only the icon varies.
                    Case "S10", "S30"
                        'Gestione valutazioni del rischio
                        Dim bRiskOnly As Boolean = Framework.App.BaseApp.Current.GlobalGUID("Direttiva") = Framework.App.BaseApp.Current.GlobalGUID("98/37/CE")
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione valutazioni")
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione valutazioni del rischio del Fascicolo Tecnico selezionato")
                        If bRiskOnly = True Then
                            buManage.Image = Me.SmallImageList.Images("FTAS1ZZZ")
                        Else
                            buManage.Image = Me.SmallImageList.Images("FTAS2ZZZ")
                        End If
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "S20"
                        'Gestione dichiarazioni
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione dichiarazioni")
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione dichiarazioni del Fascicolo Tecnico selezionato")
                        buManage.Image = Me.SmallImageList.Images("FTDC2ZZZ")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "S40"
                        'Gestione targhe
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione targhe")
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione targhe di Marcatura CE del Fascicolo Tecnico selezionato")
                        buManage.Image = Me.SmallImageList.Images("FTMC2ZZZ")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "S50"
                        'Gestione valutazioni personalizzate
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione valutazioni")
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione valutazioni del rischio personalizzate del Fascicolo Tecnico selezionato")
                        buManage.Image = Me.SmallImageList.Images("FTAX2ZZZ0")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    Case "S60"
                        'Gestione check list personalizzate
                        buManage.Text = Framework.App.BaseApp.GetString("Gestione check list")
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione check list personalizzate del Fascicolo Tecnico selezionato")
                        buManage.Image = Me.SmallImageList.Images("FTCK2ZZZ0")
                        Me.MenuLayoutManager = "ARC.MAN.EDIT"
                    ' Group nodes take their icon from the node's own IconState, used as a key
                    ' into SmallImageList, and use the norm-specific edit layout.
                    Case "NormaGruppo"
                        buManage.Text = Framework.App.BaseApp.GetStringFormat("Gestione {0}", nNode.Text)
                        buManage.ToolTipText = Framework.App.BaseApp.GetStringFormat("Apre la finestra di gestione delle norme di tipo '{0}'", nNode.Text)
                        buManage.Image = Me.SmallImageList.Images(nNode.IconState)
                        Me.MenuLayoutManager = "ARC.MAN.EDIT.NOR"
                    Case "CheckListGruppo"
                        buManage.Text = Framework.App.BaseApp.GetStringFormat("Gestione {0}", nNode.Text)
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre la finestra di gestione delle check list di tipo selezionato")
                        buManage.Image = Me.SmallImageList.Images(nNode.IconState)
                        Me.MenuLayoutManager = "ARC.MAN.EDIT.NOR"
                    ' Any other group opens the node itself; the layout key falls back on the
                    ' archive type, so a Normativa archive keeps the norm edit layout.
                    Case Else
                        buManage.Text = Framework.App.BaseApp.GetStringFormat("Apri '{0}'", nNode.Text)
                        buManage.ToolTipText = Framework.App.BaseApp.GetString("Apre l'elemento selezionato")
                        buManage.Image = Me.SmallImageList.Images(nNode.IconState)
                        Me.MenuLayoutManager = If(Me.ArchiveType = enArchiveType.Normativa, "ARC.MAN.EDIT.NOR", "ARC.MAN.EDIT")
                End Select
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stores in the item's Tag a selection expression built from the node, which cmd_Click later
    ''' passes on as the command value. For example a Progetto node with GUID g yields
    ''' GUIDP_Progetto = 'g'. Enabled is only ever set to True here, so a Nothing node empties the
    ''' Tag but leaves Enabled as it was. Failures are logged and leave the Tag unchanged.
    ''' </summary>
    Protected Overridable Sub proSetExpCommand(ByRef item As ToolStripItem, ByRef nNode As UI.Tree.BaseNode)
        Try
            If nNode Is Nothing Then
                item.Tag = String.Empty
            Else
                Dim sGroup As String = nNode.GroupName
                item.Enabled = True
                Select Case sGroup.ToString
                    Case "Azienda"
                        item.Tag = String.Format("GUIDP_Azienda = '{0}'", nNode.GUID)
                    Case "Progetto"
                        item.Tag = String.Format("GUIDP_Progetto = '{0}'", nNode.GUID)
                    Case "Macchina"
                        item.Tag = String.Format("GUID = '{0}'", nNode.GUID)
                    Case "ListaComponenti"
                        item.Tag = String.Format("GUIDP_Macchina = '{0}'", nNode.GUID)
                    Case Else
                        ' NodeOrderedFT is tested before NodeNorma and uses GUIDRoot instead of
                        ' the node's own GUID; nodes matching neither type get an empty Tag.
                        If TypeOf (nNode) Is UI.Tree.Nodes.NodeOrderedFT Then
                            item.Tag = String.Format("GUID = '{0}'", nNode.GUIDRoot)
                        ElseIf TypeOf (nNode) Is UI.Tree.Nodes.NodeNorma Then
                            item.Tag = String.Format("GUID = '{0}'", nNode.GUID)
                        Else
                            item.Tag = String.Empty
                        End If
                End Select
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fills the add and manage drop-downs when they open. It ignores events another handler
    ''' already managed and senders that have no drop-down; it claims the event up front and
    ''' releases it (Managed = False) for other senders or on any exception, so other handlers can
    ''' still act.
    ''' </summary>
    Private Sub frmArchivio_DropDownOpeningUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        If e.Managed = True OrElse TypeOf sender Is ToolStripDropDownItem = False Then Return
        Try
            e.Managed = True
            If sender Is Me.buAdd Then
                ' Items are created only while the drop-down is empty, so the add menu is built
                ' once from MenuLayoutNewItem; unlike the manage menu, no owner form is passed to
                ' CreateItems.
                If Me.buAdd.DropDownItems.Count = 0 Then
                    Dim arrItems As ToolStripItem() = clContextMenuManager.CreateItems(Me.MenuLayoutNewItem, AddressOf cmd_Click)
                    If Not arrItems Is Nothing AndAlso arrItems.Length > 0 Then Me.buAdd.DropDownItems.AddRange(arrItems)
                End If
            ElseIf sender Is Me.buManage Then
                If Me.buManage.DropDownItems.Count = 0 Then
                    Dim arrItems As ToolStripItem() = clContextMenuManager.CreateItems(Me.MenuLayoutManager, AddressOf cmd_Click, Me)
                    If Not arrItems Is Nothing AndAlso arrItems.Length > 0 Then
                        'Gestione layout menu comandi modifica
                        If Me.MenuLayoutManager.Contains("EDIT") = True Then clContextMenuManager.EnableEditCommands(arrItems, Me)
                        Me.buManage.DropDownItems.AddRange(arrItems)
                    End If
                End If
                ' Runs on every opening, not only when the items are built, so the copied new-item
                ' entry follows the current text, tooltip and enabled state of buAdd.
                If Me.buManage.DropDownItems.ContainsKey("mnuNewItem") = True Then
                    With Me.buManage.DropDownItems("mnuNewItem")
                        .Text = Me.buAdd.Text & "..."
                        .ToolTipText = Me.buAdd.ToolTipText
                        .Enabled = Me.buAdd.Enabled
                    End With
                End If
                ' Export entries get a fresh Tag computed from the node selected at the moment the
                ' menu opens.
                If Me.buManage.DropDownItems.ContainsKey("mnuFileExportMacchina") = True Then proSetExpCommand(Me.buManage.DropDownItems("mnuFileExportMacchina"), Me.SelectedNode)
                If Me.buManage.DropDownItems.ContainsKey("mnuFileExportNorma") = True Then proSetExpCommand(Me.buManage.DropDownItems("mnuFileExportNorma"), Me.SelectedNode)
            Else
                e.Managed = False
            End If
        Catch ex As Exception
            e.Managed = False
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches a command by sender and item name. Norm creation is tested first, so it applies
    ''' from any menu, even when the add button is the sender; then the add button or any mnuNew
    ''' item creates, and the manage button or any mnuMan item manages. A non-empty Value is passed
    ''' on, e.g. Value Progetto calls NewItem("Progetto"), while an empty or Nothing Value calls the
    ''' parameterless overload.
    ''' </summary>
    Private Sub frmArchivio_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        If e.Managed = True Then Return
        Dim bResult As Boolean = True
        Dim bToolWindows As Boolean = False
        e.Managed = True
        If e.Name.StartsWith("mnuAddNewNorma") = True Then
            'Gestione norme da qualsiasi posizione
            Dim sValue As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString)
            If String.IsNullOrEmpty(sValue) = True Then
                bResult = Me.NewItem("Norma")
            Else
                ' The value is handed to NewItem as the TIPO entry of a dictionary alongside the
                ' Norma type.
                bResult = Me.NewItem("Norma", New Dictionary(Of String, Object) From {{"TIPO", sValue}})
            End If
        ElseIf sender Is Me.buAdd OrElse e.Name.StartsWith("mnuNew") = True Then
            'Aggiungi un tipo di dato nel tree
            Dim sValue As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString)
            If String.IsNullOrEmpty(sValue) = True Then
                bResult = Me.NewItem()
            Else
                bResult = Me.NewItem(sValue)
            End If
        ElseIf sender Is Me.buManage OrElse e.Name.StartsWith("mnuMan") = True Then
            Dim sValue As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString)
            If String.IsNullOrEmpty(sValue) = True Then
                bResult = Me.Manage()
            Else
                bResult = Me.Manage(sValue)
            End If
        Else
            ' Unrecognised commands are released for other handlers; bResult stays True, so Cancel
            ' is set to False below.
            e.Managed = False
        End If

        ' Cancel reports the outcome back to the raiser: False from NewItem or Manage sets Cancel,
        ' success clears it.
        If bResult = False Then
            e.Cancel = True
            'Controllo apertura toolwindows
            If bToolWindows = True Then
                Jallavik.Framework.App.BaseApp.Current.EventMan.Display()
                Return
            End If
        Else
            e.Cancel = False
        End If
    End Sub
    ''' <summary>
    ''' Undoes the hooks made by InitializeCommands, including this handler itself, so a closed form
    ''' no longer reacts to command events.
    ''' </summary>
    Private Sub frmArchivio_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
        RemoveHandler Me.DropDownOpeningUICommand, AddressOf frmArchivio_DropDownOpeningUICommand
        RemoveHandler Me.ExecuteUICommand, AddressOf frmArchivio_ExecuteUICommand
        ' The tree context menu can be Nothing, since InitializeCommands resets it, so its Opening
        ' hook is removed only when the menu exists.
        If Not Me.mnuContextMenuTree Is Nothing Then RemoveHandler mnuContextMenuTree.Opening, AddressOf mnuContextMenuTree_Opening
        RemoveHandler Me.FormClosed, AddressOf frmArchivio_FormClosed_Commands
    End Sub
    ''' <summary>
    ''' Shared click handler for created items: the item's Name becomes the command name and its Tag
    ''' the command value, so export items carry the expression set by proSetExpCommand.
    ''' </summary>
    Private Sub cmd_Click(sender As Object, e As EventArgs)
        If TypeOf (sender) Is ToolStripItem = False Then Return
        Dim item As ToolStripItem = DirectCast(sender, ToolStripItem)
        Me.OnExecuteUICommand(sender, item.Name, item.Tag)
    End Sub
    ''' <summary>
    ''' Does for the tree context menu what the manage drop-down does on opening: mirrors buAdd on
    ''' the new-item entry and recomputes the export Tags from the selected node; a Nothing or empty
    ''' menu is skipped.
    ''' </summary>
    Private Sub mnuContextMenuTree_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Not Me.mnuContextMenuTree Is Nothing AndAlso Me.mnuContextMenuTree.Items.Count > 0 Then
            If Me.mnuContextMenuTree.Items.ContainsKey("mnuNewItem") = True Then
                With Me.mnuContextMenuTree.Items("mnuNewItem")
                    .Text = Me.buAdd.Text & "..."
                    .ToolTipText = Me.buAdd.ToolTipText
                    .Enabled = Me.buAdd.Enabled
                End With
            End If
            If Me.mnuContextMenuTree.Items.ContainsKey("mnuFileExportMacchina") = True Then proSetExpCommand(Me.mnuContextMenuTree.Items("mnuFileExportMacchina"), Me.SelectedNode)
            If Me.mnuContextMenuTree.Items.ContainsKey("mnuFileExportNorma") = True Then proSetExpCommand(Me.mnuContextMenuTree.Items("mnuFileExportNorma"), Me.SelectedNode)
        End If
    End Sub

    ''' <summary>
    ''' Builds the toolbar and hooks the command handlers; it must run before the buttons are used,
    ''' because buAdd and buManage are taken from the created items by key and are not assigned here
    ''' if the layout lacks them.
    ''' </summary>
    Public Sub InitializeCommands()
        Try
            Me.mnuContextMenuTree = Nothing
            ' The scaling size matches the 16x16 icons requested for the toolbar buttons.
            Me.barDatabase.ImageScalingSize = New Size(16, 16)
            AddHandler Me.DropDownOpeningUICommand, AddressOf frmArchivio_DropDownOpeningUICommand
            AddHandler Me.ExecuteUICommand, AddressOf frmArchivio_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmArchivio_FormClosed_Commands
            Dim sMenuLayoutBar As String = If(Me.ArchiveType = enArchiveType.Normativa, "ARC.NOR.BAR", "ARC.ANA.BAR")
            Dim arrItems As ToolStripItem() = clContextMenuManager.CreateItems(sMenuLayoutBar, Nothing, Me)
            If Not arrItems Is Nothing AndAlso arrItems.Length > 0 Then
                Me.barDatabase.Items.AddRange(arrItems)
                If Me.barDatabase.Items.ContainsKey("buAdd") Then Me.buAdd = DirectCast(Me.barDatabase.Items("buAdd"), ToolStripSplitButton)
                If Me.barDatabase.Items.ContainsKey("buManage") Then Me.buManage = DirectCast(Me.barDatabase.Items("buManage"), ToolStripSplitButton)
            End If
            ' The layout fields are set directly here; proSetManButton below then sets the same
            ' root key again through MenuLayoutManager.
            If Me.ArchiveType = enArchiveType.Normativa Then
                sMenuLayoutManager = "ARC.MAN.NOR"
                sMenuLayoutNewItem = "ARC.NEW.NOR"
            Else
                sMenuLayoutManager = "ARC.MAN.GEN"
                sMenuLayoutNewItem = "ARC.NEW.GEN"
            End If
            ' Both buttons start in their root state, as if no tree node were selected.
            proSetAddButton(Nothing)
            proSetManButton(Nothing)
            Me.TabPageContextMenuStrip = clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)
        Catch ex As Exception
            ' On failure the handlers are unhooked again so a half-built toolbar does not receive
            ' command events; the error is only logged, not rethrown.
            RemoveHandler Me.DropDownOpeningUICommand, AddressOf frmArchivio_DropDownOpeningUICommand
            RemoveHandler Me.ExecuteUICommand, AddressOf frmArchivio_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmArchivio_FormClosed_Commands
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Frees the designer components container only when disposing explicitly, then lets the base
    ''' dock content release the rest.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
