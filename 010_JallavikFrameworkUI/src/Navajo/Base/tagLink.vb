' Models an HTML link element on absTag rather than the global-attributes base, named link and
' reporting the Empty closing kind.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace Navajo.Base
    Public Class tagLink
        Inherits absTag

        Public Overrides ReadOnly Property Name As String
            Get
                Return "link"
            End Get
        End Property

        Public Overrides ReadOnly Property Closing As enClosingTag
            Get
                Return enClosingTag.Empty
            End Get
        End Property

    End Class

End Namespace
