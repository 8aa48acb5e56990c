' Fills the "{key}" places of a pattern with URL-encoded values (the fake web server builds its links
' with UriTemplate.Expand).
Imports System.Text.RegularExpressions

Namespace Navajo.Uri

    Public Class UriTemplate
        Implements ITemplate

        Private Shared ReadOnly rxKey As New Regex("\{([^{}]+)\}")
        Private ReadOnly cResolver As IResolver

        Public Sub New(ByVal resolver As IResolver)
            cResolver = resolver
        End Sub

        Public ReadOnly Property Resolver As IResolver Implements ITemplate.Resolver
            Get
                Return cResolver
            End Get
        End Property

        ''' <summary>Replaces each "{key}" with the resolver's value for key, URL-encoded.</summary>
        Public Function Expand(ByVal sPattern As String) As String Implements ITemplate.Expand
            Return rxKey.Replace(sPattern, Function(m) System.Uri.EscapeDataString(If(cResolver.Resolve(m.Groups(1).Value), String.Empty)))
        End Function

        Public Shared Function Expand(ByVal sPattern As String, ByVal dicValues As IDictionary(Of String, String)) As String
            Return New UriTemplate(New clDictionaryResolver(dicValues)).Expand(sPattern)
        End Function

    End Class

End Namespace
