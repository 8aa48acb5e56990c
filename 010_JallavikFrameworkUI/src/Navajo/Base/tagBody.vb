' Models the body element. Name returns the fixed element name, and each constructor overload
' passes its arguments straight to the absTagGlobalAttributes constructor. Absent class, id and
' style become String.Empty, and absent attributes become Nothing.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    ''' <summary>
    ''' Adds nothing beyond the element name, so changing how body is rendered means changing the
    ''' shared base class.
    ''' </summary>
    Public Class tagBody
        Inherits absTagGlobalAttributes

#Region " Properties "

        Public Overrides ReadOnly Property Name As String
            Get
                ' The literal is constant, so every tagBody instance reports the same name.
                Return "body"
            End Get
        End Property

#End Region ' Properties

#Region " Constructors "

        ''' <summary>
        ''' Minimal form: the parent is the only input, and all other base arguments are empty or
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)

            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Class-only overload; id and style are filled with String.Empty.
        ''' </summary>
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

        ''' <summary>
        ''' Passes a caller-built attribute array through unchanged, with no class, id or style.
        ''' </summary>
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
        ''' Every overload above reduces to this call with defaults filled in, so argument order
        ''' here (class, id, style, attributes) matches the base constructor.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub

#End Region ' Constructors

    End Class ' tagBody

End Namespace
