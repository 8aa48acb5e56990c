' Base document form that carries one record through initialization, new-item creation,
' synchronization and saving. It also builds its menu and toolbar from named layouts and sends
' print, preview, export and share requests to a report manager. Each operation runs a cancelable
' hook event, kept in the component's Events list, before the overridable worker method, and
' reports any failure through numbered EventMan codes. Init must succeed before NewItem, Sync or
' UpdateItem do any work. isModi ties everything together: it enables the save items, allows
' UpdateItem to run and makes closing ask the user about unsaved changes. Load sets the title from
' Parameters and then sets the initial state of the buttons.
Imports System.ComponentModel
Imports System.Reflection
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Win32.Classes
Imports Jallavik.Framework.UI.Reports.Events

Namespace FormManager.Forms
    Partial Public Class frmDoc
        Implements ISupportContextMenuClickAndOpening, IDataCRUDEvents, IDataCRUDOperations,
            IFormManagerSupport(Of OpenDocFormEventArgs), IReportSystemSupportBase, IReportSystemSupportExtended,
            IVerySimpleBinderSource

        ''' <summary>
        ''' InitializeCRUDOperations runs before InitializeComponent, so the state flags are reset
        ''' before any designer code runs. In design mode the Load handler, help file, BindingSource
        ''' and commands are all skipped, so Source stays Nothing in the designer.
        ''' </summary>
        Public Sub New()
            InitializeCRUDOperations()
            InitializeComponent()
            ' Everything inside this block needs the running application (BaseApp.Current, help
            ' file, layouts), so the designer never reaches it.
            If Not BaseApp.DesignMode Then
                AddHandler Me.Load, AddressOf frmDoc_Load
                hlpProv.HelpNamespace = BaseApp.HelpFile
                ' The BindingSource must exist before proBindControls is called, because that
                ' method only creates a binder when Source is not Nothing.
                bsSource = New BindingSource()
                ' InitializeCommands reads the overridable MenuLayout and BarLayout properties.
                ' Because it runs inside the base constructor, a derived override is called before
                ' the derived constructor body has run, so those overrides must not depend on
                ' derived fields set in the constructor.
                InitializeCommands()
            End If
        End Sub

#Region "Frammenti per la gestione delle operazioni DataCRUDOperations di base"

        ' internal stati
        Private boIsInit As Boolean
        ''' <summary>
        ''' Set by NewItem and Sync to the result of the last operation that changed it. Sync keeps
        ''' the previous value when its hook cancels.
        ''' </summary>
        Private boIsSync As Boolean
        ''' <summary>
        ''' True while the record has changes that are not yet saved. It controls the save items,
        ''' the UpdateItem guard and the prompt shown when the form closes.
        ''' </summary>
        Private boIsModi As Boolean
        ''' <summary>
        ''' Exposed only through isDel. Nothing in this class sets it after
        ''' InitializeCRUDOperations.
        ''' </summary>
        Private boIsDel As Boolean
        ' parametri passati al frmDoc alla creazione
        Private cParameters As OpenDocFormEventArgs = Nothing

#Region "Properties di base DataCRUDOperations"
        ''' <summary>
        ''' Becomes True only through Init (or a derived class using the protected setter). NewItem,
        ''' Sync and UpdateItem each do nothing useful while it is False.
        ''' </summary>
        Public Overridable Property isInit() As Boolean Implements IDataCRUDOperations.isInit
            Get
                Return boIsInit
            End Get
            Protected Set(value As Boolean)
                boIsInit = value
            End Set
        End Property

        ''' <summary>
        ''' Computed rather than stored. With no Parameters, or with ObjectGUID equal to Guid.Empty,
        ''' the record counts as new; any other GUID makes it an existing record. For example,
        ''' Parameters carrying a non-empty GUID gives False.
        ''' </summary>
        Public Overridable ReadOnly Property isNew() As Boolean Implements IDataCRUDOperations.isNew
            Get
                Dim boRes As Boolean = True
                If (Parameters IsNot Nothing) Then
                    boRes = (Parameters.ObjectGUID = Guid.Empty)
                End If
                Return boRes
            End Get
        End Property

        ''' <summary>
        ''' Protected setter, so outside code can read the last sync result but only this class or a
        ''' derived class can change it.
        ''' </summary>
        Public Overridable Property isSync() As Boolean Implements IDataCRUDOperations.isSync
            Get
                Return boIsSync
            End Get
            Protected Set(value As Boolean)
                boIsSync = value
            End Set
        End Property

        ''' <summary>
        ''' UpdateItem clears it only when OnUpdate reports success. Derived forms or the binder set
        ''' it when data changes.
        ''' </summary>
        Public Overridable Property isModi() As Boolean Implements IDataCRUDOperations.isModi
            Get
                Return boIsModi
            End Get
            Protected Set(value As Boolean)
                boIsModi = value
            End Set
        End Property

        ''' <summary>
        ''' Only a protected setter changes this flag; no method in this class reads it.
        ''' </summary>
        Public Overridable Property isDel() As Boolean Implements IDataCRUDOperations.isDel
            Get
                Return boIsDel
            End Get
            Protected Set(value As Boolean)
                boIsDel = value
            End Set
        End Property

        ''' <summary>
        ''' The Protected Friend setter lets the form manager in the same assembly assign the open
        ''' arguments. proErrUnsaved, proERRValidation, the proErr* methods and proUpdateTitle all
        ''' read Parameters.Description, so Parameters must be set before any of them run.
        ''' </summary>
        Public Overridable Property Parameters() As OpenDocFormEventArgs Implements IFormManagerSupport(Of OpenDocFormEventArgs).Parameters
            Get
                Return cParameters
            End Get
            Protected Friend Set(value As OpenDocFormEventArgs)
                cParameters = value
            End Set
        End Property
#End Region

