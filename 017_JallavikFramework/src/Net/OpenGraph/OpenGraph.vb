' The Open Graph data (og: meta tags) of a web page. The RSS channel here and the news bars
' of the web pages read Title and Image.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Jallavik.Framework.Net.OpenGraph

    ''' <summary>
    ''' The og: properties of a page: Title, Type, Image, Url, Description, SiteName, and all of them
    ''' by name in Metadata.
    ''' </summary>
    Public Class OpenGraph

        Private Shared ReadOnly rxMeta As New Regex("<meta\s[^>]*>", RegexOptions.IgnoreCase)
        Private Shared ReadOnly rxAttr As New Regex("(\w[\w:-]*)\s*=\s*(""([^""]*)""|'([^']*)')", RegexOptions.IgnoreCase)

        Public ReadOnly Property Metadata As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Property OriginalUrl As Uri

        Public ReadOnly Property Title As String
            Get
                Return priGet("title")
            End Get
        End Property

        Public ReadOnly Property Type As String
            Get
                Return priGet("type")
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return priGet("description")
            End Get
        End Property

        Public ReadOnly Property SiteName As String
            Get
                Return priGet("site_name")
            End Get
        End Property

        ''' <summary>The page image, made absolute against the page address; Nothing when the page has none.</summary>
        Public ReadOnly Property Image As Uri
            Get
                Return priUri(priGet("image"))
            End Get
        End Property

        Public ReadOnly Property Url As Uri
            Get
                Return priUri(priGet("url"))
            End Get
        End Property

        Private Function priGet(ByVal key As String) As String
            Dim v As String = Nothing
            Return If(Metadata.TryGetValue(key, v), v, Nothing)
        End Function

        Private Function priUri(ByVal s As String) As Uri
            If String.IsNullOrEmpty(s) Then Return Nothing
            Dim u As Uri = Nothing
            If OriginalUrl IsNot Nothing AndAlso Uri.TryCreate(OriginalUrl, s, u) Then Return u
            If Uri.TryCreate(s, UriKind.Absolute, u) Then Return u
            Return Nothing
        End Function

        ''' <summary>Reads the og: meta tags of an HTML text.</summary>
        Public Shared Function ParseHtml(ByVal html As String, Optional ByVal pageUrl As String = Nothing) As OpenGraph
            Dim og As New OpenGraph()
            If Not String.IsNullOrEmpty(pageUrl) Then Uri.TryCreate(pageUrl, UriKind.Absolute, og.OriginalUrl)
            For Each m As Match In rxMeta.Matches(If(html, String.Empty))
                Dim sProperty As String = Nothing
                Dim sContent As String = Nothing
                For Each a As Match In rxAttr.Matches(m.Value)
                    Dim val As String = WebUtility.HtmlDecode(If(a.Groups(3).Success, a.Groups(3).Value, a.Groups(4).Value))
                    Select Case a.Groups(1).Value.ToLowerInvariant()
                        Case "property", "name" : sProperty = val
                        Case "content" : sContent = val
                    End Select
                Next
                If sProperty IsNot Nothing AndAlso sContent IsNot Nothing AndAlso sProperty.StartsWith("og:", StringComparison.OrdinalIgnoreCase) Then
                    Dim key As String = sProperty.Substring(3)
                    If Not og.Metadata.ContainsKey(key) Then og.Metadata.Add(key, sContent)
                End If
            Next
            Return og
        End Function

        ''' <summary>Downloads the page (with that user agent and referrer) and reads its og: meta tags.</summary>
        Public Shared Function ParseUrl(ByVal url As String, ByVal userAgent As String, ByVal referer As String) As OpenGraph
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            If Not String.IsNullOrEmpty(userAgent) Then request.UserAgent = userAgent
            If Not String.IsNullOrEmpty(referer) Then request.Referer = referer
            Using response As WebResponse = request.GetResponse(), sr As New StreamReader(response.GetResponseStream())
                Return ParseHtml(sr.ReadToEnd(), response.ResponseUri.ToString())
            End Using
        End Function

    End Class

End Namespace
