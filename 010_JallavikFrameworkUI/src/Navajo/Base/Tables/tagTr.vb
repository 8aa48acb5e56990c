' Represents a table row element whose tag name is fixed as "tr", serving as the parent type for
' the cell constructors.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces


Namespace Navajo.Base.Tables

    Public Class tagTr
        Inherits absTagGlobalAttributes

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Public Overrides ReadOnly Property Name As String
            Get
                ' The name is a constant here, unlike absTable, which lower-cases its element enum
                ' to get the name.
                Return "tr"
            End Get
        End Property

    End Class

End Namespace