#Region "Metodi di base DataCRUDOperations"
        ''' <summary>
        ''' Runs only once: after a successful Init, later calls return True without raising
        ''' eSyncExternal again. If a handler cancels, isInit stays False and the next call tries
        ''' again.
        ''' </summary>
        Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
            ' The guard keeps the external sync from repeating on every call after success.
            If (Not isInit) Then
                isInit = OnSyncExternal()
            End If
            Return isInit
        End Function

        ''' <summary>
        ''' Returns isSync. The Finally block reports an error whenever isSync ends up False. That
        ''' happens when the form is not initialized and isSync was already False, when
        ''' eBeforeNewItem cancels, when OnNewItem returns False (the base version always does), or
        ''' when an exception is thrown.
        ''' </summary>
        Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
            Dim objException As Exception = Nothing
            Try
                ' AndAlso short-circuits, so eBeforeNewItem is not raised on a form that has not
                ' been initialized.
                If (isInit AndAlso OnBeforeNewItem()) Then
                    isSync = OnNewItem()
                ElseIf (isInit) Then
                    isSync = False
                End If
            Catch ex As Exception
                ' The exception is kept so the Finally block can pick the error code that includes
                ' the exception details.
                isSync = False
                objException = ex
            Finally
                ' Finally runs on both the normal path and the exception path, so every failure is
                ' reported exactly once.
                If (Not isSync) Then
                    proErrNewItem(objException)
                End If
            End Try
            Return isSync
        End Function

        ''' <summary>
        ''' Unlike NewItem, a cancel from eBeforeSync leaves isSync unchanged. Example: after a
        ''' successful Sync, a second call whose hook cancels returns True and reports no error. If
        ''' isSync was False, the same cancel reports code 212.
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync
            Dim objException As Exception = Nothing
            Try
                ' When the form is not initialized, nothing runs, and the result is simply the
                ' earlier isSync value.
                If (isInit AndAlso OnBeforeSync()) Then
                    isSync = OnSync()
                End If
            Catch ex As Exception
                ' An exception always marks the record as not synchronized, even if an earlier
                ' sync succeeded.
                isSync = False
                objException = ex
            Finally
                If (Not isSync) Then
                    proErrSync(objException)
                End If
            End Try
            Return isSync
        End Function

        ''' <summary>
        ''' Returns True when nothing is left unsaved. If the guard fails because the record is not
        ''' modified, the result is True. If the guard fails because the form is not initialized or
        ''' validation fails, the result is False and no error is raised here.
        ''' </summary>
        Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
            If (isInit AndAlso
                isModi AndAlso
                (Binder Is Nothing OrElse String.IsNullOrEmpty(Binder.ValidateField()))) Then
                Dim objException As Exception = Nothing
                Try
                    If (OnBeforeUpdate()) Then
                        ' EndEdit commits the pending edit of the current BindingSource item, so
                        ' OnUpdate sees the values the user typed.
                        Source.EndEdit()
                        ' isModi becomes the inverse of OnUpdate's result. With the base OnUpdate
                        ' it stays True. If eBeforeUpdate cancels or an exception is thrown,
                        ' isModi stays True and the Finally block reports code 202 or the
                        ' exception code.
                        isModi = (Not OnUpdate())
                    End If
                Catch ex As Exception
                    objException = ex
                Finally
                    ' Called in Finally so the save items follow the new isModi value whether the
                    ' save succeeded, was cancelled or threw.
                    OnIsModiChanged()
                    If (isModi) Then
                        proErrUpdateItem(objException)
                    End If
                End Try
            End If
            Return (Not isModi)
        End Function

        ''' <summary>
        ''' Discards the pending edit on the current item only. isModi is left unchanged and the
        ''' result is always True.
        ''' </summary>
        Public Overridable Function RollBack() As Boolean
            Source.CancelEdit()
            Return True
        End Function
#End Region

#Region "Metodi base per segnalare errori"
        ''' <summary>
        ''' Raises code 200 only while changes are pending. The Boolean from Generate is what makes
        ''' frmDoc_FormClosing show its prompt.
        ''' </summary>
        Protected Overridable Function proErrUnsaved() As Boolean
            If (isModi) Then
                Return BaseApp.Current.EventMan.Generate(200, Parameters.Description)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' An empty message means the validation passed, so nothing is raised and the result is
        ''' False.
        ''' </summary>
        Protected Overridable Function proERRValidation(sErrorMessage As String) As Boolean
            If (Not String.IsNullOrEmpty(sErrorMessage)) Then
                Return BaseApp.Current.EventMan.Generate(201, Parameters.Description, sErrorMessage)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The overloads without a parameter forward Nothing, which selects the error code without
        ''' an exception.
        ''' </summary>
        Protected Overridable Function proErrNewItem() As Boolean
            Return (proErrNewItem(Nothing))
        End Function

        ''' <summary>
        ''' Chooses between two codes: 222 when the failure was a return value or a cancel, and 229
        ''' with the exception attached when something was thrown.
        ''' </summary>
        Protected Overridable Function proErrNewItem(ex As Exception) As Boolean
            If (ex Is Nothing) Then
                Return (BaseApp.Current.EventMan.Generate(222, Parameters.Description))
            Else
                Return (BaseApp.Current.EventMan.Generate(229, ex, Parameters.Description))
            End If
        End Function

        Protected Overridable Function proErrSync() As Boolean
            Return (proErrSync(Nothing))
        End Function

        ''' <summary>
        ''' Same split as proErrNewItem: 212 for a failure without an exception, 219 when one was
        ''' thrown.
        ''' </summary>
        Protected Overridable Function proErrSync(ex As Exception) As Boolean
            If (ex Is Nothing) Then
                Return (BaseApp.Current.EventMan.Generate(212, Parameters.Description))
            Else
                Return (BaseApp.Current.EventMan.Generate(219, ex, Parameters.Description))
            End If
        End Function

        Protected Overridable Function proErrUpdateItem() As Boolean
            Return (proErrUpdateItem(Nothing))
        End Function

        ''' <summary>
        ''' Without an exception code 202 is raised. Exceptions are split by type: the concurrency
        ''' exceptions of ADO.NET DataSet updates and of Entity Framework get code 210, and every
        ''' other exception gets 209.
        ''' </summary>
        Protected Overridable Function proErrUpdateItem(ex As Exception) As Boolean
            If (ex Is Nothing) Then
                Return (BaseApp.Current.EventMan.Generate(202, Parameters.Description))
            Else
                If (TypeOf (ex) Is System.Data.DBConcurrencyException) OrElse (TypeOf (ex) Is System.Data.Entity.Infrastructure.DbUpdateConcurrencyException) Then
                    Return BaseApp.Current.EventMan.Generate(210, ex, Parameters.Description)
                Else
                    Return BaseApp.Current.EventMan.Generate(209, ex, Parameters.Description)
                End If
            End If
        End Function
#End Region

#Region "Override dei valori di default delle properties"
        ''' <summary>
        ''' Overridable so derived forms can choose different starting flags. It writes the fields
        ''' directly, bypassing the protected setters, and runs from the constructor before
        ''' InitializeComponent.
        ''' </summary>
        Protected Overridable Sub InitializeCRUDOperations()
            boIsInit = False
            boIsSync = False
            boIsModi = False
            boIsDel = False
        End Sub
#End Region
#End Region

