' Error page for HTTP 500 built on pageError, with English or Italian text from the localisation
' and a description that lists every parameter as a heading and its text.
Namespace Navajo.Pages
Public Class page500
    Inherits pageError

#Region " Properties "
    Public Overrides ReadOnly Property ErrorCode As Integer
        Get
            Return 500
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorText As String
        Get
            ' The comparison is on the lower-cased localisation, so "EN" and "en" both select
            ' English.
            If Framework.App.BaseApp.Localisation.ToLowerInvariant = "en" Then
                Return "Internal Server Error"
            Else
                Return "Errore interno del server"
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ErrorDescription As String
        Get
            ' Both key and value are HTML-encoded, and newlines in the value become <br> after
            ' encoding. Example: key "Error", value "x>1" gives <h3>Error</h3><p>x&gt;1</p>.
            If Parameters IsNot Nothing AndAlso Parameters.Count > 0 Then
                Dim sb As New System.Text.StringBuilder(1024)

                For Each kvp As KeyValuePair(Of String, String) In Parameters
                    Dim sDescription As String = System.Net.WebUtility.HtmlEncode(kvp.Value)
                    sDescription = sDescription.Replace(Environment.NewLine, "<br>")
                    sb.AppendFormat("<h3>{0}</h3><p>{1}</p>", System.Net.WebUtility.HtmlEncode(kvp.Key), sDescription)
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
