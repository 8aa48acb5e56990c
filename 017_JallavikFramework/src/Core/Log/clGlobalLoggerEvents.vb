Imports Jallavik.Framework.Users

Namespace Jallavik.Framework.Core.Log

#Region " DELEGATES "

    ''' <summary>
    ''' Delegate for the event fired when a new question requires authorization
    ''' </summary>
    Public Delegate Function deleEventAuthorizationRequired(ByVal iIDRif As Integer, ByVal objInvoker As Object, ByVal cSecurityAuthorization As clAutorizzazioneUtente) As enMsgBoxResult

    ''' <summary>
    ''' Delegate for the event fired when process returns
    ''' </summary>
    Public Delegate Sub deleEventDisplayAsyncronous(ByVal iIDRif As Integer, ByVal iRisp As enMsgBoxResult)

#End Region

End Namespace
