' A dockable list window that loads the rows of a configured table through a DataObjectFactory,
' shows them in the grdMan list control, and routes new, open, delete, action and view-mode
' commands. Loading runs in order: Load, then proInit (factory, DataSet, context menu, image
' lists), then Sync. Sync reads its options from the ExtraParameters dictionary, binds the grid
' layout and fills ConsumerDataSource with a "MAN.Sync<table>" command. Each stage raises events
' kept in the component's Events list, and most are paired with an extender delegate that runs
' after the ordinary handlers. Toolbar, menu and context-menu clicks all pass through
' ExecuteCommand, which the form handles itself. Application "Reload" requests and user
' configuration changes are subscribed in Load and released in FormClosing.
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Numerics
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Strings
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Maps
Imports Jallavik.Framework.UI.List
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core.UI.ToolTips
Imports Jallavik.Framework.UI.Renderers
Imports Jallavik.Macchine.Core.Resources
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Menu.enEditMenuState
Imports Jallavik.Framework.Users.Events
Namespace WinManager.Forms

    ''' <summary>
    ''' The form implements the factory-consumer state contract, the edit-menu contract and title
    ''' styling. Many state members return fixed values and are Overridable, so derived windows can
    ''' give them meaning. What gets loaded is decided by the table names, the extra parameters and
    ''' the key.
    ''' </summary>
    Public Class frmMan
        Inherits DockContent
        Implements IFactoryConsumerState
        Implements IFactoryConsumer
        Implements ISupportsEditExtended
        Implements IAppWinStyle

        ''' <summary>
        ''' Created on first need by proInit or by the blob loader, whichever runs first, from
        ''' FactoryConfiguration and FactoryDataPath. It is then reused for every Sync, delete and
        ''' blob fill.
        ''' </summary>
        Protected factory As DataObjectFactory = Nothing

        ' Istanza a livello di Form di gestore dei TIP
        Private tipProvider As clToolTipProvider

        ''' <summary>
        ''' Icon libraries for each size, fetched once in proInit. The view commands assign them to
        ''' the grid: 16 for List, 24 for Details and the initial small list, 32 for LargeIcon, and
        ''' 48 for Tile and the initial large list.
        ''' </summary>
        Private il16 As ImageList = Nothing
        Private il24 As ImageList = Nothing
        Private il32 As ImageList = Nothing
        Private il48 As ImageList = Nothing

        ''' <summary>
        ''' Arranges the child controls, then applies the default font and theme and builds the
        ''' tooltip provider.
        ''' </summary>
        Public Sub New()
            InitializeComponent()


            ' Z-order decides docking order. WinForms lays out docked controls from the highest
            ' index down, so barFile (3) is placed first, then barMain and panTitolo, and grdMan
            ' at index 0 takes the space that is left. Changing these indices changes which bar
            ' sits outermost.
            Me.Controls.SetChildIndex(grdMan, 0)

            Me.Controls.SetChildIndex(panTitolo, 1)
            Me.Controls.SetChildIndex(barMain, 2)
            Me.Controls.SetChildIndex(barFile, 3)

            ' Keeps barFile icons at 16 pixels, whatever size the images on its items are.
            barFile.ImageScalingSize = New Size(16, 16)
            ' In the designer, no font fix, theme or user configuration is touched.
            If Not BaseApp.DesignMode Then

                BaseApp.FixDefaultFont(Controls)
                ' A theme manager is optional; without one the form keeps its designer look.
                If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

                If tipProvider Is Nothing Then
                    ' The user's saved verbosity is read as text under this configuration key.
                    ' CurrentUser_ChangingConfiguration watches the same key to update the
                    ' provider while the window is open.
                    Dim sTipVerbosity As String = clUtente.CurrentUser.Configurazione("CEM48D.View.TipVerbosity")
                    tipProvider = New clToolTipProvider(ConsumerDataSource)
                    ' The LoadingBlob handler lets the provider ask this form to load a missing
                    ' fraBLOB row before a tip is shown. The grid then uses the provider's tooltip
                    ' instance instead of its default one.
                    AddHandler tipProvider.LoadingBlob, AddressOf Me.tipProvider_LoadingBlob
                    grdMan.CustomToolTip = tipProvider.GetToolTipInstance
                    ' Only a numeric value from 0 to 3 is applied. "2" sets verbosity 2, while
                    ' "5", "-1" or a non-numeric string leave the provider's own default in place.
                    If IsNumeric(sTipVerbosity) Then
                        Dim iTipVerbosity As Integer = CInt(sTipVerbosity)
                        If iTipVerbosity >= 0 AndAlso iTipVerbosity <= 3 Then
                            tipProvider.TipVerbosity = iTipVerbosity
                        End If
                    End If
                End If
            End If

        End Sub

