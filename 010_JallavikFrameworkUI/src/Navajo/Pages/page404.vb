' Error page for HTTP 404 built on pageError, with English text when the localisation is "en" in
' any letter case and Italian otherwise.
Namespace Navajo.Pages
Public Class page404
    Inherits pageError

#Region " Properties "
    Public Overrides ReadOnly Property ErrorCode As Integer
        Get
            Return 404
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorText As String
        Get
            If Framework.App.BaseApp.Localisation.ToLowerInvariant = "en" Then
                Return "Page Not Found"
            Else
                Return "Pagina non trovata"
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorDescription As String
        Get
            ' Parameters are not shown, so the body holds only the heading.
            Return String.Empty
        End Get
    End Property
#End Region

End Class
End Namespace
