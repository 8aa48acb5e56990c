' Carries a user name and password to handlers of a credential-check start event, which can stop
' the check by setting the inherited Cancel flag; both values are set once and read-only.
Namespace Jallavik.Framework.Nduja
    Public Class StartCheckNdujaCredentialsCancelEventArgs : Inherits System.ComponentModel.CancelEventArgs
        Private sUserName As String
        Private sPassword As String
        Public ReadOnly Property UserName() As String
            Get
                Return sUserName
            End Get
        End Property
        Public ReadOnly Property Password() As String
            Get
                Return sPassword
            End Get
        End Property

        ''' <summary>
        ''' Both strings are stored exactly as passed, with no check for Nothing or empty values.
        ''' </summary>
        Public Sub New(ByVal sNewUserName As String, ByVal sNewPassword As String)
            sUserName = sNewUserName
            sPassword = sNewPassword
        End Sub
    End Class
End Namespace
