' Provides a toolbar for editing tree structures: six built-in buttons (Add, Tools and four move
' buttons) are placed ahead of any items the caller passes in, and every click is forwarded as a
' cancelable ExecuteUICommand carrying the clicked item's Name and Tag. Drop-down contents are
' built lazily when a drop-down opens, either from a named layout through clContextMenuManager or
' from the commands registered through the Command property, whose flag values are matched against
' the button's Tag. The lisDisabled and lisHidden lists, changed through CommandEnabled and
' CommandVisible, are read at every refresh to set each tagged item's Enabled and Visible. A
' RefreshingCommand event is raised for each refreshed item so handlers can adjust it further, and
' both events keep their handlers in the component's Events list rather than in delegate fields.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu

Namespace UI.Bars

    ''' <summary>
    ''' Toolbar specializzata alla modifica di strutture ad albero 
    ''' </summary>
    ''' <remarks></remarks>
	Partial Public Class barGenericTreeStructureEditToolStrip
		Inherits ToolStrip
		Implements ISupportContextMenuClick

#Region " Private "
    ''' <summary>
    ''' Evento che permette di intercettare la creazione e il refresh dei singoli menu 
    ''' </summary>
    ''' <remarks></remarks>
        Public Custom Event RefreshingCommand As EventHandler(Of Framework.EventArgs(Of ToolStripItem))
            AddHandler(value As EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                ' Handlers live in the inherited Events list under the "RefreshingCommand" key;
                ' every accessor uses the same literal key, so they all reach the same entry.
                Dim objHandler As EventHandler(Of Framework.EventArgs(Of ToolStripItem)) = CType(Me.Events("RefreshingCommand"), EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                If objHandler Is Nothing Then
                    ' With no handler stored yet, a new entry is created for the key.
                    Me.Events.AddHandler("RefreshingCommand", value)
                Else
                    ' With a handler already stored, the new one is combined into it, so handlers
                    ' run in the order they were added.
                    Me.Events("RefreshingCommand") = CType([Delegate].Combine(objHandler, value), EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                Dim objHandler As EventHandler(Of Framework.EventArgs(Of ToolStripItem)) = CType(Me.Events("RefreshingCommand"), EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                If objHandler Is Nothing Then
                    Me.Events.RemoveHandler("RefreshingCommand", value)
                Else
                    ' Delegate.Remove drops only the last matching subscription, so a handler
                    ' added twice needs two removals.
                    Me.Events("RefreshingCommand") = CType([Delegate].Remove(objHandler, value), EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As Framework.EventArgs(Of ToolStripItem))
                ' Reads the combined delegate at raise time, so handlers added or removed just
                ' before the raise are honoured.
                Dim objHandler As EventHandler(Of Framework.EventArgs(Of ToolStripItem)) = CType(Me.Events("RefreshingCommand"), EventHandler(Of Framework.EventArgs(Of ToolStripItem)))
                If objHandler IsNot Nothing Then
                    objHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
#Region " Command click events "
        ''' <summary>
        ''' Runs each time a drop-down button opens, so the menu is built on the first open and only
        ''' refreshed on later opens.
        ''' </summary>
        Private Sub command_DropDownOpening(sender As Object, args As EventArgs)
            ' Ricalcola i menu 
            If sender IsNot Nothing AndAlso TypeOf (sender) Is ToolStripItem Then
                Dim objItem As ToolStripDropDownButton = CType(sender, ToolStripDropDownButton)
                If objItem.Tag IsNot Nothing Then
                    ' A numeric Tag takes the command-type path, which filters registered commands
                    ' by flag; any other Tag is used as a layout name for clContextMenuManager.
                    If IsNumeric(objItem.Tag) Then
                        Call proGenerateRefreshCommandMenus(objItem, CType(CInt(objItem.Tag), enGenericTreeStructureEditCommandTypes))
                    Else
                        Call proGenerateRefreshCommandMenus(objItem, objItem.Tag.ToString)
                    End If
                End If
            End If
        End Sub
        ''' <summary>
        ''' Shared by the built-in buttons and by every generated menu item, so handlers tell
        ''' commands apart by the item's Name and Tag.
        ''' </summary>
        Private Sub command_Click(sender As Object, args As EventArgs)
            Dim item As ToolStripItem = CType(sender, ToolStripItem)
            ' gestisce il comando
            Call OnExecuteUICommand(sender, item.Name, item.Tag)
        End Sub
#End Region

#Region " Command -> Menu "
    ''' <summary>
    ''' Genera i menu toolbar sulla base della configurazione di comandi attivata
    ''' </summary>
    ''' <param name="buDestination">ToolItem a cui aggiungere i menu</param>
    ''' <remarks></remarks>
        Protected Overridable Overloads Function proGenerateRefreshCommandMenus(ByRef buDestination As ToolStripDropDownButton, ByVal sLayoutName As String) As Integer
            ' Builds the drop-down from a named layout, then refreshes it through the collection
            ' overload.
            Try

                ' Items are created only while the drop-down is empty; clearing it (as the
                ' AddMenuLayout and ToolMenuLayout setters do) makes the next open rebuild from
                ' the layout.
                If buDestination.DropDownItems.Count = 0 Then
                    ' The created items are wired to command_Click, so their clicks also end up in
                    ' ExecuteUICommand.
                    Dim objItems As ToolStripItem() = clContextMenuManager.CreateItems(sLayoutName, AddressOf command_Click)
                    If objItems IsNot Nothing AndAlso objItems.Length > 0 Then
                        ' Aggiunge i nuovi item
                        buDestination.DropDownItems.AddRange(objItems)
                        ' Esegue il refresh degli item caricati i nuovi
                        proGenerateRefreshCommandMenus(buDestination.DropDownItems)
                    End If
                Else
                    ' Esegue il refresh degli item precedentemente caricati
                    proGenerateRefreshCommandMenus(buDestination.DropDownItems)
                End If

            Catch ex As Exception
                ' Failures while building or refreshing are logged and swallowed, so opening the
                ' drop-down never throws.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Function
    ''' <summary>
    ''' Genera i menu toolbar sulla base della configurazione di comandi attivata
    ''' </summary>
    ''' <param name="buDestination">ToolItem a cui aggiungere i menu</param>
    ''' <param name="iType">Tipo di comando per filtrare quelli da inserire nel menu di destinazione</param>
    ''' <remarks></remarks>
    Protected Overridable Overloads Function proGenerateRefreshCommandMenus(ByRef buDestination As ToolStripDropDownButton, ByVal iType As enGenericTreeStructureEditCommandTypes) As Integer
            ' Builds or refreshes a drop-down for one command type; returns 0 normally and
            ' Int32.MinValue if an exception was logged.
            Dim iRet As Integer = 0
            Try
                ' An empty drop-down is built; a filled one only has its states refreshed.
                If buDestination.DropDownItems.Count = 0 Then
                    ' A non-empty layout name takes precedence over the registered commands: Add
                    ' uses AddMenuLayout and Tool uses ToolMenuLayout.
                    If iType = enGenericTreeStructureEditCommandTypes.Add AndAlso Not String.IsNullOrEmpty(Me.AddMenuLayout) Then
                        iRet = proGenerateRefreshCommandMenus(buDestination, Me.AddMenuLayout)
                        Return iRet
                    ElseIf iType = enGenericTreeStructureEditCommandTypes.Tool AndAlso Not String.IsNullOrEmpty(Me.ToolMenuLayout) Then
                        iRet = proGenerateRefreshCommandMenus(buDestination, Me.ToolMenuLayout)
                        Return iRet
                    Else
                        Dim lisDropDown As List(Of ToolStripItem) = Nothing

                        ' Items are added in the dictionary's enumeration order, so registration
                        ' order drives menu order.
                        If dicCommand IsNot Nothing AndAlso dicCommand.Count > 0 Then
                            For Each objKey In dicCommand
                                Dim iItemType As enGenericTreeStructureEditCommandTypes = objKey.Value
                                ' Matches when the registered flags contain the requested type: a
                                ' command registered as Add Or Edit appears under the Add button
                                ' and would also match an Edit request.
                                If iItemType.HasFlag(iType) Then
                                    Dim sItemText As String = objKey.Key
                                    Dim smi As ToolStripItem = Nothing
                                    ' A name that is empty or only blanks becomes a separator, so
                                    ' several separators can be registered by using keys of
                                    ' different numbers of spaces.
                                    If String.IsNullOrEmpty(sItemText.Trim) Then
                                        ' Separatore
                                        smi = New ToolStripSeparator
                                    Else

                                        ' The registered name is both the localized lookup key for
                                        ' the text and the item's Name, which command_Click later
                                        ' passes to ExecuteUICommand.
                                        smi = New ToolStripMenuItem(BaseApp.GetString(sItemText), Nothing, AddressOf command_Click, sItemText)
                                        ' The flags are stored in Tag so later refreshes and click
                                        ' handlers can read the command type back.
                                        smi.Tag = iItemType
                                        ' Abilitazione in base alla proprieta' di enabled
                                        smi.Enabled = CommandEnabled(iItemType)
                                    End If

                                    If smi IsNot Nothing Then
                                        ' Mette nella coda i menu creati
                                        If lisDropDown Is Nothing Then
                                            lisDropDown = New List(Of ToolStripItem)(New ToolStripItem() {smi})
                                        Else
                                            lisDropDown.Add(smi)
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' Aggiunge i nuovi item
                        If lisDropDown IsNot Nothing AndAlso lisDropDown.Count > 0 Then
                            ' Items are added in one AddRange only after the loop, so a registry
                            ' with no matching entries leaves the drop-down empty and it is
                            ' rebuilt on the next open.
                            buDestination.DropDownItems.AddRange(lisDropDown.ToArray)
                        End If
                    End If
                Else
                    ' Refresh path: only ToolStripMenuItems with a Tag are considered; separators
                    ' and other item kinds are skipped.
                    For Each dropItem As ToolStripItem In buDestination.DropDownItems
                        If TypeOf (dropItem) Is ToolStripMenuItem AndAlso dropItem.Tag IsNot Nothing Then
                            If IsNumeric(dropItem.Tag) Then
                                ' Enabled 
                                Dim iMenuType As enGenericTreeStructureEditCommandTypes = CType(CInt(dropItem.Tag), enGenericTreeStructureEditCommandTypes)
                                ' Only items whose flags include the requested type get their
                                ' Enabled recomputed, but RefreshingCommand is raised for every
                                ' tagged menu item.
                                If iMenuType.HasFlag(iType) Then
                                    dropItem.Enabled = CommandEnabled(iMenuType)
                                End If
                            End If
                            ' Evento refresh per singolo menu.
                            Call OnRefreshingCommand(dropItem)
                        End If
                    Next
                End If
            Catch ex As System.Exception
                ' Int32.MinValue marks the failure so callers can tell it from the normal 0.
                iRet = Int32.MinValue
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return iRet
        End Function
    ''' <summary>
    ''' Esegue il refresh dei comandi dalla toolbar
    ''' </summary>
    ''' <param name="colItems">Elementi da refrescare</param>
    ''' <remarks></remarks>
        Protected Overridable Overloads Function proGenerateRefreshCommandMenus(colItems As ToolStripItemCollection) As Integer
            ' Starts at Int32.MinValue and adds one per numeric-tagged item, so a refresh of three
            ' such items returns Int32.MinValue + 3.
            Dim iRet As Integer = Int32.MinValue
            For Each item As ToolStripItem In colItems
                ' Untagged items are left untouched and raise no event.
                If item.Tag IsNot Nothing Then
                    ' Numeric Tags are read as command flags: for buTreeRight (After Or Nest Or
                    ' Edit), hiding Nest or disabling Edit affects it.
                    If IsNumeric(item.Tag) Then
                        ' Enabled 
                        Dim bEnabled As Boolean = Me.CommandEnabled(CType(CInt(item.Tag), enGenericTreeStructureEditCommandTypes))
                        Dim bVisible As Boolean = Me.CommandVisible(CType(CInt(item.Tag), enGenericTreeStructureEditCommandTypes))
                        item.Visible = bVisible
                        item.Enabled = bEnabled
                        ' incremente i refresh effettuati 
                        iRet += 1
                    End If
                    ' Evento refresh per singolo menu.
                    Call OnRefreshingCommand(item)
                End If
            Next
            ' The count is relative to Int32.MinValue, so it is never 0 or positive.
            Return iRet
        End Function
#End Region

#End Region

#Region " Protected "

    ''' <summary>
    ''' Rilancia l'evento pubblico specifico
    ''' </summary>
    ''' <param name="itm">Oggetto di refresh</param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnRefreshingCommand(itm As ToolStripItem)
        ' The event is raised only when a handler exists, so no event-args object is allocated
        ' otherwise.
        If Me.Events("RefreshingCommand") IsNot Nothing Then
            Dim e As New Framework.EventArgs(Of ToolStripItem)(itm)
            RaiseEvent RefreshingCommand(Me, e)
        End If
    End Sub
#End Region

#Region " ISupportContextMenuClick Members "

        ''' <summary>
        ''' Returns True only when at least one handler is attached and none of them set Cancel;
        ''' with no handler the command is reported as not executed.
        ''' </summary>
        Protected Overridable Overloads Function OnExecuteUICommand(sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
            Dim bRet As Boolean = False
            ' Il comando viene notificato tramite l'evento di gestione 
            ' dei comandi proprio della toolbar.
            If Me.Events("ExecuteUICommand") IsNot Nothing Then
                ' The same args object goes to every handler, so a later handler sees and can
                ' reset an earlier handler's Cancel.
                Dim objArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent ExecuteUICommand(sender, objArgs)
                bRet = Not objArgs.Cancel
            End If

            Return bRet
        End Function

        ''' <summary>
        ''' Stored in the Events list like RefreshingCommand, under the "ExecuteUICommand" key that
        ''' OnExecuteUICommand checks before raising.
        ''' </summary>
        Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If objHandler Is Nothing Then
                    Me.Events.AddHandler("ExecuteUICommand", value)
                Else
                    Me.Events("ExecuteUICommand") = CType([Delegate].Combine(objHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If objHandler Is Nothing Then
                    Me.Events.RemoveHandler("ExecuteUICommand", value)
                Else
                    Me.Events("ExecuteUICommand") = CType([Delegate].Remove(objHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
                Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If objHandler IsNot Nothing Then
                    objHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " Public "
    ''' <summary>
    ''' Comando associato al pulsante con il nome di pulsante specificato
    ''' </summary>
    ''' <param name="sName">Nome del pulsante</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(enGenericTreeStructureEditCommandTypes.None)>
    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Description("Tipologia dei comandi associati")>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)>
    Default Public Property Command(ByVal sName As String) As enGenericTreeStructureEditCommandTypes
        Get
            ' restituisce la tipologia del comando 
            Dim iRet As enGenericTreeStructureEditCommandTypes = enGenericTreeStructureEditCommandTypes.None
            ' In design mode the getter always yields None, so the designer does not read the
            ' runtime registry.
            If Not BaseApp.DesignMode Then
                ' An unknown name or a missing or empty registry yields None.
                If dicCommand IsNot Nothing AndAlso dicCommand.Count > 0 AndAlso Not dicCommand.TryGetValue(sName, iRet) Then
                    iRet = enGenericTreeStructureEditCommandTypes.None
                End If
            End If
            Return iRet
        End Get
        Set(value As enGenericTreeStructureEditCommandTypes)
            ' The registry is created lazily on the first assignment; assigning an existing name
            ' replaces its flags without changing its position in the order.
            If dicCommand Is Nothing Then
                dicCommand = New Dictionary(Of String, enGenericTreeStructureEditCommandTypes) From {
                    {sName, value}
                }
            Else
                If dicCommand.ContainsKey(sName) Then
                    dicCommand.Item(sName) = value
                Else
                    dicCommand.Add(sName, value)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Abilita o disabilita i comandi specificati dell'associazione
    ''' </summary>
    ''' <param name="iType">Comando</param>
    ''' <value>Abilitato/Disabilitato</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Description("Sancisce se abilitare o meno il comando specificato")>
        Public Property CommandEnabled(ByVal iType As enGenericTreeStructureEditCommandTypes) As Boolean
            Get
                ' Starts from the toolbar's own Enabled, so a disabled toolbar reports every
                ' command as disabled.
                Dim bEnabled As Boolean = Me.Enabled
                If lisDisabled IsNot Nothing AndAlso lisDisabled.Count > 0 Then
                    For Each item As enGenericTreeStructureEditCommandTypes In lisDisabled
                        ' An entry disables a query when it equals it or is contained in it: with
                        ' {Edit} stored, After Or Edit is disabled; with {After Or Edit} stored,
                        ' plain Edit stays enabled.
                        If item = iType Or iType.HasFlag(item) Then
                            bEnabled = False
                            Exit For
                        End If
                    Next
                End If
                Return bEnabled
            End Get
            Set(value As Boolean)
                ' Each change refreshes only the toolbar's top-level Items; drop-down items are
                ' refreshed when their button next opens.
                If lisDisabled Is Nothing Then
                    If Not value Then
                        ' creo una nuova lista
                        lisDisabled = New List(Of enGenericTreeStructureEditCommandTypes)(New enGenericTreeStructureEditCommandTypes() {iType})
                        ' aggiorno i comandi 
                        Call proGenerateRefreshCommandMenus(Me.Items)
                    End If
                Else
                    ' Re-enabling removes only the exact stored value, so re-enabling Edit does
                    ' not undo a stored After Or Edit entry.
                    If value Then
                        ' Verifica se devo riabilitare qualcuno
                        If lisDisabled.Contains(iType) Then
                            lisDisabled.Remove(iType)
                            ' aggiorno i comandi 
                            Call proGenerateRefreshCommandMenus(Me.Items)
                        End If
                    Else
                        ' Verifica se devo aggiungere qualcuno
                        If Not lisDisabled.Contains(iType) Then
                            lisDisabled.Add(iType)
                            ' aggiorno i comandi 
                            Call proGenerateRefreshCommandMenus(Me.Items)
                        End If
                    End If
                End If
            End Set
        End Property


    ''' <summary>
    ''' Visibilita' del comando specificato
    ''' </summary>
    ''' <param name="iType">Tipologia di comando</param>
    ''' <value>Visibile/Non Visibile</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Description("Sancisce se rendere visibile o meno il comando specificato")>
        Public Property CommandVisible(ByVal iType As enGenericTreeStructureEditCommandTypes) As Boolean
            Get
                ' Visible by default; an entry equal to the query or contained in its flags hides
                ' it, by the same rule as CommandEnabled.
                Dim bVisible As Boolean = True
                If lisHidden IsNot Nothing AndAlso lisHidden.Count > 0 Then
                    For Each item As enGenericTreeStructureEditCommandTypes In lisHidden
                        If item = iType Or iType.HasFlag(item) Then
                            bVisible = False
                            Exit For
                        End If
                    Next
                End If
                Return bVisible
            End Get
            Set(value As Boolean)
                ' Mirrors the CommandEnabled setter: only the exact value is added or removed, and
                ' a top-level refresh runs only on an actual change.
                If lisHidden Is Nothing Then
                    If Not value Then
                        ' creo una nuova lista
                        lisHidden = New List(Of enGenericTreeStructureEditCommandTypes)(New enGenericTreeStructureEditCommandTypes() {iType})
                        ' aggiorno i comandi 
                        Call proGenerateRefreshCommandMenus(Me.Items)
                    End If
                Else
                    If value Then
                        ' Verifica se devo rendere visibile qualcuno
                        If lisHidden.Contains(iType) Then
                            lisHidden.Remove(iType)
                            ' aggiorno i comandi 
                            Call proGenerateRefreshCommandMenus(Me.Items)
                        End If
                    Else
                        ' Verifica se devo aggiungere qualcuno
                        If Not lisHidden.Contains(iType) Then
                            lisHidden.Add(iType)
                            ' aggiorno i comandi 
                            Call proGenerateRefreshCommandMenus(Me.Items)
                        End If
                    End If
                End If
            End Set
        End Property

        Public Property AddMenuLayout As String
            Get
                Return Me.sAddMenuLayout
            End Get
            Set(value As String)
                ' The VB string comparison treats Nothing and "" as equal, so switching between
                ' them does not clear the menu.
                If Me.sAddMenuLayout <> value Then
                Me.sAddMenuLayout = value
                ' Clearing the Add drop-down forces command_DropDownOpening to rebuild it from the
                ' new layout on the next open.
                If Me.buTreeAdd IsNot Nothing AndAlso Me.buTreeAdd.DropDownItems.Count > 0 Then
                    Me.buTreeAdd.DropDownItems.Clear()
                End If
            End If
            End Set
        End Property

        Public Property ToolMenuLayout As String
            Get
                Return Me.sToolMenuLayout
            End Get
            Set(value As String)
                ' Same rule as AddMenuLayout, applied to the Tools drop-down.
                If Me.sToolMenuLayout <> value Then
                Me.sToolMenuLayout = value
                If Me.buTreeTools IsNot Nothing AndAlso Me.buTreeTools.DropDownItems.Count > 0 Then
                    Me.buTreeTools.DropDownItems.Clear()
                End If
            End If
            End Set
        End Property

#End Region

#Region " Constructros "
        ''' <summary>
        ''' Tagged drop-down buttons among the passed items get the same lazy build and refresh as
        ''' the built-in ones.
        ''' </summary>
        Public Sub New(ParamArray itemsnew() As ToolStripItem)
            MyBase.New(itemsnew)
            For Each dropItem As ToolStripItem In itemsnew
                If TypeOf (dropItem) Is ToolStripDropDownButton AndAlso dropItem.Tag IsNot Nothing Then
                    ' Inizializza l'evento di refresh menu 
                    AddHandler CType(dropItem, ToolStripDropDownButton).DropDownOpening, AddressOf command_DropDownOpening
                End If
            Next
            ' Runs after the base constructor has added the passed items, so the built-in buttons
            ' are inserted in front of them.
            Call InitializeMoreComponent()
        End Sub
        Public Sub New()
            MyBase.New()
            Call InitializeMoreComponent()
        End Sub
#End Region

        ''' <summary>
        ''' Componenti AddMenuLayout specifico del pulsante Add 
        ''' </summary>
        ' The commands registered through Command(name), and the kinds disabled or hidden through CommandEnabled and
        ' CommandVisible; Nothing until the first is set.
        Private dicCommand As Dictionary(Of String, enGenericTreeStructureEditCommandTypes)

        ''' <summary>
        ''' Command flags recorded as disabled through CommandEnabled; Nothing until the first
        ''' command is disabled.
        ''' </summary>
        Private lisDisabled As List(Of enGenericTreeStructureEditCommandTypes)

        ''' <summary>
        ''' Command flags recorded as hidden through CommandVisible; Nothing until the first command
        ''' is hidden.
        ''' </summary>
        Private lisHidden As List(Of enGenericTreeStructureEditCommandTypes)

        ''' <summary>
        ''' Layout name read by the enum overload for the Add button; empty or Nothing means the
        ''' registered commands are used instead.
        ''' </summary>
        Private sAddMenuLayout As String

        ''' <summary>
        ''' Componenti ToolMenuLayout specifico del pulsante Strumenti 
        ''' </summary>
        Private sToolMenuLayout As String

#Region " InitializeComponent "
        ''' <summary>
        ''' Builds the six built-in buttons, sets their tags and handlers, and inserts them at the
        ''' front of the toolbar inside a suspended layout.
        ''' </summary>
        Private Sub InitializeMoreComponent()
        With Me
            .SuspendLayout()
            Me.buTreeAdd = New System.Windows.Forms.ToolStripDropDownButton()
            Me.buTreeAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buTreeAdd.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrAdds16
            Me.buTreeAdd.Name = "buTreeAdd"
            ' Text is localized only at run time; the designer shows the literal key.
            Me.buTreeAdd.Text = If(BaseApp.DesignMode, "Aggiungi", BaseApp.GetString("Aggiungi"))
                ' A numeric Tag routes the Add drop-down through the command-type path in
                ' command_DropDownOpening.
                Me.buTreeAdd.Tag = enGenericTreeStructureEditCommandTypes.Add
                AddHandler Me.buTreeAdd.DropDownOpening, AddressOf command_DropDownOpening

            Me.buTreeTools = New System.Windows.Forms.ToolStripDropDownButton()
            Me.buTreeTools.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buTreeTools.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrToolAdms16
            Me.buTreeTools.Name = "buTreeTools"
            Me.buTreeTools.Text = If(BaseApp.DesignMode, "Strumenti", BaseApp.GetString("Strumenti"))
                Me.buTreeTools.Tag = enGenericTreeStructureEditCommandTypes.Tool
                AddHandler Me.buTreeTools.DropDownOpening, AddressOf command_DropDownOpening

            Me.buTreeDown = New System.Windows.Forms.ToolStripButton()
            Me.buTreeDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            Me.buTreeDown.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrDowns16
            ' The Name, not the field name, is what command_Click passes as the command name, so
            ' handlers receive "buTreeMoveDown".
            Me.buTreeDown.Name = "buTreeMoveDown"
                ' Move buttons carry Edit in their flags, so disabling or hiding Edit affects all
                ' four at the next refresh.
                Me.buTreeDown.Tag = enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.Edit
                AddHandler Me.buTreeDown.Click, AddressOf command_Click

            Me.buTreeUp = New System.Windows.Forms.ToolStripButton()
            Me.buTreeUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            Me.buTreeUp.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrUps16
            Me.buTreeUp.Name = "buTreeMoveUp"
                Me.buTreeUp.Tag = enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.Edit
                AddHandler Me.buTreeUp.Click, AddressOf command_Click

            Me.buTreeLeft = New System.Windows.Forms.ToolStripButton()
            Me.buTreeLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            Me.buTreeLeft.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrLefts16
            Me.buTreeLeft.Name = "buTreeMoveLeft"
                ' Left is the only move button that includes Top, so a Top entry in lisDisabled or
                ' lisHidden affects it alone.
                Me.buTreeLeft.Tag = enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.Top Or enGenericTreeStructureEditCommandTypes.Nest Or enGenericTreeStructureEditCommandTypes.Edit
                AddHandler Me.buTreeLeft.Click, AddressOf command_Click

            Me.buTreeRight = New System.Windows.Forms.ToolStripButton()
            Me.buTreeRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            Me.buTreeRight.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrRights16
            Me.buTreeRight.Name = "buTreeMoveRight"
                Me.buTreeRight.Tag = enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.Nest Or enGenericTreeStructureEditCommandTypes.Edit
                AddHandler Me.buTreeRight.Click, AddressOf command_Click

                ' Each Insert(0) pushes earlier ones right, so the final order is Add, Tools,
                ' Down, Up, Left, Right, then any passed items.
                Me.Items.Insert(0, Me.buTreeRight)
                Me.Items.Insert(0, Me.buTreeLeft)
                Me.Items.Insert(0, Me.buTreeUp)
                Me.Items.Insert(0, Me.buTreeDown)
                Me.Items.Insert(0, Me.buTreeTools)
                Me.Items.Insert(0, Me.buTreeAdd)

                ' Layout is resumed without an immediate pass and then run once explicitly through
                ' PerformLayout.
                .ResumeLayout(False)
            .PerformLayout()
        End With
    End Sub
#End Region

#Region " Individual Component declaration "
        ''' <summary>
        ''' Created in InitializeMoreComponent; buTreeAdd and buTreeTools are also used by the
        ''' layout setters to clear their drop-downs.
        ''' </summary>
        Private buTreeAdd As System.Windows.Forms.ToolStripDropDownButton
        Private buTreeTools As System.Windows.Forms.ToolStripDropDownButton
        Private buTreeDown As System.Windows.Forms.ToolStripButton
        Private buTreeUp As System.Windows.Forms.ToolStripButton
        Private buTreeLeft As System.Windows.Forms.ToolStripButton
        Private buTreeRight As System.Windows.Forms.ToolStripButton
#End Region

    End Class

End Namespace
