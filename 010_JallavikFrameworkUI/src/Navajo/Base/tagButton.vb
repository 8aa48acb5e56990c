' Models a button element and offers helpers that build navigation script text. The first group of
' constructors forwards straight to absTagGlobalAttributes without any type attribute. A second
' group takes an enButtonType first, and those overloads chain through Me.New into the
' six-argument constructor. That constructor adds a type attribute to the caller's attributes
' before calling the base.
Imports System.Web

Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    ''' <summary>
    ''' Name is fixed, and only the enButtonType overloads contribute a type attribute.
    ''' </summary>
    Public Class tagButton
        Inherits absTagGlobalAttributes

        ''' <summary>
        ''' Converts the Uri with ToString and defers to the string overload, so both forms produce
        ''' identical script. uURL must not be Nothing, since ToString is called on it directly.
        ''' </summary>
        Public Shared Function OnClickNavigateNavajo(ByVal uURL As System.Uri) As String

            Return OnClickNavigateNavajo(uURL.ToString)

        End Function

        ''' <summary>
        ''' Returns script text that calls window.external.Navigate with the URL placed inside a
        ''' single-quoted JavaScript literal.
        ''' </summary>
        Public Shared Function OnClickNavigateNavajo(ByVal sURL As String) As String

            ' JavaScriptStringEncode escapes characters that could close or corrupt the quoted
            ' literal. For example, C:\docs becomes window.external.Navigate('C:\\docs') with the
            ' backslash doubled.
            Return String.Format("window.external.Navigate('{0}')", HttpUtility.JavaScriptStringEncode(sURL))

        End Function

#Region " Properties "

        Public Overrides ReadOnly Property Name As String
            Get
                Return "button"
            End Get
        End Property

#End Region ' Properties

#Region " Constructors "

        ''' <summary>
        ''' These untyped overloads send no type attribute, so the rendered button carries only what
        ''' the caller supplies.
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

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            ' The attribute array reaches the base unchanged, so a type attribute appears only if
            ' the caller included one.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub


        ''' <summary>
        ''' Typed overloads: each fills its missing class, id, style or attributes with String.Empty
        ''' or Nothing and chains to the six-argument constructor below.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, ByRef cParentTagNEW As INavajoTag)

            Me.New(bytype, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)

            Me.New(bytype, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String)

            Me.New(bytype, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String)

            Me.New(bytype, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub

        ''' <summary>
        ''' The caller's attributes are kept and combined with the type attribute in the final
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bytype, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bytype, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bytype, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' The only typed constructor that calls the base directly, so the type attribute is added
        ''' in one place.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            ' AttributeMixer combines the caller's array (which may be Nothing) with a one-element
            ' array holding the type attribute. bytype.ToString yields the enum member's name
            ' exactly as spelled, which becomes the attribute value.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, _
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, _
                                                             New clNavajoTagAttribute() {New clNavajoTagAttribute("type", bytype.ToString)}))

        End Sub

#End Region ' Constructors

    End Class ' tagButton

End Namespace
