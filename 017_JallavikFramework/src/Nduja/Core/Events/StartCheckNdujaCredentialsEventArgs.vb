Imports System.ComponentModel

Namespace Jallavik.Framework.Nduja.Core.Events

    ''' <summary>
    ''' Event args for Nduja check credentials cancel event
    ''' </summary>
    Public Class StartCheckNdujaCredentialsCancelEventArgs : Inherits CancelEventArgs

        Public ReadOnly Property UserName As String
        Public ReadOnly Property Password As String

        ''' <summary>
        ''' Credentials are kept exactly as passed, with no check for Nothing or empty values, and
        ''' cannot be changed after construction.
        ''' </summary>
        Public Sub New(sNewUserName As String, sNewPassword As String)
            UserName = sNewUserName
            Password = sNewPassword
        End Sub

    End Class

    ''' <summary>
    ''' Event args for Nduja check credentials event
    ''' </summary>
    Public Class StartCheckNdujaCredentialsEventArgs: Inherits EventArgs

        Public ReadOnly Property UserName As String
        Public ReadOnly Property Password As String

        ''' <summary>
        ''' Same two values as the cancel variant, but without a Cancel flag.
        ''' </summary>
        Public Sub New(sNewUserName As String, sNewPassword As String)
            UserName = sNewUserName
            Password = sNewPassword
        End Sub

    End Class

End Namespace
