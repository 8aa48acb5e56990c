' Part of the main MDI window, plus a small StringRes class with two shared Object fields. Two
' async hooks answer the Nduja key-status and update checks by deferring to delegates; with no
' delegate they return Unknown and False. The autosave terminate handler reads T_VisibleDoc, set
' by the run before it fires, and writes the result into the task wrapper and the global log. The
' unsaved-consumer handler keeps UnsavedFactoryConsumers in step with each sender's isModi flag.
' It then enables or disables Save All in both the menu and the toolbar.
Imports Jallavik.Macchine.Core
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Extensions
Imports Jallavik.Framework.Nduja
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.Security
Imports Jallavik.Framework.Security.Token
Imports Jallavik.Framework.Text
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Messages.Localized
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.Events
Imports Jallavik.Framework.Windows.Forms
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.Users
Imports Jallavik.Macchine.Datasets
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Jallavik.Macchine
''' <summary>
''' Both shared fields are typed Object and start as Nothing, so readers must cast them and allow
''' for Nothing.
''' </summary>
Public Class StringRes

    Public Shared TEZ As Object = Nothing
    Public Shared TEA As Object = Nothing

End Class
End Namespace
Namespace Global.Jallavik.Macchine.App


Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form
    Implements IAutoUpdaterBaseListener, IAsyncNdujaCheckSupport, IGlobalLoggerExtendedListener, ITaskTarget

#Region " Nduja "

    ''' <summary>
    ''' With no delegate set, the result is Unknown. Otherwise the method awaits the delegate and
    ''' returns whatever value the delegate leaves in eventArg.Value.
    ''' </summary>
    Protected Overridable Async Function OnNdujaCheckStatusAsync() As Task(Of enNdujaKeyStatus) Implements IAsyncNdujaCheckSupport.OnNdujaCheckStatusAsync
        Dim eventArg As CancelEventArgs(Of enNdujaKeyStatus) = Nothing
        Dim bIsInDemoMode As Boolean = False
        If Me.NdujaCheckStatusAsyncDelegate IsNot Nothing Then
            ' Seeding Unknown means a delegate that never sets Value yields the same answer as
            ' having no delegate at all.
            eventArg = New CancelEventArgs(Of enNdujaKeyStatus)(enNdujaKeyStatus.Unknown) 'Indetermined
            eventArg.Cancel = False
            bIsInDemoMode = Await Me.NdujaCheckStatusAsyncDelegate.Invoke(Me, eventArg)
            Return eventArg.Value
        End If
        Return enNdujaKeyStatus.Unknown
    End Function

    ''' <summary>
    ''' Unlike the status check, the result here is the delegate's own awaited Boolean. With no
    ''' delegate, it falls back to False.
    ''' </summary>
    Protected Overridable Async Function OnNdujaCheckUpdatesAsync() As Task(Of Boolean) Implements IAsyncNdujaCheckSupport.OnNdujaCheckUpdatesAsync
        Dim args As CancelEventArgs = Nothing
        If NdujaCheckUpdatesAsyncDelegate IsNot Nothing Then
            args = New CancelEventArgs(False)
            Return Await NdujaCheckUpdatesAsyncDelegate.Invoke(Me, args)
        End If
        Return False 'default
    End Function

#End Region

#Region " Scheduler "

    ''' <summary>Number of document windows the last autosave run saved (target_TaskExecute), which the terminate handler reports.</summary>
    Private T_VisibleDoc As Integer

    ''' <summary>The autosave task's terminate handler (TaskTerminateDelegate, set by target_TaskExecute after a run that was not cancelled).</summary>
    Private Sub hdlOnDocumentsBackupRegistered(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
        Dim sStatusMessage As String

        ' With T_VisibleDoc = 3 the message reads "Salvataggio automatico di 3 finestre di
        ' documento".
        sStatusMessage = BaseApp.GetStringFormat("Salvataggio automatico di {0} finestre di documento", T_VisibleDoc.ToString)
        ' Clearing the exception and storing the message marks this run as successful on the task
        ' wrapper. Cancel = False then reports success to the scheduler.
        e.Value.LastTriggerException = Nothing
        e.Value.LastTriggerStatusMessage = sStatusMessage
        BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Info, sStatusMessage)
        e.Cancel = False 'Ok

    End Sub

#End Region

#Region " Unsaved Controls "

    ''' <summary>
    ''' The state comes from the sending consumer (defFCSender), the document whose isModi changed.
    ''' </summary>
    Private Sub hdlUnsavedFactoryConsumer_EditingChanged(ByVal senderdel As Object, ByVal edel As EventArgs)
        Dim boHasUnsavedObjects As Boolean = False
        Dim boRefreshToolTip As Boolean = False
        ' TryCast yields Nothing for a sender that does not implement IFactoryConsumerState; in
        ' that case the handler changes nothing.
        Dim defFCSender As Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumerState = TryCast(senderdel, Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumerState)

        If defFCSender IsNot Nothing Then 'Always!
            'For each client form decides if save the mdiMain menu and toolbar button
            'related to the whole application

            'First decide if add or remove the bad guy... :)
            If defFCSender.isModi Then
                ' The Contains checks keep the list free of duplicates, so Count equals the number
                ' of distinct modified consumers. The tooltip is refreshed only when membership
                ' actually changed.
                If Not Me.UnsavedFactoryConsumers.Contains(defFCSender) Then
                    Me.UnsavedFactoryConsumers.Add(defFCSender)
                    boRefreshToolTip = True
                End If
            Else 'Not modified
                If Me.UnsavedFactoryConsumers.Contains(defFCSender) Then
                    Me.UnsavedFactoryConsumers.Remove(defFCSender)
                    boRefreshToolTip = True
                End If
            End If
            'Then decides if one or more dirty BllBaseClass are still present
            If Me.UnsavedFactoryConsumers.Count > 0 Then boHasUnsavedObjects = True

            ' The menu item and toolbar button share one flag: enabled only while at least one
            ' consumer stays modified. The flag is recomputed on every event, even when membership
            ' did not change.
            Me.mnuFileSaveAll.Enabled = boHasUnsavedObjects
            Me.buSaveAll.Enabled = boHasUnsavedObjects

            'An tooltip for the entire application
            If boRefreshToolTip Then Me.priRefreshSaveAllToolTip()
        End If

    End Sub

#End Region

End Class
End Namespace
