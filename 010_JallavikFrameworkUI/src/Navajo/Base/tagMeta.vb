' Models an HTML meta element on absTag, without the class, id and style constructors, named meta
' with the Empty closing kind.
Namespace Navajo.Base
    ''' <summary>
    ''' Represents a Meta element.
    ''' </summary>
    Public Class tagMeta
        Inherits Core.absTag

        Public Overrides ReadOnly Property Name As String
            Get
                Return "meta"
            End Get
        End Property

        Public Overrides ReadOnly Property Closing As Core.Enums.enClosingTag
            Get
                Return Core.Enums.enClosingTag.Empty
            End Get
        End Property

    End Class

End Namespace