#Region " Events "

        ''' <summary>
        ''' Evento sollevato subito dopo che è stato aggiunto un nuovo elemento all'oggetto.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="DataObjects.Library.Events.FactoryConsumerCancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterNewItem
            AddHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                ' Handlers are stored in the component's Events list under the event's string key.
                ' The first subscriber is registered with AddHandler. Later subscribers are merged
                ' with Delegate.Combine and written back under the same key, so the list holds one
                ' multicast delegate per event. Every event below repeats this pattern.
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eAfterNewItem", value)
                Else
                    Events("eAfterNewItem") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers Is Nothing Then
                    ' With no stored delegate there is nothing to remove, so the list call changes
                    ' nothing. Otherwise Delegate.Remove drops the last matching subscription, and
                    ' once the final handler is gone it may leave Nothing under the key.
                    Events.RemoveHandler("eAfterNewItem", value)
                Else
                    Events("eAfterNewItem") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerCancelEventArgs)
                ' Ordinary subscribers run first, then the delegate assigned through
                ' eAfterNewItemExtender. Both receive the same args object, so either can set
                ' Cancel, and the extender sees what the earlier handlers chose.
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eAfterNewItemExtender IsNot Nothing Then
                    eAfterNewItemExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Returns True to let the caller continue. The event is raised only when an ordinary
        ''' handler is registered, so an extender on its own is not invoked through this path. When
        ''' handlers exist, the result is the negation of the final Cancel value.
        ''' </summary>
        Friend Function OnAfterNewItem(row As DataRow) As Boolean
            If Not Events("eAfterNewItem") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        ''' <summary>
        ''' Overload without a row. NewItem calls it after the editing form closes with OK, because
        ''' the new row is not available to this form.
        ''' </summary>
        Friend Function OnAfterNewItem() As Boolean
            If Not Events("eAfterNewItem") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs()
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleAfterNewItemExtender As EventHandler(Of FactoryConsumerCancelEventArgs) = Nothing
        ''' <summary>
        ''' A single delegate slot, not a list: assigning replaces any earlier extender. The getter
        ''' is Protected, so only this class and derived forms can read it, while any caller can set
        ''' it.
        ''' </summary>
        Public Overridable Property eAfterNewItemExtender() As EventHandler(Of FactoryConsumerCancelEventArgs)
            Protected Get
                Return deleAfterNewItemExtender
            End Get
            Set(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
                deleAfterNewItemExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato dopo che la sincronizzazione è stata eseguita.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="DataObjects.Library.Events.FactoryConsumerCancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterSync
            AddHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eAfterSync", value)
                Else
                    Events("eAfterSync") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eAfterSync", value)
                Else
                    Events("eAfterSync") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerCancelEventArgs)
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eAfterSyncExtender IsNot Nothing Then
                    eAfterSyncExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Friend Function OnAfterSync(row As DataRow) As Boolean
            If Not Events("eAfterSync") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        ''' <summary>
        ''' Called as the last step of Sync, and its result becomes Sync's return value. A handler
        ''' that cancels therefore makes Sync report failure even after the data was filled.
        ''' </summary>
        Friend Function OnAfterSync() As Boolean
            If Not Events("eAfterSync") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs()
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleAfterSyncExtender As EventHandler(Of FactoryConsumerCancelEventArgs) = Nothing
        Public Overridable Property eAfterSyncExtender() As EventHandler(Of FactoryConsumerCancelEventArgs)
            Protected Get
                Return deleAfterSyncExtender
            End Get
            Set(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
                deleAfterSyncExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato subito dopo che l'elemento è stato aggiornato.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="DataObjects.Library.Events.FactoryConsumerCancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterUpdate
            AddHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eAfterUpdate", value)
                Else
                    Events("eAfterUpdate") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eAfterUpdate", value)
                Else
                    Events("eAfterUpdate") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerCancelEventArgs)
                Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eAfterUpdateExtender IsNot Nothing Then
                    eAfterUpdateExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Friend Function OnAfterUpdate(row As DataRow) As Boolean
            If Not Events("eAfterUpdate") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Friend Function OnAfterUpdate() As Boolean
            If Not Events("eAfterUpdate") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs()
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleAfterUpdateExtender As EventHandler(Of FactoryConsumerCancelEventArgs) = Nothing
        Public Overridable Property eAfterUpdateExtender() As EventHandler(Of FactoryConsumerCancelEventArgs)
            Protected Get
                Return deleAfterUpdateExtender
            End Get
            Set(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
                deleAfterUpdateExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato prima che il nuovo elemento sia aggiunto ed è l'informazione elementare 
        ''' per poter prevenire la creazione (tramite il parametro Cancel = True).
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="System.ComponentModel.CancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IFactoryConsumerState.eBeforeNewItem
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eBeforeNewItem", value)
                Else
                    Events("eBeforeNewItem") = CType([Delegate].Combine(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eBeforeNewItem", value)
                Else
                    Events("eBeforeNewItem") = CType([Delegate].Remove(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eBeforeNewItemExtender IsNot Nothing Then
                    eBeforeNewItemExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' First step of NewItem. A handler that sets Cancel stops the editing form from opening,
        ''' and NewItem returns False.
        ''' </summary>
        Friend Function OnBeforeNewItem() As Boolean
            If Not Events("eBeforeNewItem") Is Nothing Then
                Dim e As New CancelEventArgs()
                RaiseEvent eBeforeNewItem(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleBeforeNewItemExtender As EventHandler(Of CancelEventArgs) = Nothing
        Public Overridable Property eBeforeNewItemExtender() As EventHandler(Of CancelEventArgs)
            Protected Get
                Return deleBeforeNewItemExtender
            End Get
            Set(ByVal value As EventHandler(Of CancelEventArgs))
                deleBeforeNewItemExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato prima che l'oggetto venga re-inizializzato dopo essere 
        ''' stato già sincronizzato.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="System.ComponentModel.CancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IFactoryConsumerState.eBeforeSync
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eBeforeSync", value)
                Else
                    Events("eBeforeSync") = CType([Delegate].Combine(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eBeforeSync", value)
                Else
                    Events("eBeforeSync") = CType([Delegate].Remove(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eBeforeSyncExtender IsNot Nothing Then
                    eBeforeSyncExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Checked in Sync after the ADMIN flags are read. Cancelling skips layout binding and the
        ''' data fill, but the title is still refreshed and eAfterSync is still raised.
        ''' </summary>
        Friend Function OnBeforeSync() As Boolean
            If Not Events("eBeforeSync") Is Nothing Then
                Dim e As New CancelEventArgs()
                RaiseEvent eBeforeSync(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleBeforeSyncExtender As EventHandler(Of CancelEventArgs) = Nothing
        Public Overridable Property eBeforeSyncExtender() As EventHandler(Of CancelEventArgs)
            Protected Get
                Return deleBeforeSyncExtender
            End Get
            Set(ByVal value As EventHandler(Of CancelEventArgs))
                deleBeforeSyncExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato prima che l'elemento sia modificato. Il parametro Cancel permette 
        ''' di annullare l'operazione.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="System.ComponentModel.CancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IFactoryConsumerState.eBeforeUpdate
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eBeforeUpdate", value)
                Else
                    Events("eBeforeUpdate") = CType([Delegate].Combine(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eBeforeUpdate", value)
                Else
                    Events("eBeforeUpdate") = CType([Delegate].Remove(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eBeforeUpdateExtender IsNot Nothing Then
                    eBeforeUpdateExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Friend Function OnBeforeUpdate() As Boolean
            If Not Events("eBeforeUpdate") Is Nothing Then
                Dim e As New CancelEventArgs()
                RaiseEvent eBeforeUpdate(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleBeforeUpdateExtender As EventHandler(Of CancelEventArgs) = Nothing
        Public Overridable Property eBeforeUpdateExtender() As EventHandler(Of CancelEventArgs)
            Protected Get
                Return deleBeforeUpdateExtender
            End Get
            Set(ByVal value As EventHandler(Of CancelEventArgs))
                deleBeforeUpdateExtender = value
            End Set
        End Property


        ''' <summary>
        ''' Evento sollevato prima che l'inizializzazione del form venga effettuata.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="System.ComponentModel.CancelEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eInitExternal As EventHandler(Of CancelEventArgs) Implements IFactoryConsumerState.eInitExternal
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eInitExternal"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eInitExternal", value)
                Else
                    Events("eInitExternal") = CType([Delegate].Combine(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eInitExternal"), EventHandler(Of CancelEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eInitExternal", value)
                Else
                    Events("eInitExternal") = CType([Delegate].Remove(handlers, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim handlers As EventHandler(Of CancelEventArgs) = CType(Events("eInitExternal"), EventHandler(Of CancelEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eInitExternalExtender IsNot Nothing Then
                    eInitExternalExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Checked in proInit after the factory and DataSet exist. Cancelling leaves IsInit False,
        ''' so Load skips Sync and disables the controls; a later proInit call would run the whole
        ''' setup again.
        ''' </summary>
        Friend Function OnInitExternal() As Boolean
            If Not Events("eInitExternal") Is Nothing Then
                Dim e As New CancelEventArgs()
                RaiseEvent eInitExternal(Me, e)
                Return Not e.Cancel
            End If
            Return True
        End Function

        Private deleInitExternalExtender As EventHandler(Of CancelEventArgs) = Nothing
        Public Overridable Property eInitExternalExtender() As EventHandler(Of CancelEventArgs)
            Protected Get
                Return deleInitExternalExtender
            End Get
            Set(ByVal value As EventHandler(Of CancelEventArgs))
                deleInitExternalExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato prima che l'operazione di sincronizzazione sia eseguita.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="DataObjects.Library.Events.FactoryConsumerOperationEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eSync
            AddHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eSync", value)
                Else
                    Events("eSync") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eSync", value)
                Else
                    Events("eSync") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerOperationEventArgs)
                Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eSyncExtender IsNot Nothing Then
                    eSyncExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Raised inside Sync just before obj.Fill, with the prepared command and data object, so
        ''' handlers can adjust command parameters before the query runs. Nothing is returned here,
        ''' and the fill always follows.
        ''' </summary>
        Friend Sub OnSync(ByRef command As Global.Jallavik.DataObjects.Library.DataObjectCommand, ByRef oggetto As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
            If Not Events("eSync") Is Nothing Then
                RaiseEvent eSync(Me, New FactoryConsumerOperationEventArgs(command, oggetto))
            End If
        End Sub

        Private deleSyncExtender As EventHandler(Of FactoryConsumerOperationEventArgs) = Nothing
        Public Overridable Property eSyncExtender() As EventHandler(Of FactoryConsumerOperationEventArgs)
            Protected Get
                Return deleSyncExtender
            End Get
            Set(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
                deleSyncExtender = value
            End Set
        End Property

        ''' <summary>
        ''' Evento sollevato prima che l'operazione di aggiornamento sia eseguita.
        ''' </summary>
        ''' <remarks>Questo evento è utilizzato in Delega.  L'utilizzo diretto di questo evento non è
        ''' sufficiente per sfruttare tutte le potenzialità del Framework.</remarks>
        ''' <eventdelegateparams cref="DataObjects.Library.Events.FactoryConsumerOperationEventArgs"></eventdelegateparams>
        Public Shadows Custom Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eUpdate
            AddHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If handlers Is Nothing Then
                    Events.AddHandler("eUpdate", value)
                Else
                    Events("eUpdate") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If handlers Is Nothing Then
                    Events.RemoveHandler("eUpdate", value)
                Else
                    Events("eUpdate") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerOperationEventArgs)
                Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
                If eUpdateExtender IsNot Nothing Then
                    eUpdateExtender.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Same shape as OnSync for the update operation. The args wrap the command and the data
        ''' object passed in.
        ''' </summary>
        Friend Sub OnUpdate(ByRef command As Global.Jallavik.DataObjects.Library.DataObjectCommand, ByRef oggetto As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
            If Not Events("eUpdate") Is Nothing Then
                RaiseEvent eUpdate(Me, New FactoryConsumerOperationEventArgs(command, oggetto))
            End If
        End Sub

        Private deleUpdateExtender As EventHandler(Of FactoryConsumerOperationEventArgs) = Nothing
        Public Overridable Property eUpdateExtender() As EventHandler(Of FactoryConsumerOperationEventArgs)
            Protected Get
                Return deleUpdateExtender
            End Get
            Set(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
                deleUpdateExtender = value
            End Set
        End Property


        ''' <summary>
        ''' Nell'evento OnExecuteCommand, la gestione interna dell'oggetto gestisce alcuni comandi 
        ''' quali Add, Delete, Save, Print, Sort.
        ''' </summary>
        ''' <param name="sender">Sorgente dell'evento.</param>
        ''' <param name="sName">Nome del controllo che ha generato la richiesta.</param>
        ''' <returns>TRUE se la richiesta è stata accettata e gestita.</returns>
        ''' <remarks>L'utilizzo di questo evento è sconsigliato, si raccomanda di utilizzare
        ''' il metodo OnExecuteCommand esposto.
        ''' </remarks>
        Public Custom Event ExecuteCommand As EventHandler(Of CancelEventArgs(Of String))
            AddHandler(value As EventHandler(Of CancelEventArgs(Of String)))
                Dim handlers As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ExecuteCommand"), EventHandler(Of CancelEventArgs(Of String)))
                If handlers Is Nothing Then
                    Events.AddHandler("ExecuteCommand", value)
                Else
                    Events("ExecuteCommand") = CType([Delegate].Combine(handlers, value), EventHandler(Of CancelEventArgs(Of String)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of String)))
                Dim handlers As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ExecuteCommand"), EventHandler(Of CancelEventArgs(Of String)))
                If handlers Is Nothing Then
                    Events.RemoveHandler("ExecuteCommand", value)
                Else
                    Events("ExecuteCommand") = CType([Delegate].Remove(handlers, value), EventHandler(Of CancelEventArgs(Of String)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of String))
                Dim handlers As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ExecuteCommand"), EventHandler(Of CancelEventArgs(Of String)))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Returns False when no handler is subscribed. This form subscribes to its own
        ''' ExecuteCommand through a Handles clause, so the result is the negation of Cancel as left
        ''' by frmMan_ExecuteCommand and any other subscriber. This event has no extender slot.
        ''' </summary>
        Protected Function OnExecuteCommand(sender As Object, sName As String) As Boolean
            Dim boOK As Boolean = False
            If Not Events("ExecuteCommand") Is Nothing Then
                Dim e As New CancelEventArgs(Of String)(sName)
                RaiseEvent ExecuteCommand(sender, e)
                boOK = Not e.Cancel
            End If
            Return boOK
        End Function

#End Region

#Region " IFactoryConsumerState Members "

        ''' <summary>
        ''' IsDel, IsBound, isModi and isNew always report False, and isSync always reports True.
        ''' Their setters discard the value, and derived forms override them to report real state.
        ''' </summary>
        Public Overridable ReadOnly Property IsDel() As Boolean Implements IFactoryConsumerState.IsDel
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Set to True by proInit once setup completes. Sync and proDelete do nothing while it is
        ''' False.
        ''' </summary>
        Private boInit As Boolean = False
        Public Overridable Property IsInit() As Boolean Implements IFactoryConsumerState.IsInit
            Get
                Return boInit
            End Get
            Set(ByVal value As Boolean)
                boInit = value
            End Set
        End Property

        Public Overridable Property IsBound() As Boolean Implements IFactoryConsumerState.IsBound
            Get
                Return False
            End Get
            Protected Set(ByVal value As Boolean)
            End Set
        End Property

        Public Overridable ReadOnly Property isModi() As Boolean Implements IFactoryConsumerState.isModi
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The delegate is accepted and discarded, as isModi never changes in this form.
        ''' </summary>
        Public WriteOnly Property IsModiChangedDelegate As EventHandler(Of EventArgs) Implements IFactoryConsumerState.IsModiChangedDelegate
            Set(value As EventHandler(Of EventArgs))

            End Set
        End Property

        Public Overridable Property isNew() As Boolean Implements IFactoryConsumerState.isNew
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        Public Overridable Property isSync() As Boolean Implements IFactoryConsumerState.isSync
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Opens the form-manager editor for a new row of the child table, or of the main table
        ''' when no child table is set. The ExtraParameters dictionary is passed along and may be
        ''' Nothing. Only an OK result raises eAfterNewItem and sends a reload through the form
        ''' manager. Returns False when cancelled, when Open fails, or when the dialog closes with
        ''' any other result.
        ''' </summary>
        Public Overridable Function NewItem() As Boolean Implements IFactoryConsumerState.NewItem
            Dim boOK As Boolean = False
            If OnBeforeNewItem() Then
                Dim sChildTable As String = If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)

                Dim e As New OpenProFormConsumerEventArgs(sChildTable, dicExtraParameters)
                If Framework.UI.FormManager.FormManager.Current.Open(e) Then
                    If e.FormResult = System.Windows.Forms.DialogResult.OK Then
                        boOK = OnAfterNewItem()
                        Framework.UI.FormManager.FormManager.Current.OnReload(e)
                    End If
                End If

            End If
            Return boOK
        End Function

        ''' <summary>
        ''' Idempotent. The first successful call creates the factory and DataSet if missing, raises
        ''' eInitExternal, builds the context menu and image lists, and sets IsInit. Later calls
        ''' skip straight to returning True. The factory and DataSet are kept even when
        ''' eInitExternal cancels.
        ''' </summary>
        Protected Overridable Function proInit() As Boolean Implements IFactoryConsumerState.proInit
            If Not IsInit Then
                If factory Is Nothing Then
                    factory = New DataObjectFactory(FactoryConfiguration, FactoryDataPath)
                End If

                If ConsumerDataSource Is Nothing Then ConsumerDataSource = New DataSet

                If OnInitExternal() Then
                    Dim ctxMen As ContextMenuStrip = Nothing
                    ' The context menu is built from the named layout with cmd_Click passed as the
                    ' click handler. Items wired that way reach frmMan_ExecuteCommand by their
                    ' Name, for example "mnuAdd". An empty GridMenuLayout leaves the grid without
                    ' a context menu.
                    If Not String.IsNullOrEmpty(GridMenuLayout) Then
                        ctxMen = clContextMenuManager.CreateStrip(GridMenuLayout, AddressOf cmd_Click, Me)
                    End If

                    ' Images setup
                    If il16 Is Nothing Then il16 = absIconManager.Current.Library(enIconSize.Size16x16)
                    If il24 Is Nothing Then il24 = absIconManager.Current.Library(enIconSize.Size24x24)
                    If il32 Is Nothing Then il32 = absIconManager.Current.Library(enIconSize.Size32x32)
                    If il48 Is Nothing Then il48 = absIconManager.Current.Library(enIconSize.Size48x48)
                    ' Initial image lists are 24-pixel small icons and 48-pixel large icons.
                    ' frmMan_ExecuteCommand replaces them when the view mode changes.
                    grdMan.SmallImageList = il24
                    grdMan.LargeImageList = il48

                    grdMan.ColumnCheckVisible = False
                    grdMan.ColumnIconVisible = True
                    grdMan.ColumnRadioVisible = False
                    grdMan.ContextMenuStrip = ctxMen

                Else
                    ' IsInit is still False at this point, so False is returned and the flag stays
                    ' unset.
                    Return IsInit
                End If
            End If


            IsInit = True
            Return IsInit


        End Function

        Protected Overridable Function proBindControls() As Boolean Implements IFactoryConsumerState.proBindControls
            Return False
        End Function

        ''' <summary>
        ''' Reloads the window from its parameters. It reads the display and permission options,
        ''' binds the grid layout, builds a "MAN.Sync&lt;table&gt;" command keyed by the parent GUID
        ''' and fills ConsumerDataSource. Before proInit has succeeded it does nothing and returns
        ''' False. Load and OnReload call it, and its result comes from eAfterSync.
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IFactoryConsumerState.Sync
            Dim blnOK As Boolean = False


            If Me.IsInit Then
                ' The Action button is hidden on every sync. frmMan_GettingISupportsEditState
                ' shows it again when ActionVisible is True.
                tbrAction.Visible = False


                ' MEMBER chooses which DataSet table the grid shows. When it is absent, the
                ' fallback below picks the child table, then the main table.
                If Me("MEMBER") IsNot Nothing Then
                    GridDataMember = Me("MEMBER").ToString
                Else
                    GridDataMember = String.Empty
                End If


                If Me("ORDER") IsNot Nothing Then
                    GridDataOrder = Me("ORDER").ToString
                Else
                    GridDataOrder = String.Empty
                End If

                ' Each ADMIN parameter switches an edit permission, and a missing key means
                ' allowed. Values are converted with CBool, so they must be Boolean-compatible.
                ' For example, ADMIN.DEL = False makes CanDelete report False even when a row is
                ' selected.
                If Me("ADMIN.CLO") IsNot Nothing Then
                    Me.CanCopy = CBool(Me("ADMIN.CLO"))
                Else
                    Me.CanCopy = True
                End If

                If Me("ADMIN.DEL") IsNot Nothing Then
                    Me.CanDelete = CBool(Me("ADMIN.DEL"))
                Else
                    Me.CanDelete = True
                End If

                ' The New permission drives the toolbar button, the File menu item and the context
                ' item "mnuAdd" together, so all three stay in step.
                If Me("ADMIN.NEW") IsNot Nothing Then
                    tbrNew.Enabled = CBool(Me("ADMIN.NEW"))
                    mnuFileNew.Enabled = tbrNew.Enabled
                    If grdMan.ContextMenuStrip IsNot Nothing AndAlso grdMan.ContextMenuStrip.Items.ContainsKey("mnuAdd") Then grdMan.ContextMenuStrip.Items("mnuAdd").Enabled = tbrNew.Enabled
                Else
                    tbrNew.Enabled = True
                    mnuFileNew.Enabled = True
                    If grdMan.ContextMenuStrip IsNot Nothing AndAlso grdMan.ContextMenuStrip.Items.ContainsKey("mnuAdd") Then grdMan.ContextMenuStrip.Items("mnuAdd").Enabled = True
                End If


                If Me("ADMIN.PRO") IsNot Nothing Then
                    Me.CanShowProperties = CBool(Me("ADMIN.PRO"))
                Else
                    Me.CanShowProperties = True
                End If

                If Me("ADMIN.MOV") IsNot Nothing Then
                    Me.CanCut = CBool(Me("ADMIN.MOV"))
                Else
                    Me.CanCut = True
                End If


                If Me.OnBeforeSync() Then
                    ' Example: with no MEMBER, child table "OrderLines" and main table "Orders",
                    ' the grid shows "OrderLines". With no child table it shows "Orders".
                    If String.IsNullOrEmpty(GridDataMember) Then GridDataMember = DataMemberChildTable
                    If String.IsNullOrEmpty(GridDataMember) Then GridDataMember = DataMemberTable
                    grdMan.ColumnCheckVisible = False
                    grdMan.ColumnIconVisible = True
                    grdMan.ColumnRadioVisible = False

                    ' Setting GridTableLayout loads the "<member in upper case>.MAN" layout and
                    ' binds the grid to ConsumerDataSource before the fill below. For
                    ' GridDataMember "OrderLines" the layout name is "ORDERLINES.MAN".
                    GridTableLayout = GridDataMember

                    ' The data object is created for the main table even when the grid shows the
                    ' child table. The command names both tables.
                    Dim obj As IDataObject(Of DataSet) = factory.Create(Of DataSet)(DataMemberTable)
                    ' The key is reset on every sync. GUIDP and GUIDF both mark it as a parent
                    ' key, and when both are present GUIDF is read last and wins. With neither,
                    ' KeyValue stays Nothing and KeyType stays Unknown.
                    KeyValue = Nothing
                    KeyType = enKeyType.Unknown
                    If Me("GUIDP") IsNot Nothing Then
                        KeyValue = CType(Me("GUIDP"), Guid)
                        KeyType = enKeyType.Parent
                    End If
                    If Me("GUIDF") IsNot Nothing Then
                        KeyValue = CType(Me("GUIDF"), Guid)
                        KeyType = enKeyType.Parent
                    End If

                    ' The command name is built from the main table: DataMemberTable "Orders"
                    ' gives "MAN.SyncOrders".
                    Dim procedure As String = String.Format("MAN.Sync{0}", DataMemberTable)
                    Using cmd As DataObjectCommand = New DataObjectCommand(procedure, KeyValue, New String() {DataMemberTable, DataMemberChildTable})

                        ' ClearBeforeFill is requested on the default load parameters and on each
                        ' named table's parameters; blank table names are skipped. The blob loader
                        ' uses the opposite setting to keep its rows.
                        cmd.LoadParameters().ClearBeforeFill = True
                        If Not String.IsNullOrEmpty(DataMemberTable) Then
                            cmd.LoadParameters(DataMemberTable).ClearBeforeFill = True
                        End If
                        If Not String.IsNullOrEmpty(DataMemberChildTable) Then
                            cmd.LoadParameters(DataMemberChildTable).ClearBeforeFill = True
                        End If
                        cmd.KeyType = KeyType
                        ' eSync handlers run here with the finished command, then Fill executes it
                        ' into ConsumerDataSource. The Using block disposes the command even if
                        ' Fill throws.
                        OnSync(cmd, obj)
                        obj.Fill(ConsumerDataSource, cmd)
                    End Using
                End If

                grdMan.BorderStyle = BorderStyle.None

                ' The title is refreshed whether or not eBeforeSync was cancelled.
                proUpdateTitle()
                blnOK = OnAfterSync()
            End If
            Return blnOK
        End Function

        Public Overridable Function UpdateItem() As Boolean Implements IFactoryConsumerState.UpdateItem
            Return True
        End Function

#End Region


#Region " IFactoryConsumer Members "
        ''' <summary>
        ''' FactoryConfiguration and FactoryDataPath return empty strings here; derived windows
        ''' override them. They are read only when the factory is first created, so later changes do
        ''' not affect an existing factory.
        ''' </summary>
        Protected Overridable ReadOnly Property FactoryConfiguration() As String Implements IFactoryConsumer.FactoryConfiguration
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Optional detail table. When set, it is the table that is opened, deleted and shown by
        ''' default; when empty, DataMemberTable is used instead.
        ''' </summary>
        Private sDataMemberChildTable As String = String.Empty
        Public Overridable Property DataMemberChildTable() As String
            Set(ByVal value As String)
                sDataMemberChildTable = value
            End Set
            Get
                Return sDataMemberChildTable
            End Get
        End Property

        ''' <summary>
        ''' Main table name. Load skips initialization entirely when it is empty, and it is used in
        ''' the sync command name and the persist string.
        ''' </summary>
        Private sDataMemberTable As String = String.Empty
        Public Overridable Property DataMemberTable() As String
            Get
                Return sDataMemberTable
            End Get
            Set(ByVal Value As String)
                sDataMemberTable = Value
            End Set
        End Property
        ''' <summary>
        ''' The explicit interface implementation returns the backing field directly. An override of
        ''' DataMemberTable in a derived form is therefore not seen through IFactoryConsumer.
        ''' </summary>
        Private ReadOnly Property IFactoryConsumer_DataMemberTable() As String Implements IFactoryConsumer.DataMemberTable
            Get
                Return sDataMemberTable
            End Get
        End Property

        Protected Overridable ReadOnly Property FactoryDataPath() As String Implements IFactoryConsumer.FactoryDataPath
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Created by proInit when still Nothing, and filled by Sync and the blob loader. The
        ''' setter is Protected, so only this class and derived forms can replace the DataSet.
        ''' </summary>
        Private dsConsumerDataSource As DataSet = Nothing
        Public Property ConsumerDataSource() As DataSet Implements IFactoryConsumer.ConsumerDataSource
            Get
                Return dsConsumerDataSource
            End Get
            Protected Set(ByVal value As DataSet)
                dsConsumerDataSource = value
            End Set
        End Property

        ''' <summary>
        ''' Set by Sync from the GUIDP or GUIDF parameter and reset to Nothing on each sync. It is
        ''' passed to the sync command as its key.
        ''' </summary>
        Private objKeyValue As Object = Nothing
        Public Property KeyValue() As Object
            Get
                Return objKeyValue
            End Get
            Set(ByVal value As Object)
                objKeyValue = value
            End Set
        End Property

        Private byKeyType As enKeyType = enKeyType.Unknown
        Public Property KeyType() As enKeyType
            Get
                Return byKeyType
            End Get
            Set(ByVal value As enKeyType)
                byKeyType = value
            End Set
        End Property

        ''' <summary>
        ''' The text form of KeyValue, or an empty string when there is no key.
        ''' </summary>
        Public Overridable ReadOnly Property CI() As String
            Get
                If Not KeyValue Is Nothing Then
                    Return KeyValue.ToString
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Passes through the grid's selected GUID. ShowProperties treats Guid.Empty as no
        ''' selection.
        ''' </summary>
        Public Overridable ReadOnly Property SelectedGUID() As Object
            Get
                Return grdMan.SelectedGUID
            End Get
        End Property

        'Per evitare la propagazione dello stato di editing sul controllo 
        'ad eventuali elementi di dipendenza del controllo stesso da manager 
        'gerarchici che agiscono nella pagina.

        'Se si lavora in Mdi questa Proprietà è inutile
        '(sempre Vera: EnableControls = True)

        Private boEnableControls As Boolean = True
        ''' <summary>
        ''' Only a real change walks the controls, so setting the same value again does nothing.
        ''' Load sets it to False when initialization or sync fails; priLoopEnable decides which
        ''' controls are affected.
        ''' </summary>
        Public Overridable Property EnableControls() As Boolean
            Get
                Return boEnableControls
            End Get
            Set(ByVal Value As Boolean)
                If Value <> boEnableControls Then
                    boEnableControls = Value
                    For Each CTRL As Control In Controls
                        priLoopEnable(CTRL)
                    Next
                End If
            End Set
        End Property

        Private sGridDataMember As String = String.Empty
        Public Overridable Property GridDataMember() As String
            Get
                Return sGridDataMember
            End Get
            Set(ByVal value As String)
                sGridDataMember = value
            End Set
        End Property

        Private sGridDataFilter As String = String.Empty
        Public Overridable Property GridDataFilter() As String
            Get
                Return sGridDataFilter
            End Get
            Set(ByVal value As String)
                sGridDataFilter = value
            End Set
        End Property

        Private sGridDataOrder As String = String.Empty
        Public Overridable Property GridDataOrder() As String
            Get
                Return sGridDataOrder
            End Get
            Set(ByVal value As String)
                sGridDataOrder = value
            End Set
        End Property

        Private sGridTableLayout As String = String.Empty
        ''' <summary>
        ''' Normalises the name to upper case with a ".MAN" suffix unless it already ends with
        ''' ".MAN", so "orders" becomes "ORDERS.MAN". A new name clears the grid layout and data
        ''' source, then loads the layout. Only when the load succeeds is the name stored and the
        ''' grid rebound to GridDataMember. Filter and sort are applied again on every assignment,
        ''' even when the layout has not changed.
        ''' </summary>
        Public Overridable Property GridTableLayout() As String
            Get
                Return sGridTableLayout
            End Get
            Set(ByVal value As String)
                If Not value.EndsWith(".MAN") Then
                    value = String.Concat(value.ToUpperInvariant, ".MAN")
                End If
                If sGridTableLayout <> value Then

                    grdMan.CleanLayout(False)
                    grdMan.SetDataSource(Nothing, String.Empty)
                    If grdMan.LoadLayout(value, False) Then
                        sGridTableLayout = value
                        grdMan.SetDataSource(ConsumerDataSource, GridDataMember)
                    End If
                End If

                If GridDataFilter <> grdMan.BindingSourceFilter Then
                    grdMan.BindingSourceFilter = GridDataFilter
                End If

                If GridDataOrder <> grdMan.BindingSourceInstance.Sort Then
                    grdMan.BindingSourceInstance.Sort = GridDataOrder
                End If
            End Set
        End Property

        ''' <summary>
        ''' Default context-menu layout name. Derived forms can set another name, or an empty string
        ''' to drop the menu. Only proInit reads it.
        ''' </summary>
        Private sGridMenuLayout As String = "GEN.MAN.EDIT"
        Public Overridable Property GridMenuLayout() As String
            Get
                Return sGridMenuLayout
            End Get
            Protected Set(ByVal Value As String)
                sGridMenuLayout = Value
            End Set
        End Property

        ''' <summary>
        ''' Store behind the default indexer, so Me("KEY") reads ExtraParameters. It is created on
        ''' first assignment and is also passed to the new-item form in NewItem.
        ''' </summary>
        Private dicExtraParameters As Generic.Dictionary(Of String, Object) = Nothing
        ''' <summary>
        ''' Espone il parametro a visibilita pubblica
        ''' </summary>
        ''' <value>Ogni oggetto parametro supportato</value>
        ''' <returns>Ogni oggetto parametro supportato</returns>
        <Browsable(False), _
        Localizable(False), _
        DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Default Public Overridable Property ExtraParameters(sKey As String) As Object
            Get
                ' A missing key, an empty store or no store at all yields Nothing. Sync relies on
                ' this to apply its defaults.
                Dim oValue As Object = Nothing
                If dicExtraParameters IsNot Nothing Then
                    If dicExtraParameters.Count > 0 Then
                        If Not dicExtraParameters.TryGetValue(sKey, oValue) Then oValue = Nothing
                    End If
                End If
                Return oValue
            End Get
            Set(ByVal value As Object)
                ' An empty or Nothing key together with a Nothing value clears every parameter and
                ' drops the dictionary. Any other pair is added or overwritten, so a repeated key
                ' keeps the last value. A Nothing key with a value makes the Dictionary throw
                ' ArgumentNullException.
                If String.IsNullOrEmpty(sKey) And value Is Nothing Then
                    If dicExtraParameters IsNot Nothing Then
                        dicExtraParameters.Clear()
                        dicExtraParameters = Nothing
                    End If
                Else
                    If dicExtraParameters Is Nothing Then
                        dicExtraParameters = New Generic.Dictionary(Of String, Object) From {{sKey, value}}
                    Else
                        If Not dicExtraParameters.ContainsKey(sKey) Then
                            dicExtraParameters.Add(sKey, value)
                        Else
                            dicExtraParameters(sKey) = value
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Clears the tooltip provider, then runs Sync under a wait cursor and returns its result.
        ''' BaseApp_Reload calls it for matching reload requests.
        ''' </summary>
        Public Overridable Function OnReload() As Boolean
            Dim boOK As Boolean = False
            Using New clWaitCursor()
                tipProvider.Clear()
                boOK = Sync()
            End Using
            Return boOK
        End Function

        ''' <summary>
        ''' Overridable hook for the Action command and Alt+double-click. It returns False by
        ''' default, which makes ExecuteCommand set Cancel.
        ''' </summary>
        Public Overridable Function ActionItem() As Boolean
            Return False
        End Function

#End Region


        ''' <summary>
        ''' Identifies the window in saved dock layouts by joining the type name with both table
        ''' names. For example, it is "frmMan,Orders," when no child table is set.
        ''' </summary>
        Protected Overrides Function GetPersistString() As String
            Return "frmMan," + DataMemberTable + "," + DataMemberChildTable
        End Function

        ''' <summary>
        ''' Deletes the selected row of the child table, or the main table, with a command named
        ''' "Delete&lt;table&gt;(&lt;guid&gt;)", for example "DeleteOrders(&lt;guid&gt;)". The
        ''' command is keyed by the selected GUID and covers that table and "Statistiche". Returns
        ''' True whenever Execute returns, and False before initialization.
        ''' </summary>
        Protected Overridable Function proDelete() As Boolean
            Dim boOK As Boolean = False
            If IsInit Then
                Dim sChildTable As String = If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)
                Dim g As Guid = grdMan.SelectedGUID
                Dim bo As IDataObject(Of DataSet) = factory.Create(sChildTable)
                Dim p As String = String.Format("Delete{0}({1})", sChildTable, g.ToString)
                ' The Using block disposes the command after Execute. An exception from Execute
                ' propagates out of proDelete and Delete.
                Using cmd As DataObjectCommand = New DataObjectCommand(p, g, New String() {sChildTable, "Statistiche"})
                    bo.Execute(ConsumerDataSource, cmd)
                End Using
                boOK = True
            End If
            Return boOK
        End Function

        Protected Overridable Sub proUpdateTitle()
            ' The window title comes from WinDocTitle, else "TitleWin", else the localized
            ' "Gestione" text followed by the child or main table name. For example, with no title
            ' parameters and main table "Orders" it is that text plus "Orders". The tab shows the
            ' same text.
            Dim titolo As Object = If(Me(enDefaultParameters.WinDocTitle.ToString) Is Nothing, Me("TitleWin"), Me(enDefaultParameters.WinDocTitle.ToString))
            Dim TitoloGrande As Object = If(Me(enDefaultParameters.WinDocPageTitle.ToString) Is Nothing, Me("TitleBig"), Me(enDefaultParameters.WinDocPageTitle.ToString))
            Dim SottoTitolo As Object = Me(enDefaultParameters.WinDocSubTitle.ToString)

            If titolo Is Nothing Then
                titolo = BaseApp.GetString("Gestione")
                If Not String.IsNullOrEmpty(DataMemberChildTable) Then
                    titolo &= DataMemberChildTable
                Else
                    titolo &= DataMemberTable
                End If
            End If
            Text = titolo.ToString
            TabText = Text

            ' The header panel appears only when there is a page title, from WinDocPageTitle or
            ' "TitleBig". A subtitle moves both labels to top alignment; without one, the main
            ' label is centred vertically.
            If Not TitoloGrande Is Nothing Then
                labJunk.Text = TitoloGrande.ToString
                panTitolo.Visible = True
            Else
                panTitolo.Visible = False
            End If
            If Not SottoTitolo Is Nothing Then
                labSottoTitolo.Text = SottoTitolo.ToString
                labSottoTitolo.Visible = True
                labJunk.TextAlign = ContentAlignment.TopLeft
                labSottoTitolo.TextAlign = ContentAlignment.TopLeft
            Else
                labSottoTitolo.Text = String.Empty
                labSottoTitolo.Visible = False
                labJunk.TextAlign = ContentAlignment.MiddleLeft
            End If
            ' ICON32 must hold an Image; without it the default resource image is shown.
            If Not Me("ICON32") Is Nothing Then
                picIco.BackgroundImage = CType(Me("ICON32"), Image)
            Else
                picIco.BackgroundImage = Resources.Resources.CEM4v4s32
            End If
        End Sub

        ''' <summary>
        ''' Queues a confirmation event through the application's event manager, with the selected
        ''' CI as argument. Rows the grid marks as system rows get code 204, all others 203. Delete
        ''' displays the queued event only when this returns True.
        ''' </summary>
        Protected Overridable Function proERRDelete() As Boolean
            If grdMan.SelectedISSYS Then
                Return proERRDeleteSYS()
            Else
                Return Framework.App.BaseApp.Current.EventMan.Generate(203, New String() {grdMan.SelectedCI})
            End If
        End Function

        Protected Overridable Function proERRDeleteSYS() As Boolean
            Return Framework.App.BaseApp.Current.EventMan.Generate(204, New String() {grdMan.SelectedCI})
        End Function

        ''' <summary>
        ''' A control with a Tag is toggled and its children are not visited; an untagged control is
        ''' only searched for tagged children. Untagged controls with no children are therefore
        ''' never changed.
        ''' </summary>
        Private Sub priLoopEnable(ByRef ctrlRef As Control)
            If ctrlRef IsNot Nothing Then
                If ctrlRef.Tag IsNot Nothing Then
                    priEnableCTRL(ctrlRef)
                ElseIf ctrlRef.Controls IsNot Nothing Then
                    For Each CTRL As Control In ctrlRef.Controls
                        priLoopEnable(CTRL)
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' TextBoxes become read-only rather than disabled, so their text can still be selected.
        ''' Every other tagged control is enabled or disabled.
        ''' </summary>
        Private Sub priEnableCTRL(ctrl As Control)
            If (TypeOf (ctrl) Is TextBox) Then
                CType(ctrl, TextBox).ReadOnly = Not EnableControls
            Else
                ctrl.Enabled = EnableControls
            End If
        End Sub


        Private Sub frmMan_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
            ' Both toolbars are visible only while the window is floating.
            barFile.Visible = (DockState = DockState.Float)
            barMain.Visible = (DockState = DockState.Float)
        End Sub

        ''' <summary>
        ''' When ActionVisible is True, the Action button gets the selected row's 24-pixel library
        ''' icon and an "Apri '&lt;CI&gt;'" caption. With no selected row it keeps the default open
        ''' image and the "Apri" text, and its enabled state follows CanShowAction. Visibility is
        ''' set last in either case, undoing the hide done in Sync.
        ''' </summary>
        Private Sub frmMan_GettingISupportsEditState(sender As Object, e As EventArgs(Of enEditMenuState)) Handles Me.GettingISupportsEditState
            If ActionVisible Then
                Dim img As Image = Resources.Resources.tbrOpenFs24
                Dim sText As String = BaseApp.GetString("Apri")
                Dim sText2 As String = BaseApp.GetString("Apre la finestra di documento per l'elemento selezionato")

                Dim row As DataRow = grdMan.ObjectToDataRow
                If Not row Is Nothing Then

                    ' A negative index means the icon manager has no icon for the row, so the
                    ' default image stays.
                    Dim i As Integer = absIconManager.Current.GetIconIndexFromLibraryForRow(row)
                    If i >= 0 Then
                        img = absIconManager.Current.Library(enIconSize.Size24x24).Images(i)
                    End If
                    sText = BaseApp.GetStringFormat("Apri '{0}'", grdMan.SelectedCI)
                End If

                tbrAction.Enabled = Me.CanShowAction
                tbrAction.Image = img
                tbrAction.Text = sText
                tbrAction.ToolTipText = sText2
            End If
            tbrAction.Visible = ActionVisible
        End Sub

        ''' <summary>
        ''' Runs proInit then Sync under a wait cursor, but only when a main table is configured. If
        ''' either fails, or no table is set, all tagged controls are disabled. The Reload and
        ''' configuration subscriptions are made in every case and are removed in
        ''' frmMan_FormClosing.
        ''' </summary>
        Private Sub frmMan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            Dim boOK As Boolean = False
            If Not Me.DesignMode Then

                If Not String.IsNullOrEmpty(DataMemberTable) Then

                    Using New clWaitCursor
                        If proInit() Then boOK = Sync()
                    End Using
                End If

                If Not boOK Then EnableControls = False

                ' Collegamento interno dell'elemento al servizio caricamento dati
                ' durante i controlli di publishing o takeview, il form viene ricaricato
                ' e questa riga di codice lo permette.
                BaseApp.Current.AddCustomHandler(Of Framework.UI.FormManager.Events.OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
                ' Collegamento al cambiamento configurazione per gestire i TIP
                AddHandler clUtente.CurrentUser.ChangingConfiguration, AddressOf CurrentUser_ChangingConfiguration

            End If

        End Sub

        ''' <summary>
        ''' Dispatches by sender for toolbar and menu items, and by item name for context-menu
        ''' items. New and Action return a result that becomes Cancel. View changes always succeed
        ''' and switch the view mode together with the image list that view reads, with layout
        ''' suspended during the swap.
        ''' </summary>
        Private Sub frmMan_ExecuteCommand(sender As Object, e As CancelEventArgs(Of String)) Handles Me.ExecuteCommand
            Dim boOK As Boolean = True
            Dim boShowEvent As Boolean = False
            If sender Is tbrNew OrElse sender Is mnuFileNew OrElse e.Value = "mnuAdd" Then
                boOK = NewItem()
            ElseIf sender Is tbrAction OrElse e.Value = "mnuAction" Then
                boOK = ActionItem()
            ElseIf sender Is mnuViewTiles OrElse sender Is mnuDropTiles OrElse e.Value = "mnuViewTitles" Then
                tbrView.Image = Resources.Resources.tbrViewTiless24
                grdMan.SuspendLayout()
                ' List and Details read the small image list, while Tile and LargeIcon read the
                ' large one, so each branch replaces only the list its view uses.
                grdMan.LargeImageList = il48
                grdMan.View = View.Tile
                grdMan.ResumeLayout()
            ElseIf sender Is mnuViewIcons OrElse sender Is mnuDropIcons OrElse e.Value = "mnuViewIcons" Then
                tbrView.Image = Resources.Resources.tbrViewIconss24
                grdMan.SuspendLayout()
                grdMan.LargeImageList = il32
                grdMan.View = View.LargeIcon
                grdMan.ResumeLayout()
            ElseIf sender Is mnuViewList OrElse sender Is mnuDropList OrElse e.Value = "mnuViewList" Then
                tbrView.Image = Resources.Resources.tbrViewLists24
                grdMan.SuspendLayout()
                grdMan.SmallImageList = il16
                grdMan.View = View.List
                grdMan.ResumeLayout()
            ElseIf sender Is mnuViewDetails OrElse sender Is mnuDropDetails OrElse e.Value = "mnuViewDetails" Then
                tbrView.Image = Resources.Resources.tbrViewDetailss24
                grdMan.SuspendLayout()
                grdMan.SmallImageList = il24
                grdMan.View = View.Details
                grdMan.ResumeLayout()
            End If
            ' Cancel is the inverse of the outcome, and OnExecuteCommand reads it back as its
            ' return value.
            If Not boOK Then
                e.Cancel = True
                If boShowEvent Then
                    BaseApp.Current.EventMan.Display()
                End If
            Else
                e.Cancel = False
            End If
        End Sub

        Private Sub frmMan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            ' Undoes the two subscriptions made in Load, so the application and the current user
            ' no longer hold this form after it closes.
            BaseApp.Current.RemoveCustomHandler(Of Framework.UI.FormManager.Events.OpenDocFormEventArgs)("Reload", AddressOf BaseApp_Reload)
            RemoveHandler clUtente.CurrentUser.ChangingConfiguration, AddressOf CurrentUser_ChangingConfiguration

        End Sub

        ''' <summary>
        ''' Shared click handler for menu items, toolbar buttons and the grid's context menu. The
        ''' item Name is passed as the command name, and the cast requires the sender to be a
        ''' ToolStripItem.
        ''' </summary>
        Private Sub cmd_Click(sender As Object, e As System.EventArgs) Handles mnuDropDetails.Click, mnuDropIcons.Click, mnuDropList.Click, mnuFileNew.Click, mnuDropTiles.Click, mnuViewDetails.Click, mnuViewIcons.Click, mnuViewList.Click, mnuViewTiles.Click, tbrNew.Click, tbrAction.Click
            OnExecuteCommand(sender, CType(sender, ToolStripItem).Name)
        End Sub

        ''' <summary>
        ''' Acts only on a double-click while properties may be shown, which needs items and a
        ''' selection. Alt alone runs ActionItem; any other modifier state, including Alt with Shift
        ''' or Ctrl, opens the properties form.
        ''' </summary>
        Private Sub grdMan_CellClick(sender As Object, e As BrightIdeasSoftware.CellClickEventArgs) Handles grdMan.CellClick
            ' In grdMan_CellClick istruzione modificata per gestire l'Alt+DoubleClick
            If Not (e.ClickCount <> 2 OrElse Not CanShowProperties) Then

                If e.ModifierKeys = Keys.Alt Then
                    ActionItem()
                Else
                    ShowProperties()
                End If

            End If
        End Sub

        ''' <summary>
        ''' Empty handler; custom tips come from the provider instance assigned in the constructor.
        ''' </summary>
        Private Sub grdMan_CellCustomToolTipShowing(sender As Object, e As BrightIdeasSoftware.ToolTipShowingEventArgs) Handles grdMan.CellCustomToolTipShowing
        End Sub

        ''' <summary>
        ''' Supplies a BLOB row on demand for tooltips. It looks the GUID up in "fraBLOB" and, if
        ''' the row is absent, fills it with a "FillBlob" command in the "Lite" configuration,
        ''' creating the factory here if proInit has not run. Any exception cancels the request and
        ''' is logged instead of reaching the provider.
        ''' </summary>
        Private Sub tipProvider_LoadingBlob(sender As Object, e As CancelEventArgs(Of Guid))
            Try
                ' Rows.Find matches on the table's primary key, so fraBLOB must have a primary key
                ' on the GUID column.
                Dim row As DataRow = ConsumerDataSource.Tables("fraBLOB").Rows.Find(e.Value)
                If row Is Nothing Then


                    If factory Is Nothing Then
                        factory = New DataObjectFactory(FactoryConfiguration, FactoryDataPath)
                    End If

                    Using cmd As DataObjectCommand = New DataObjectCommand("FillBlob", e.Value, New String() {"fraBLOB"})
                        Dim obj As IDataObject(Of DataSet) = factory.Create(Of DataSet)("fraBLOB", True, False)
                        cmd.LoadParameters().Configuration("Lite") = "LITE"
                        ' ClearBeforeFill False keeps the rows already loaded, so each loaded row
                        ' adds to the table for later tips.
                        cmd.LoadParameters().ClearBeforeFill = False
                        cmd.KeyType = enKeyType.Parent
                        obj.Fill(ConsumerDataSource, cmd)
                    End Using
                End If
                e.Cancel = False
            Catch ex As Exception
                e.Cancel = True
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#Region " Logical Events Implementation "

        ' Gestione centralizzata della richiesta di reload (apertura documento)
        Public Sub BaseApp_Reload(sender As Object, e As Framework.UI.FormManager.Events.OpenDocFormEventArgs)
            ' Reloads when the request names no object, or names either of this window's tables;
            ' requests for other tables are ignored. For example, a reload for "OrderLines"
            ' refreshes a window whose child table is "OrderLines".
            If String.IsNullOrEmpty(e.Object) _
             OrElse (e.Object = DataMemberTable) _
             OrElse (e.Object = DataMemberChildTable) Then
                OnReload()
            End If
        End Sub

        ' Per la gestione dei tip
        Public Sub CurrentUser_ChangingConfiguration(sender As clUtente, e As ChangingConfigurationCancelEventArgs)
            ' Applies verbosity changes to the open window as soon as the user's configuration
            ' changes. The new value is cast straight to enTipVerbosity.
            If e.Key = "CEM48D.View.TipVerbosity" Then
                tipProvider.TipVerbosity = CType(e.NewValue, enTipVerbosity)
            End If
        End Sub

#End Region

#Region " IClpCopyPasteUndoRedoMenu Members "

        Private boCanCopy As Boolean = True
        ''' <summary>
        ''' CanCopy, CanDelete and CanShowProperties report False when there are no items or no
        ''' selection. Otherwise they return the flag Sync set from the ADMIN parameters.
        ''' </summary>
        Public Overridable Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
            Get
                If grdMan.Items.Count > 0 AndAlso grdMan.SelectedItems.Count > 0 Then
                    Return boCanCopy
                Else
                    Return False
                End If
            End Get
            Protected Set(ByVal value As Boolean)
                boCanCopy = value
            End Set
        End Property

        Private boCanCut As Boolean = True
        ''' <summary>
        ''' Always reports False.
        ''' </summary>
        Public Overridable Property CanCut() As Boolean Implements ISupportsEdit.CanCut
            Get
                Return False
            End Get
            Protected Set(ByVal value As Boolean)
                boCanCut = value
            End Set
        End Property

        Private boCanDelete As Boolean = True
        Public Overridable Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
            Get
                If grdMan.Items.Count > 0 AndAlso grdMan.SelectedItems.Count > 0 Then
                    Return boCanDelete
                Else
                    Return False
                End If
            End Get
            Protected Set(ByVal value As Boolean)
                boCanDelete = value
            End Set
        End Property

        ''' <summary>
        ''' Paste, redo, select all and undo are not supported: their flags are fixed at False and
        ''' their methods have empty bodies.
        ''' </summary>
        Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
            Get
                Return False
            End Get
        End Property

        Private boCanShowProperties As Boolean = True
        Public Overridable Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
            Get
                If grdMan.Items.Count > 0 AndAlso grdMan.SelectedItems.Count > 0 Then
                    Return boCanShowProperties
                Else
                    Return False
                End If
            End Get
            Protected Set(ByVal value As Boolean)
                boCanShowProperties = value
            End Set
        End Property

        Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Overridable with an empty body, so Copy does nothing here even when CanCopy is True.
        ''' </summary>
        Public Overridable Sub Copy() Implements ISupportsEdit.Copy

        End Sub

        Public Sub Cut() Implements ISupportsEdit.Cut

        End Sub

        ''' <summary>
        ''' Checks permission, queues a confirmation event, displays it and deletes only on Yes. If
        ''' proERRDelete returns False, the result stays None and nothing is deleted. A failed
        ''' delete displays the pending events; a successful one asks the form manager to reload the
        ''' table's document with an empty GUID.
        ''' </summary>
        Public Overridable Sub Delete() Implements ISupportsEdit.Delete
            If CanDelete Then
                Dim iSelect As DialogResult = Windows.Forms.DialogResult.None
                If proERRDelete() Then
                    iSelect = Framework.App.BaseApp.Current.EventMan.Display()
                End If

                If iSelect = Windows.Forms.DialogResult.Yes Then
                    If Not proDelete() Then
                        Framework.App.BaseApp.Current.EventMan.Display()
                    Else
                        Dim doc As String = If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)
                        Framework.UI.FormManager.FormManager.Current.OnReload(doc, Guid.Empty)
                    End If
                End If
            End If
        End Sub

        Public Sub Paste() Implements ISupportsEdit.Paste

        End Sub

        Public Sub Redo() Implements ISupportsEdit.Redo

        End Sub

        Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
            Get
                Return False
            End Get
        End Property

        Public Sub SelectAll() Implements ISupportsEdit.SelectAll

        End Sub

        ''' <summary>
        ''' Opens the editor for the selected row of the child table, or the main table, and sends a
        ''' reload when it closes with OK. With no selection, or a Guid.Empty selection, nothing
        ''' happens.
        ''' </summary>
        Public Overridable Sub ShowProperties() Implements ISupportsEdit.ShowProperties
            If CanShowProperties Then
                Dim g As Guid = grdMan.SelectedGUID
                If g <> Guid.Empty Then
                    Dim sChildTable As String = If(String.IsNullOrEmpty(DataMemberChildTable), DataMemberTable, DataMemberChildTable)

                    ' Uso la versione che preleva la riga dal database al momento della richiesta di apertura
                    Dim e As New OpenProFormConsumerEventArgs(sChildTable, g)
                    If Framework.UI.FormManager.FormManager.Current.Open(e) Then
                        If e.FormResult = System.Windows.Forms.DialogResult.OK Then Framework.UI.FormManager.FormManager.Current.OnReload(e)
                    End If
                End If
            End If
        End Sub

        Public Sub Undo() Implements ISupportsEdit.Undo

        End Sub

        Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Off by default, which keeps the Action button hidden; derived forms override it to
        ''' expose ActionItem.
        ''' </summary>
        Public Overridable ReadOnly Property ActionVisible() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' By default, Action is allowed exactly when properties can be shown.
        ''' </summary>
        Public Overridable ReadOnly Property CanShowAction() As Boolean
            Get
                Return CanShowProperties
            End Get
        End Property

        ''' <summary>
        ''' Raises GettingISupportsEditState with the requested state; the form's own handler uses
        ''' it to update the Action button.
        ''' </summary>
        Protected Overridable Sub OnGettingISupportsEditState(sender As ISupportsEdit, state As enEditMenuState) Implements ISupportsEditExtended.OnGettingISupportsEditState
            If Not Events("GettingISupportsEditState") Is Nothing Then
                Dim e As New EventArgs(Of enEditMenuState)(state)
                RaiseEvent GettingISupportsEditState(sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Stored in the Events list like the factory events, but with no extender slot.
        ''' </summary>
        Public Shadows Custom Event GettingISupportsEditState As EventHandler(Of EventArgs(Of enEditMenuState)) Implements ISupportsEditExtended.GettingISupportsEditState
            AddHandler(value As EventHandler(Of EventArgs(Of enEditMenuState)))
                Dim handlers As EventHandler(Of EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
                If handlers Is Nothing Then
                    Events.AddHandler("GettingISupportsEditState", value)
                Else
                    Events("GettingISupportsEditState") = CType([Delegate].Combine(handlers, value), EventHandler(Of EventArgs(Of enEditMenuState)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of EventArgs(Of enEditMenuState)))
                Dim handlers As EventHandler(Of EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
                If handlers Is Nothing Then
                    Events.RemoveHandler("GettingISupportsEditState", value)
                Else
                    Events("GettingISupportsEditState") = CType([Delegate].Remove(handlers, value), EventHandler(Of EventArgs(Of enEditMenuState)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs(Of enEditMenuState))
                Dim handlers As EventHandler(Of EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
                If handlers IsNot Nothing Then
                    handlers.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event


#End Region

#Region " IAppWinStyle Members "
        ''' <summary>
        ''' Only the header panel is reported as a title control for the application style.
        ''' </summary>
        Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
            Get
                Return New Control() {panTitolo}
            End Get
        End Property
#End Region


    End Class

End Namespace
