' Synchronous handler delegate for starting a Nduja credentials check; it returns nothing.
Namespace Jallavik.Framework.Nduja.Core.Events

#Region " DELEGATES "

    Public Delegate Sub StartCheckNdujaCredentialsEventHandler(Of TEventArgs As StartCheckNdujaCredentialsCancelEventArgs)(ByVal sender As Object, e As TEventArgs)

#End Region

End Namespace
