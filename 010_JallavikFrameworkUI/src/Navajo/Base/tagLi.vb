Namespace Navajo.Base
    ''' <summary>
    ''' Represents an List Item element.
    ''' </summary>
    Public Class tagLi
        Inherits Core.absTagGlobalAttributes

        ''' <summary>
        ''' Element name written for list items; tagLi declares no constructors of its own.
        ''' </summary>
        Public Overrides ReadOnly Property Name As String
            Get
                Return "li"
            End Get
        End Property


    End Class

End Namespace