#Region "Overrideable System Events - New/Sync/Update/Rollback"
        ''' <summary>
        ''' With no subscriber the external sync counts as successful. Otherwise all handlers share
        ''' one CancelEventArgs, so the last value of Cancel left by the chain decides the result.
        ''' </summary>
        Protected Overridable Function OnSyncExternal() As Boolean Implements IDataCRUDEvents.OnSyncExternal
            If MyBase.Events("eSyncExternal") IsNot Nothing Then
                Dim ea As New CancelEventArgs
                RaiseEvent eSyncExternal(Me, ea)
                Return Not ea.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Handlers are stored in the component's Events list under a string key, not in a
        ''' compiler-generated field. The same literal is used in every accessor and in
        ''' OnSyncExternal, and these must stay identical for lookups to match. The other hook
        ''' events below use the same pattern.
        ''' </summary>
        Public Custom Event eSyncExternal As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eSyncExternal
            AddHandler(value As EventHandler(Of CancelEventArgs))
                ' The first subscriber creates the entry; later ones are combined into one
                ' multicast delegate and written back through the indexer.
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("eSyncExternal", value)
                Else
                    MyBase.Events("eSyncExternal") = CType([Delegate].Combine(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                ' When the last handler is removed, Delegate.Remove returns Nothing and the entry
                ' becomes Nothing, so OnSyncExternal again sees no subscribers.
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("eSyncExternal", value)
                Else
                    MyBase.Events("eSyncExternal") = CType([Delegate].Remove(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                ' Invokes every subscribed handler synchronously, in the order they subscribed, on
                ' the caller's thread.
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Gates NewItem: a handler that sets Cancel makes NewItem skip OnNewItem and report code
        ''' 222.
        ''' </summary>
        Protected Overridable Function OnBeforeNewItem() As Boolean Implements IDataCRUDEvents.OnBeforeNewItem
            If MyBase.Events("eBeforeNewItem") IsNot Nothing Then
                Dim ea As New CancelEventArgs
                RaiseEvent eBeforeNewItem(Me, ea)
                Return Not ea.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Stored under the "eBeforeNewItem" key using the same Events-list pattern as
        ''' eSyncExternal.
        ''' </summary>
        Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeNewItem
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("eBeforeNewItem", value)
                Else
                    MyBase.Events("eBeforeNewItem") = CType([Delegate].Combine(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("eBeforeNewItem", value)
                Else
                    MyBase.Events("eBeforeNewItem") = CType([Delegate].Remove(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Gates Sync: a cancel skips OnSync and leaves isSync at its previous value.
        ''' </summary>
        Protected Overridable Function OnBeforeSync() As Boolean Implements IDataCRUDEvents.OnBeforeSync
            If MyBase.Events("eBeforeSync") IsNot Nothing Then
                Dim ea As New CancelEventArgs
                RaiseEvent eBeforeSync(Me, ea)
                Return Not ea.Cancel
            Else
                Return True
            End If
        End Function

        Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeSync
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("eBeforeSync", value)
                Else
                    MyBase.Events("eBeforeSync") = CType([Delegate].Combine(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("eBeforeSync", value)
                Else
                    MyBase.Events("eBeforeSync") = CType([Delegate].Remove(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Gates UpdateItem: a cancel skips both EndEdit and OnUpdate, so the edit stays pending
        ''' and isModi stays True.
        ''' </summary>
        Protected Overridable Function OnBeforeUpdate() As Boolean Implements IDataCRUDEvents.OnBeforeUpdate
            If MyBase.Events("eBeforeUpdate") IsNot Nothing Then
                Dim ea As New CancelEventArgs
                RaiseEvent eBeforeUpdate(Me, ea)
                Return Not ea.Cancel
            Else
                Return True
            End If
        End Function

        Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeUpdate
            AddHandler(value As EventHandler(Of CancelEventArgs))
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("eBeforeUpdate", value)
                Else
                    MyBase.Events("eBeforeUpdate") = CType([Delegate].Combine(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("eBeforeUpdate", value)
                Else
                    MyBase.Events("eBeforeUpdate") = CType([Delegate].Remove(delHandler, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim delHandler As EventHandler(Of CancelEventArgs) = CType(MyBase.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Recomputes whether saving is allowed: changes must be pending and the binder must allow
        ''' editing (no binder counts as allowed). Example: isModi True with Binder.EnableControls
        ''' False disables both save items. The items are Nothing when the layouts did not create
        ''' them. Any exception, including one from an eIsModiChanged handler, is caught here, so it
        ''' never reaches UpdateItem's Finally block or the binder callbacks.
        ''' </summary>
        Protected Overridable Sub OnIsModiChanged() Implements IDataCRUDEvents.OnIsModiChanged
            Try
                Dim boEnableControls As Boolean = (Binder Is Nothing OrElse Binder.EnableControls)
                If (mnuFileSave IsNot Nothing) Then mnuFileSave.Enabled = (isModi AndAlso boEnableControls)
                If (tbrSave IsNot Nothing) Then tbrSave.Enabled = (isModi AndAlso boEnableControls)
                ' The event is raised after the buttons are updated, so handlers see the final
                ' enabled state.
                If (MyBase.Events("eIsModiChanged") IsNot Nothing) Then
                    RaiseEvent eIsModiChanged(Me, EventArgs.Empty)
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Uses EventHandler(Of EventArgs), unlike the cancelable hooks, because it only signals a
        ''' change and nothing can veto it.
        ''' </summary>
        Public Custom Event eIsModiChanged As EventHandler(Of EventArgs) Implements IDataCRUDEvents.eIsModiChanged
            AddHandler(value As EventHandler(Of EventArgs))
                Dim delHandler As EventHandler(Of EventArgs) = CType(MyBase.Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("eIsModiChanged", value)
                Else
                    MyBase.Events("eIsModiChanged") = CType([Delegate].Combine(delHandler, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of EventArgs))
                Dim delHandler As EventHandler(Of EventArgs) = CType(MyBase.Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("eIsModiChanged", value)
                Else
                    MyBase.Events("eIsModiChanged") = CType([Delegate].Remove(delHandler, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim delHandler As EventHandler(Of EventArgs) = CType(MyBase.Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#Region "Funzioni base da NON Sovrascrivere"
        ''' <summary>
        ''' The base versions of OnNewItem, OnSync and OnUpdate all report failure. A derived form
        ''' must override them for NewItem, Sync and UpdateItem to succeed; otherwise NewItem and
        ''' Sync raise their error codes and UpdateItem leaves isModi True.
        ''' </summary>
        Protected Overridable Function OnNewItem() As Boolean Implements IDataCRUDEvents.OnNewItem
            Return False
        End Function

        Protected Overridable Function OnSync() As Boolean Implements IDataCRUDEvents.OnSync
            Return False
        End Function

        Protected Overridable Function OnUpdate() As Boolean Implements IDataCRUDEvents.OnUpdate
            Return False
        End Function
#End Region
#End Region

#Region "IFormManagerSupport Handling"

        ''' <summary>
        ''' Activate the Document with the given parameters 
        ''' </summary>
        ''' <param name="args">Containigns document parameters</param>
        ''' <returns>True if successful; otherwise, False </returns>
        Public Overridable Function ActivateWithParameters(args As OpenDocFormEventArgs) As Boolean Implements IFormManagerSupport(Of OpenDocFormEventArgs).ActivateWithParameters
            ' The base implementation ignores args and returns False; any activation behavior
            ' comes from overrides.
            Return False
        End Function
#End Region

#Region "Reports Handling - Base Implementation"
        ''' <summary>
        ''' When no report manager is set, proDisableButtons turns off every print, preview, export
        ''' and share item at load, and all report entry points return False.
        ''' </summary>
        Private rptReportManager As absReportMan
        Public Property ReportManager() As absReportMan Implements IReportSystemSupportBase.ReportManager
            Get
                Return rptReportManager
            End Get
            Protected Set(value As absReportMan)
                rptReportManager = value
            End Set
        End Property
#End Region

#Region "Protected classic Properties Control Handling"

#Region "Properties"
#End Region

#Region "General Run/Preview Functions"

        ''' <summary>
        ''' Needs a manager that can print. The user picks a report through ChooseReportExtended; if
        ''' no row comes back (nothing chosen), the call counts as successful and returns True
        ''' without printing. Otherwise the result is the print result.
        ''' </summary>
        Public Overridable Function PrintMe() As Boolean Implements IReportSystemSupportBase.PrintMe
            Dim boRes As Boolean = False
            If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrint()) Then
                Dim curRow As DataRow
                curRow = ReportManager.ChooseReportExtended(Me)
                If (curRow IsNot Nothing) Then
                    Dim eaPreview As ReportManagerParametersCancelEventArgs
                    ' Unlike preview, export and share, the arguments are built from the report
                    ' row alone, without the form.
                    eaPreview = New ReportManagerParametersCancelEventArgs(curRow)
                    boRes = proPrintMe(eaPreview)
                Else
                    boRes = True
                End If
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Same flow as PrintMe, but gated by CanPrintPreview, and the form is passed with the
        ''' chosen row.
        ''' </summary>
        Public Overridable Function PrintPreview() As Boolean Implements IReportSystemSupportBase.PrintPreview
            Dim boRes As Boolean = False
            If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrintPreview()) Then
                Dim curRow As DataRow
                curRow = ReportManager.ChooseReportExtended(Me)
                If (curRow IsNot Nothing) Then
                    Dim eaPreview As ReportManagerParametersCancelEventArgs
                    eaPreview = New ReportManagerParametersCancelEventArgs(curRow, Me)
                    boRes = proPrintPreview(eaPreview)
                Else
                    boRes = True
                End If
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Export is gated by CanPrint; there is no separate export capability check.
        ''' </summary>
        Public Overridable Function ExportMe() As Boolean Implements IReportSystemSupportBase.ExportMe
            Dim boRes As Boolean = False
            If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrint()) Then
                Dim curRow As DataRow
                curRow = ReportManager.ChooseReportExtended(Me)
                If (curRow IsNot Nothing) Then
                    Dim eaPreview As ReportManagerParametersCancelEventArgs
                    eaPreview = New ReportManagerParametersCancelEventArgs(curRow, Me)
                    boRes = proExportMe(eaPreview)
                Else
                    boRes = True
                End If
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Tries the OS share UI first; that needs OS support, a successful Init and IsSupported.
        ''' If any of the three fails, it falls back to the installed MAPI mail client. Example:
        ''' when Init returns False, the MAPI path runs; if no mail client name is found, code 208
        ''' is raised and the result is False.
        ''' </summary>
        Public Overridable Function ShareMe() As Boolean Implements IReportSystemSupportExtended.ShareMe, IReportSystemSupportBase.ShareMe
            Dim boRes As Boolean = False
            Dim dtmHelper As New DataTransferManagerHelper(Me)
            ' Check the OS Support
            Dim boCanShare As Boolean = dtmHelper.IsOperatingSystemSupported
            ' Init is called only when the OS check passes, and IsSupported is read only after a
            ' successful Init.
            If (boCanShare) Then
                If (dtmHelper.Init()) Then
                    boCanShare = dtmHelper.IsSupported
                Else
                    boCanShare = False
                End If
            End If
            ' The report choice happens only after the sharing route is settled, so the user is
            ' never asked to pick a report that cannot be shared.
            If (boCanShare) Then
                If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrint()) Then
                    Dim curRow As DataRow
                    curRow = ReportManager.ChooseReportExtended(Me)
                    If (curRow IsNot Nothing) Then
                        Dim eaPreview As ReportManagerParametersCancelEventArgs
                        eaPreview = New ReportManagerParametersCancelEventArgs(curRow, Me)
                        boRes = proShareMe(eaPreview, dtmHelper)
                    Else
                        boRes = True
                    End If
                End If
            Else
                ' Try with legacy OS
                Dim cMapi As New clMAPI
                ' An empty ClientName is treated as "no mail client", and sharing stops before any
                ' report is chosen.
                If (String.IsNullOrEmpty(cMapi.ClientName)) Then
                    ' No Mail Client detected
                    BaseApp.Current.EventMan.Generate(208)
                Else
                    If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrint()) Then
                        Dim curRow As DataRow
                        curRow = ReportManager.ChooseReportExtended(Me)
                        If (curRow IsNot Nothing) Then
                            Dim eaPreview As ReportManagerParametersCancelEventArgs
                            eaPreview = New ReportManagerParametersCancelEventArgs(curRow, Me)
                            boRes = proShareMe(eaPreview, cMapi)
                        Else
                            boRes = True
                        End If
                    End If
                End If
            End If
            Return boRes
        End Function

#End Region

#Region "Extended Run/Preview Function - With Full Reports Manager Parameter"

        ''' <summary>
        ''' When args is Nothing, this falls back to the interactive overload, which asks the user
        ''' for a report. Otherwise the chooser is skipped, but the manager must still exist and
        ''' CanPrint must be True.
        ''' </summary>
        Public Function PrintMe(args As ReportManagerParametersCancelEventArgs) As Boolean Implements IReportSystemSupportExtended.PrintMe
            Dim boRes As Boolean = False
            If args Is Nothing Then
                boRes = PrintMe()
            Else
                If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrint()) Then
                    boRes = proPrintMe(args)
                End If
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Same shape as the extended PrintMe, gated by CanPrintPreview.
        ''' </summary>
        Public Function PrintPreview(args As ReportManagerParametersCancelEventArgs) As Boolean Implements IReportSystemSupportExtended.PrintPreview
            Dim boRes As Boolean = False
            If args Is Nothing Then
                boRes = PrintPreview()
            Else
                If (ReportManager IsNot Nothing AndAlso ReportManager.CanPrintPreview()) Then
                    boRes = proPrintPreview(args)
                End If
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Same shape as the extended PrintMe, gated by CanPrint.
        ''' </summary>
        Public Function ExportMe(args As ReportManagerParametersCancelEventArgs) As Boolean Implements IReportSystemSupportExtended.ExportMe
            Dim boRes As Boolean = False
            If args Is Nothing Then
                boRes = ExportMe()
            Else
                If (ReportManager IsNot Nothing AndAlso
                    ReportManager.CanPrint()) Then
                    boRes = proExportMe(args)
                End If
            End If
            Return boRes
        End Function

#End Region

#Region "Protected Implementation Functions"
        ''' <summary>
        ''' Precondition: ReportManager is not Nothing, which every caller checks. The args are
        ''' stored on the manager and the same object is passed on. If OnPreparingDataForReport
        ''' returns False, nothing is printed and the result is False.
        ''' </summary>
        Protected Overridable Function proPrintMe(args As ReportManagerParametersCancelEventArgs) As Boolean
            Dim boRes As Boolean = False
            ReportManager.Parameters = args
            If (ReportManager.OnPreparingDataForReport(ReportManager.Parameters)) Then
                boRes = ReportManager.PrintReport(ReportManager.Parameters)
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Same preparation step as proPrintMe, ending in PrintPreview instead of PrintReport.
        ''' </summary>
        Protected Overridable Function proPrintPreview(args As ReportManagerParametersCancelEventArgs) As Boolean
            Dim boRes As Boolean = False
            ReportManager.Parameters = args
            If (ReportManager.OnPreparingDataForReport(ReportManager.Parameters)) Then
                boRes = ReportManager.PrintPreview(ReportManager.Parameters)
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Same preparation step, ending in ExportReport using the manager's stored parameters.
        ''' </summary>
        Protected Overridable Function proExportMe(args As ReportManagerParametersCancelEventArgs) As Boolean
            Dim boRes As Boolean = False
            ReportManager.Parameters = args
            If (ReportManager.OnPreparingDataForReport(ReportManager.Parameters)) Then
                boRes = ReportManager.ExportReport(ReportManager.Parameters)
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Exports the report to a new temporary PDF and opens a mail draft with it attached. The
        ''' draft subject is the tab text, and the body is the report title, a line break and the
        ''' application window title. Export exceptions go through EventMan; mail failures go to
        ''' GlobalLogger. Either one gives False.
        ''' </summary>
        Protected Overridable Function proShareMe(args As ReportManagerParametersCancelEventArgs, ByRef cMapi As clMAPI) As Boolean
            Dim boRes As Boolean = False
            ReportManager.Parameters = args
            If (ReportManager.OnPreparingDataForReport(ReportManager.Parameters)) Then
                ' The file name comes from TempFiles before the export, so the same path is both
                ' written by ExportReport and attached to the mail.
                Dim strReportFilename As String = TempFiles.AddFile("PDF")
                Try
                    frmLoadingWaitWin.ShowWaitWin()
                    boRes = ReportManager.ExportReport(strReportFilename,
                                                       ExportFormatType.PortableDocFormat)
                Catch ex As Exception
                    boRes = False
                    BaseApp.Current.EventMan.Generate(ex)
                Finally
                    ' Finally closes the wait window even when the export throws. The mail step
                    ' runs only after the window is gone and only if the export succeeded.
                    frmLoadingWaitWin.CloseForm()
                    If (boRes) Then
                        Try
                            ' Draft message creation
                            Dim strSubject As String = Me.TabText
                            Dim strBody As String = BaseApp.GetStringFormat("{0}{1}Inviato da {2}",
                                                                      ReportManager.Parameters.ReportTitle,
                                                                      Environment.NewLine,
                                                                      BaseApp.Current.WindowsTitle)
                            ' The attachment is added before SendMailPopup so the popup already
                            ' shows the PDF.
                            cMapi.AddAttachment(strReportFilename)
                            cMapi.SendMailPopup(strSubject, strBody)
                        Catch ex As Exception
                            boRes = False
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    End If
                End Try
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Same export and wait-window sequence as the MAPI overload, but the PDF is handed to the
        ''' OS share UI. The package title is the tab text, the description is the report title, and
        ''' the text is the description plus a line break and the window title.
        ''' </summary>
        Protected Overridable Function proShareMe(args As ReportManagerParametersCancelEventArgs, ByRef dtmHelper As DataTransferManagerHelper) As Boolean
            Dim boRes As Boolean = False
            ReportManager.Parameters = args
            If (ReportManager.OnPreparingDataForReport(ReportManager.Parameters)) Then
                Dim strReportFilename As String = TempFiles.AddFile("PDF")
                Try
                    frmLoadingWaitWin.ShowWaitWin()
                    boRes = ReportManager.ExportReport(strReportFilename,
                                                       ExportFormatType.PortableDocFormat)
                Catch ex As Exception
                    boRes = False
                    BaseApp.Current.EventMan.Generate(ex)
                Finally
                    frmLoadingWaitWin.CloseForm()
                    If (boRes) Then
                        Try
                            ' Draft message creation
                            dtmHelper.DataPackageTitle = Me.TabText
                            dtmHelper.DataPackageDescription = ReportManager.Parameters.ReportTitle
                            ' Built from DataPackageDescription, which was set one line earlier,
                            ' so the order of these assignments matters.
                            dtmHelper.DataPackageText = BaseApp.GetStringFormat("{0}{1}Inviato da {2}",
                                                                      dtmHelper.DataPackageDescription,
                                                                      Environment.NewLine,
                                                                      BaseApp.Current.WindowsTitle)

                            ' The file name is set last, just before ShowShareUI presents the
                            ' package.
                            dtmHelper.DataPackageFileName = strReportFilename
                            dtmHelper.ShowShareUI()
                        Catch ex As Exception
                            boRes = False
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                    End If
                End Try
            End If
            Return boRes
        End Function
#End Region

#End Region

#Region "Data Binding and classic validation management"

        ''' <summary>
        ''' Hidden from the designer, the property grid and serialization. It stays Nothing until
        ''' proBindControls or derived code sets it, and every check in this class treats Nothing as
        ''' valid with editing allowed.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property Binder() As Data.clVerySimpleBinder Implements IVerySimpleBinderSource.Binder
            Get
                Return cBinder
            End Get
            Protected Set(value As Data.clVerySimpleBinder)
                cBinder = value
            End Set
        End Property

        ''' <summary>
        ''' Creates the binder only once, and only when Source exists. Validation results go to
        ''' binder_eValidationCompleted, and the binder's modified notifications are routed into
        ''' OnIsModiChanged so the save items stay in step.
        ''' </summary>
        Protected Overridable Sub proBindControls()
            ' Bind automatico dei control se esiste uno source e non è ancora stato effettuato il binding
            If (Binder Is Nothing AndAlso
                Source IsNot Nothing) Then
                ' A local lambda, so this handler instance cannot be retrieved later for
                ' RemoveHandler.
                Dim evDelegate As EventHandler(Of FieldValueCancelEventArgs) = Sub(sender As Object, e As FieldValueCancelEventArgs)
                                                                                   OnIsModiChanged()
                                                                               End Sub
                Me.Binder = New Data.clVerySimpleBinder(Me, Source)
                AddHandler Me.Binder.eValidationCompleted, AddressOf binder_eValidationCompleted
                AddHandler Me.Binder.eIsModiChanged, evDelegate
            End If
        End Sub

        ''' <summary>
        ''' Fixes the default font of the child controls and, for forms implementing IAppWinStyle,
        ''' applies the theme when a theme manager exists. Does nothing in design mode.
        ''' </summary>
        Protected Overridable Sub proInitControls()
            If Not BaseApp.DesignMode Then
                BaseApp.FixDefaultFont(Me.Controls)
                If TypeOf Me Is IAppWinStyle AndAlso BaseApp.Current.ThemeMan IsNot Nothing Then
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Needs Parameters to be set. The window and tab text both come from
        ''' Parameters.Description. For IAppWinStyle forms, only the first ucHeaderPanel among the
        ''' title controls gets the caption, because the loop exits after it.
        ''' </summary>
        Protected Overridable Sub proUpdateTitle()
            If Not BaseApp.DesignMode Then
                Me.Text = Me.Parameters.Description
                Me.TabText = Me.Text
                If (TypeOf Me Is IAppWinStyle) Then
                    Dim frmapp As IAppWinStyle = CType(Me, IAppWinStyle)
                    For Each ctl As Control In frmapp.TitleControls
                        If TypeOf ctl Is ucHeaderPanel Then
                            Dim ctlHeader As ucHeaderPanel = CType(ctl, ucHeaderPanel)
                            ctlHeader.CaptionText = Me.Text
                            Exit For
                        End If
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handle the SyncBinder isModiChanged event
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        <Browsable(False)>
        Protected Overridable ReadOnly Property IsModiDelegate() As EventHandler(Of EventArgs)
            Get
                ' Created lazily and cached, so each read returns the same delegate instance. That
                ' lets callers pass the same reference to both AddHandler and RemoveHandler.
                If (delIsModiDelegate Is Nothing) Then
                    delIsModiDelegate = Sub(sender As Object, e As EventArgs)
                                            OnIsModiChanged()
                                        End Sub
                End If
                Return delIsModiDelegate
            End Get
        End Property
        Private delIsModiDelegate As EventHandler(Of EventArgs) = Nothing
        ''' <summary>
        ''' Attached only at runtime by the constructor. The title is set before the buttons are
        ''' updated, and both happen after the form's components and layouts exist.
        ''' </summary>
        Private Sub frmDoc_Load(sender As Object, e As EventArgs)
            Me.proUpdateTitle()
            Me.proDisableButtons()
        End Sub

        ''' <summary>
        ''' Asks about unsaved changes only when isModi is True and proErrUnsaved returned True. Yes
        ''' saves under a wait cursor and closes only if the save succeeds. No closes and discards
        ''' the changes. Cancel keeps the form open. Any other result leaves e.Cancel as the caller
        ''' set it.
        ''' </summary>
        Private Sub frmDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            If (isModi AndAlso proErrUnsaved()) Then
                Dim enRes As Log.enMsgBoxResult = BaseApp.Current.EventMan.Display
                Select Case enRes
                    Case Log.enMsgBoxResult.Yes
                        Dim boRes As Boolean = False
                        Using New clWaitCursor
                            boRes = UpdateItem()
                        End Using
                        If boRes Then
                            e.Cancel = False
                        Else
                            ' Shows the error that proErrUpdateItem queued during the failed save,
                            ' then keeps the form open so the user can correct it.
                            BaseApp.Current.EventMan.Display()
                            e.Cancel = True
                        End If
                    Case Log.enMsgBoxResult.No
                        e.Cancel = False
                    Case Log.enMsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        End Sub


        ''' <summary>
        ''' A sender of Nothing means a form-level result, reported through proERRValidation, which
        ''' does nothing when the text is empty. Otherwise the sender is the control that was
        ''' checked: a non-empty message puts a warning tooltip and an error icon on it, and an
        ''' empty one clears both. The casts throw if the sender is not a Control.
        ''' </summary>
        Private Sub binder_eValidationCompleted(sender As Object, e As EventArgs(Of String))
            If sender Is Nothing Then
                Me.proERRValidation(e.Value)
            Else
                If Not String.IsNullOrEmpty(e.Value) Then
                    Me.tipError.IsBalloon = False
                    Me.tipError.ToolTipIcon = ToolTipIcon.Warning
                    Me.tipError.ToolTipTitle = BaseApp.GetString("Valore errato")
                    Me.tipError.ShowAlways = True
                    Me.tipError.SetToolTip(CType(sender, Control), e.Value)
                    Me.errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
                    Me.errProv.SetIconAlignment(CType(sender, Control), ErrorIconAlignment.MiddleLeft)
                    Me.errProv.SetError(CType(sender, Control), e.Value)
                Else
                    Me.tipError.SetToolTip(CType(sender, Control), String.Empty)
                    Me.errProv.SetError(CType(sender, Control), String.Empty)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Backing field for Binder; Nothing means the form has no automatic binding.
        ''' </summary>
        Private cBinder As Data.clVerySimpleBinder = Nothing
#End Region

#Region "Menu and Bar common style command item layout declaration"

        ''' <summary>
        ''' With no subscribers the command counts as not handled and the result is False. Otherwise
        ''' the result is True unless a handler set Cancel. frmDoc_ExecuteUICommand is subscribed by
        ''' InitializeCommands, so there is normally at least one handler.
        ''' </summary>
        Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
            Dim boRes As Boolean = False
            If MyBase.Events("ExecuteUICommand") IsNot Nothing Then
                Dim ea As New ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent ExecuteUICommand(sender, ea)
                boRes = Not ea.Cancel
            End If
            Return boRes
        End Function

        ''' <summary>
        ''' Stored under the "ExecuteUICommand" key using the same Events-list pattern as the CRUD
        ''' hooks.
        ''' </summary>
        Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim delHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(MyBase.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("ExecuteUICommand", value)
                Else
                    MyBase.Events("ExecuteUICommand") = CType([Delegate].Combine(delHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim delHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(MyBase.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("ExecuteUICommand", value)
                Else
                    MyBase.Events("ExecuteUICommand") = CType([Delegate].Remove(delHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
                Dim delHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(MyBase.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Same shape as OnExecuteUICommand, raised when a drop-down opens. The form's own handler
        ''' changes nothing, so the result is True unless another subscriber cancels.
        ''' </summary>
        Protected Function OnDropDownOpeningUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
            Dim boRes As Boolean = False
            If MyBase.Events("DropDownOpeningUICommand") IsNot Nothing Then
                Dim ea As New ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent DropDownOpeningUICommand(sender, ea)
                boRes = Not ea.Cancel
            End If
            Return boRes
        End Function

        Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim delHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(MyBase.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.AddHandler("DropDownOpeningUICommand", value)
                Else
                    MyBase.Events("DropDownOpeningUICommand") = CType([Delegate].Combine(delHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim delHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(MyBase.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If delHandler Is Nothing Then
                    MyBase.Events.RemoveHandler("DropDownOpeningUICommand", value)
                Else
                    MyBase.Events("DropDownOpeningUICommand") = CType([Delegate].Remove(delHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
                Dim delHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(MyBase.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If delHandler IsNot Nothing Then
                    delHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#Region "Classic Property Declaration for MenuLayout and BarLayout properties"
        ''' <summary>
        ''' The layout key passed to clContextMenuManager.CreateItems for the menu strip. An
        ''' override that returns an empty string skips menu creation. It is read during
        ''' construction.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable ReadOnly Property MenuLayout() As String
            Get
                Return "DOC.MENU"
            End Get
        End Property

        ''' <summary>
        ''' The layout key for the main toolbar. If both this and MenuLayout are empty,
        ''' InitializeCommands attaches no handlers at all.
        ''' </summary>
        <Browsable(False)>
        <EditorBrowsable(EditorBrowsableState.Never)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable ReadOnly Property BarLayout() As String
            Get
                Return "DOC.BAR"
            End Get
        End Property

        Private Sub frmDoc_DropDownOpeningUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        End Sub

        ''' <summary>
        ''' Skips commands another handler has already marked Managed. Known item names are
        ''' dispatched, and unknown names set Managed back to False so other handlers can take them.
        ''' Only save and share failures are shown to the user; print, preview and export failures
        ''' only set Cancel. Example: tbrSave while modified, with UpdateItem returning False, gives
        ''' Cancel True and shows the queued error.
        ''' </summary>
        Private Sub frmDoc_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
            If Not e.Managed Then
                Dim boIsOK As Boolean = True
                Dim boDisplay As Boolean = False
                e.Managed = True
                Select Case e.Name
                    Case "mnuFileSave", "tbrSave"
                        ' When nothing is modified, save does nothing and boIsOK stays True, so
                        ' the command succeeds.
                        If (Me.isModi) Then
                            boDisplay = True
                            Using New clWaitCursor
                                boIsOK = Me.UpdateItem()
                            End Using
                        End If
                    Case "mnuFileExport", "tbrExport"
                        boIsOK = Me.ExportMe()
                    Case "mnuFilePrint", "tbrPrint"
                        boIsOK = Me.PrintMe()
                    Case "mnuFilePrintPreview", "tbrPrintPreview"
                        boIsOK = Me.PrintPreview()
                    Case "mnuFileShare", "tbrShare"
                        boDisplay = True
                        boIsOK = Me.ShareMe()
                    Case "mnuWindowClose"
                        ' Closing goes through frmDoc_FormClosing, so the unsaved-changes prompt
                        ' still applies.
                        Me.Close()
                    Case Else
                        e.Managed = False
                End Select
                ' Unknown commands and window close leave boIsOK True, so for them Cancel is
                ' always cleared.
                If (Not boIsOK) Then
                    e.Cancel = True
                    If (boDisplay) Then
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    e.Cancel = False
                End If
            End If
        End Sub
        ''' <summary>
        ''' Detaches the three command handlers, including itself, once the form is closed, so the
        ''' closed form no longer responds to these command events.
        ''' </summary>
        Private Sub frmDoc_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
            RemoveHandler Me.DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
            RemoveHandler Me.ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
        End Sub

        ''' <summary>
        ''' Create all Menu and Bar common style Controls and bind all events
        ''' </summary>
        Private Sub InitializeCommands()
            ' Runs when at least one of the two layout keys is non-empty.
            If (Not String.IsNullOrEmpty(Me.MenuLayout) Or Not String.IsNullOrEmpty(Me.BarLayout)) Then
                ' The handlers are attached first. If anything later throws, the Catch removes all
                ' three and logs the error, but items already added to the strips stay in place.
                Try
                    ' Aggancio gli handlers
                    AddHandler Me.DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
                    AddHandler Me.ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
                    AddHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
                    ' Creo i menu items in memoria

                    Dim arrMenuItems As ToolStripItem() = If(Not String.IsNullOrEmpty(Me.MenuLayout),
                        clContextMenuManager.CreateItems(Me.MenuLayout, Nothing, Me), Nothing)
                    ' Each array is Nothing when its layout key is empty. Both the menu and the
                    ' bar pass the form as context to CreateItems.
                    Dim arrBarItems As ToolStripItem() = If(Not String.IsNullOrEmpty(Me.BarLayout),
                        clContextMenuManager.CreateItems(Me.BarLayout, Nothing, Me), Nothing)

                    ' Valorizzo la icon size se alcuni menu items sono programmati
                    If (arrMenuItems IsNot Nothing AndAlso arrMenuItems.Length > 0) Then
                        ' The icon size comes from the theme's preferred size for document menus
                        ' and is set before the items are added, when a theme manager exists.
                        If BaseApp.Current.ThemeMan IsNot Nothing Then
                            ' The image scaling size is set before the items are added, so they
                            ' are laid out at the theme's preferred size for document menus.
                            Me.barMenu.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(
                                BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.DocumentsMenuStrip))
                        End If

                        ' Aggiungo gli items alla toolbar
                        Me.barMenu.Items.AddRange(arrMenuItems)

                        ' Only the direct drop-down items of the "mnuFile" entry are searched. The
                        ' references are cached so OnIsModiChanged and the proDisable* methods can
                        ' toggle them later. A cast that fails because an item is not a
                        ' ToolStripMenuItem lands in the outer Catch.
                        If (Me.barMenu.Items.ContainsKey("mnuFile")) Then
                            Dim mnuFile As ToolStripMenuItem = CType(Me.barMenu.Items("mnuFile"), ToolStripMenuItem)

                            For Each mnuItem As ToolStripItem In mnuFile.DropDownItems
                                Select Case mnuItem.Name
                                    Case "mnuFileSave"
                                        Me.mnuFileSave = CType(mnuItem, ToolStripMenuItem)
                                    Case "mnuFileExport"
                                        Me.mnuFileExport = CType(mnuItem, ToolStripMenuItem)
                                    Case "mnuFilePrint"
                                        Me.mnuFilePrint = CType(mnuItem, ToolStripMenuItem)
                                    Case "mnuFilePrintPreview"
                                        Me.mnuFilePrintPreview = CType(mnuItem, ToolStripMenuItem)
                                    Case "mnuFileShare"
                                        Me.mnuFileShare = CType(mnuItem, ToolStripMenuItem)
                                End Select
                            Next
                        End If
                    End If
                    ' Valorizzo la icon size se alcuni menu items sono programmati
                    If (arrBarItems IsNot Nothing AndAlso arrBarItems.Length > 0) Then
                        If BaseApp.Current.ThemeMan IsNot Nothing Then
                            ' Same ordering as for the menu: the scaling comes from the theme's
                            ' document-toolbar size and is applied before AddRange.
                            Me.barMain.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(
                                BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.DocumentsToolStrip))
                        End If

                        ' Aggiungo gli items alla toolbar
                        Me.barMain.Items.AddRange(arrBarItems)

                        ' Scans every top-level item of barMain, including items placed there
                        ' before AddRange. Each matching name must be a ToolStripButton for the
                        ' cast to succeed.
                        For Each tbrItem As ToolStripItem In Me.barMain.Items
                            Select Case tbrItem.Name
                                Case "tbrSave"
                                    Me.tbrSave = CType(tbrItem, ToolStripButton)
                                Case "tbrExport"
                                    Me.tbrExport = CType(tbrItem, ToolStripButton)
                                Case "tbrPrint"
                                    Me.tbrPrint = CType(tbrItem, ToolStripButton)
                                Case "tbrPrintPreview"
                                    Me.tbrPrintPreview = CType(tbrItem, ToolStripButton)
                                Case "tbrShare"
                                    Me.tbrShare = CType(tbrItem, ToolStripButton)
                            End Select
                        Next
                    End If
                Catch ex As Exception
                    RemoveHandler Me.DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
                    RemoveHandler Me.ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
                    RemoveHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End Sub
#End Region

#Region "Property base collegati alle voci standard dei Menu"

        ' Toolbars & Status & Menu disponibili in ogni frmDoc applicativo  *****
        Private mnuFileSave As ToolStripMenuItem = Nothing
        ''' <summary>
        ''' All these references stay Nothing when the layouts do not define the matching names, and
        ''' every use checks for Nothing first.
        ''' </summary>
        Private mnuFileExport As ToolStripMenuItem = Nothing
        Private mnuFilePrint As ToolStripMenuItem = Nothing
        Private mnuFilePrintPreview As ToolStripMenuItem = Nothing
        Private mnuFileShare As ToolStripMenuItem = Nothing

        ''' <summary>
        ''' The toolbar counterparts of the menu references above; they are filled only from items
        ''' found at the top level of barMain.
        ''' </summary>
        Private tbrSave As ToolStripButton = Nothing
        Private tbrExport As ToolStripButton = Nothing
        Private tbrPrint As ToolStripButton = Nothing
        Private tbrPrintPreview As ToolStripButton = Nothing
        Private tbrShare As ToolStripButton = Nothing
#End Region

#End Region

#Region "Menu/Bar ToolStrip or MenuStrip common control handling"

        ''' <summary>
        ''' Save is enabled only when changes are pending and the binder allows editing. The report
        ''' items are disabled only when there is no report manager; with a manager they keep
        ''' whatever state they already had.
        ''' </summary>
        Protected Overridable Sub proDisableButtons()
            Dim boCanSave As Boolean = Me.Binder Is Nothing OrElse
                Me.Binder.EnableControls
            Me.proDisableSaveButtons(Me.isModi AndAlso boCanSave)
            If Me.ReportManager Is Nothing Then
                Me.proDisableReportButtons(False)
            End If
        End Sub

        ''' <summary>
        ''' Sets both save items to one value. Errors are logged rather than thrown, and nothing is
        ''' done in design mode.
        ''' </summary>
        Protected Overridable Sub proDisableSaveButtons(boEnabledValue As Boolean)
            Try
                If Not BaseApp.DesignMode Then
                    If Me.mnuFileSave IsNot Nothing Then Me.mnuFileSave.Enabled = boEnabledValue
                    If Me.tbrSave IsNot Nothing Then Me.tbrSave.Enabled = boEnabledValue
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Sets every export, print, preview and share item, on the menu and on the toolbar, to one
        ''' value. A missing item is skipped and errors are logged.
        ''' </summary>
        Protected Overridable Sub proDisableReportButtons(boEnabledValue As Boolean)
            Try
                If Not BaseApp.DesignMode Then
                    If Me.mnuFileExport IsNot Nothing Then Me.mnuFileExport.Enabled = boEnabledValue
                    If Me.mnuFilePrint IsNot Nothing Then Me.mnuFilePrint.Enabled = boEnabledValue
                    If Me.mnuFilePrintPreview IsNot Nothing Then Me.mnuFilePrintPreview.Enabled = boEnabledValue
                    If Me.mnuFileShare IsNot Nothing Then Me.mnuFileShare.Enabled = boEnabledValue

                    If Me.tbrExport IsNot Nothing Then Me.tbrExport.Enabled = boEnabledValue
                    If Me.tbrPrint IsNot Nothing Then Me.tbrPrint.Enabled = boEnabledValue
                    If Me.tbrPrintPreview IsNot Nothing Then Me.tbrPrintPreview.Enabled = boEnabledValue
                    If Me.tbrShare IsNot Nothing Then Me.tbrShare.Enabled = boEnabledValue
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
#End Region

#Region "Properties"

#Region "Binder Source for all Special frmDoc Based CRUD forms"
        ''' <summary>
        ''' Created in the constructor at runtime only. It is the Source handed to the binder and
        ''' the target of EndEdit and CancelEdit.
        ''' </summary>
        Private bsSource As BindingSource

        Public Overridable ReadOnly Property Source() As BindingSource Implements IVerySimpleBinderSource.Source
            Get
                Return bsSource
            End Get
        End Property

        ''' <summary>
        ''' Has the signature of the binder's field-value events and forwards to OnIsModiChanged.
        ''' </summary>
        Private Sub bw(sender As Object, e As FieldValueCancelEventArgs)
            OnIsModiChanged()
        End Sub
#End Region

#End Region

    End Class
End Namespace
