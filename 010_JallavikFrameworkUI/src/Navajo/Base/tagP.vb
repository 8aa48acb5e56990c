' Models an HTML p element on the global-attributes base; it adds only the name p and eight
' constructors. Each constructor hands parent, class, id, style and attribute array to the base
' five-argument constructor. Absent text arguments are replaced by String.Empty, and an absent
' attribute array by Nothing.
Namespace Navajo.Base
    ''' <summary>
    ''' Represents a Paragraph element.
    ''' </summary>
    Public Class tagP
        Inherits Core.absTagGlobalAttributes

        ''' <summary>
        ''' Class, id and style can only be supplied left to right, so a paragraph with only a style
        ''' needs String.Empty for class and id.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, sClassNEW As String, sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' These repeat the overloads above with a trailing attribute array passed through to the
        ''' base.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, cAttributesNEW() As Core.clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, sClassNEW As String, cAttributesNEW() As Core.clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As Core.clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As Core.clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

        Public Overrides ReadOnly Property Name As String
            Get
                Return "p"
            End Get
        End Property

    End Class

End Namespace
