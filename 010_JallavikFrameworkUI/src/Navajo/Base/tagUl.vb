' Models an HTML ul element on the global-attributes base, adding just the name ul and eight
' constructors. Every constructor sends parent, class, id, style and attribute array to the base
' five-argument constructor. String.Empty stands for text it does not take, and Nothing for an
' attribute array it does not take.
Namespace Navajo.Base
    ''' <summary>
    ''' Represents an Unordered List element.
    ''' </summary>
    Public Class tagUl
        Inherits Core.absTagGlobalAttributes

        ''' <summary>
        ''' The four overloads take class, then id, then style, so a list styled without class or id
        ''' must pass String.Empty for both.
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
        ''' The four overloads again, each adding an attribute array that reaches the base
        ''' untouched.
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
                Return "ul"
            End Get
        End Property


    End Class

End Namespace
