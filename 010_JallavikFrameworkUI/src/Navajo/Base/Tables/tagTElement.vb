' A table element (thead, tbody, tr) named by enTElement; 005's absPreviewHTML opens a tbody in a table
' with it.
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base.Tables

    ''' <summary>A table element whose tag is the given enTElement (its name in lower case).</summary>
    Public Class tagTElement
        Inherits absTable

        Public Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(byElementNEW, cParentTagNEW)
        End Sub

    End Class

End Namespace
