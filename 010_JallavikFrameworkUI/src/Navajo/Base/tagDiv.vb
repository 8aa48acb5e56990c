Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    ''' <summary>
    ''' Emits the HTML div element. All attribute handling is inherited from absTagGlobalAttributes.
    ''' </summary>
    Public Class tagDiv
        Inherits absTagGlobalAttributes

#Region " Properties "

        Public Overrides ReadOnly Property Name As String
            Get
                Return "div"
            End Get
        End Property

#End Region ' Properties

#Region " Constructors "

        ''' <summary>
        ''' Each overload supplies String.Empty for any omitted class, id or style and Nothing for
        ''' omitted attributes, then calls the five-argument base constructor.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)

            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)

            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' The full overload forwards every value unchanged. The parent is passed ByRef but never
        ''' reassigned here.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub

#End Region ' Constructors

    End Class ' tagDiv

End Namespace
