' A link pattern: 008's ucClassRiepilogoHtml and 005's
' home page generator describe their links as patterns ("http://object.adr/{Finestra}?Guid={Guid}"),
' fill them with UriTemplate through ToString and read the values back from a followed link with Parse.
Imports System.Text.RegularExpressions

Namespace Navajo.Uri

    ''' <summary>
    ''' A link pattern: places "{name}" in the path and "key={name}" pairs in the query.
    ''' </summary>
    Public Class UriPattern

        Private Shared ReadOnly rxPlace As New Regex("\{([^{}]+)\}")

        Private ReadOnly sPattern As String
        Private ReadOnly rxPath As Regex
        ' Query key -> name of the place it carries
        Private ReadOnly dicQueryPlaces As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Sub New(ByVal sPatternNEW As String)
            sPattern = sPatternNEW
            Dim iQuery As Integer = sPatternNEW.IndexOf("?"c)
            Dim sPath As String = If(iQuery < 0, sPatternNEW, sPatternNEW.Substring(0, iQuery))
            ' The path: its literal text, each place one segment of any text but "/", "?" and "#".
            Dim sbRegex As New System.Text.StringBuilder("^")
            Dim iLast As Integer = 0
            For Each m As Match In rxPlace.Matches(sPath)
                sbRegex.Append(Regex.Escape(sPath.Substring(iLast, m.Index - iLast)))
                sbRegex.AppendFormat("(?<{0}>[^/?#]*)", m.Groups(1).Value)
                iLast = m.Index + m.Length
            Next
            sbRegex.Append(Regex.Escape(sPath.Substring(iLast))).Append("/?$")
            rxPath = New Regex(sbRegex.ToString(), RegexOptions.IgnoreCase)
            If iQuery >= 0 Then
                For Each sPair As String In sPatternNEW.Substring(iQuery + 1).Split("&"c)
                    Dim iEqual As Integer = sPair.IndexOf("="c)
                    If iEqual <= 0 Then Continue For
                    Dim mPlace As Match = rxPlace.Match(sPair.Substring(iEqual + 1))
                    If mPlace.Success Then dicQueryPlaces(sPair.Substring(0, iEqual)) = mPlace.Groups(1).Value
                Next
            End If
        End Sub

        Public Shared Function Create(ByVal sPattern As String) As UriPattern
            Return New UriPattern(sPattern)
        End Function

        ''' <summary>The pattern, to expand with UriTemplate.</summary>
        Public Overrides Function ToString() As String
            Return sPattern
        End Function

        ''' <summary>
        ''' The values of the places of the pattern in sURI, unescaped. A query key the address leaves
        ''' out gives no entry. Throws TemplateException when the address does not fit the pattern.
        ''' </summary>
        Public Function Parse(ByVal sURI As String) As Dictionary(Of String, String)
            Dim dicRet As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim iQuery As Integer = sURI.IndexOf("?"c)
            Dim sPath As String = If(iQuery < 0, sURI, sURI.Substring(0, iQuery))
            Dim mPath As Match = rxPath.Match(sPath)
            If Not mPath.Success Then Throw New TemplateException(String.Format("'{0}' does not fit the pattern '{1}'", sURI, sPattern))
            For Each sName As String In rxPath.GetGroupNames()
                If sName <> "0" Then dicRet(sName) = System.Uri.UnescapeDataString(mPath.Groups(sName).Value)
            Next
            If iQuery >= 0 Then
                For Each sPair As String In sURI.Substring(iQuery + 1).Split("&"c)
                    Dim iEqual As Integer = sPair.IndexOf("="c)
                    Dim sKey As String = System.Uri.UnescapeDataString(If(iEqual < 0, sPair, sPair.Substring(0, iEqual)))
                    Dim sPlace As String = Nothing
                    If dicQueryPlaces.TryGetValue(sKey, sPlace) Then
                        dicRet(sPlace) = If(iEqual < 0, String.Empty, System.Uri.UnescapeDataString(sPair.Substring(iEqual + 1).Replace("+", " ")))
                    End If
                Next
            End If
            Return dicRet
        End Function

    End Class

End Namespace
