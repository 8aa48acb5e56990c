' Interfaces for objects that run Nduja status, update and credential-activation checks
' asynchronously; each handler delegate is handed in through a write-only property, and each check
' starts from an On…Async method returning a Task.
Imports System.Threading.Tasks
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace Jallavik.Framework.Nduja.Core.Interfaces

#Region " ASYNC SUPPORTS "

#Region " Check stuff "

    Public Interface IAsyncNdujaCheckSupport
        ''' <summary>
        ''' Write-only: the handler can be set but not read back through this interface.
        ''' </summary>
        WriteOnly Property NdujaCheckStatusAsyncDelegate As NdujaCheckStatusAsyncCancelEventHandler(Of CancelEventArgs(Of enNdujaKeyStatus))
        WriteOnly Property NdujaCheckUpdatesAsyncDelegate As NdujaCheckUpdatesAsyncCancelEventHandler(Of System.ComponentModel.CancelEventArgs)
        ''' <summary>
        ''' Returns the key status itself, whereas the status handler delegate returns only Task(Of
        ''' Boolean).
        ''' </summary>
        Function OnNdujaCheckStatusAsync() As Task(Of enNdujaKeyStatus)
        Function OnNdujaCheckUpdatesAsync() As Task(Of Boolean)
    End Interface

#End Region

#Region " Activation stuff "

    Public Interface IAsyncNdujaActivationSupport

#Region " PROPERTIES "

        WriteOnly Property NdujaActivationWithCredentialsAsyncDelegate As NdujaActivationWithCredentialsAsyncEventHandler(Of StartCheckNdujaCredentialsEventArgs)

#End Region

#Region " METHODS "

        Function OnNdujaActivationWithCredentialsAsync() As Task(Of Boolean)

#End Region

    End Interface


#End Region

#End Region

End Namespace
