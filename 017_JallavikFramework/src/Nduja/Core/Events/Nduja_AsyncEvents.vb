' Delegates for asynchronous Nduja handlers: each takes a sender and an event-args type
' constrained per delegate, and returns Task(Of Boolean) so the caller awaits the handler's
' answer.
Imports System.Threading.Tasks

Namespace Jallavik.Framework.Nduja.Core.Events

#Region " DELEGATES "

    Public Delegate Function NdujaActivationWithCredentialsAsyncEventHandler(Of TEventArgs As StartCheckNdujaCredentialsEventArgs)(ByVal sender As Object, e As TEventArgs) As Task(Of Boolean)

    Public Delegate Function NdujaCheckStatusAsyncCancelEventHandler(Of TCancelEventArgs As CancelEventArgs(Of Jallavik.Framework.Nduja.Core.Enums.enNdujaKeyStatus))(ByVal sender As Object, e As TCancelEventArgs) As Task(Of Boolean)

    ''' <summary>
    ''' Unlike its neighbours, this one is constrained to the standard
    ''' System.ComponentModel.CancelEventArgs, which carries only the Cancel flag.
    ''' </summary>
    Public Delegate Function NdujaCheckUpdatesAsyncCancelEventHandler(Of TCancelEventArgs As System.ComponentModel.CancelEventArgs)(ByVal sender As Object, e As TCancelEventArgs) As Task(Of Boolean)

    Public Delegate Function NdujaDownloadUpdatesAsyncCancelEventHandler(Of TCancelEventArgs As CancelEventArgs(Of String))(ByVal sender As Object, e As TCancelEventArgs) As Task(Of Boolean)

#End Region

End Namespace
