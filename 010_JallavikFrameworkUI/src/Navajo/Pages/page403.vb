' Error page for HTTP 403 built on pageError, choosing English or Italian text from the
' application localisation and listing each passed parameter value as a paragraph.
Namespace Navajo.Pages
Public Class page403
    Inherits pageError

#Region " Properties "
    Public Overrides ReadOnly Property ErrorCode As Integer
        Get
            Return 403
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorText As String
        Get
            If Framework.App.BaseApp.Localisation.ToLowerInvariant = "en" Then
                Return "Access Denied"
            Else
                Return "Accesso negato"
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorDescription As String
        Get
            ' Keys are ignored; each value is HTML-encoded before newlines become <br>, so the
            ' inserted tag is not escaped. Example: "a<b" + NewLine + "c" gives
            ' <p>a&lt;b<br>c</p>.
            If Parameters IsNot Nothing AndAlso Parameters.Count > 0 Then
                Dim sb As New System.Text.StringBuilder(1024)

                For Each kvp As KeyValuePair(Of String, String) In Parameters
                    Dim sDescription As String = System.Net.WebUtility.HtmlEncode(kvp.Value)
                    sDescription = sDescription.Replace(Environment.NewLine, "<br>")
                    sb.AppendFormat("<p>{0}</p>", sDescription)
                Next

                Return sb.ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property
#End Region

End Class
End Namespace
