' Models an HTML nav element on the global-attributes base, adding only the name nav and eight
' constructors. Each constructor passes its parent tag, class, id, style and attribute array
' straight to the base five-argument constructor. It uses String.Empty for any text it does not
' take and Nothing when it takes no attribute array.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base


    ''' <summary>
    ''' Rappresenta un elemento di tipo &lt;nav&gt;
    ''' </summary>
    Public Class tagNav
        Inherits absTagGlobalAttributes
#Region "Costruttori"

        ''' <summary>
        ''' Class, id and style are taken as a run in that order, so style cannot be given alone; a
        ''' style-only nav passes String.Empty for class and id.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' The attribute-array overloads mirror the four above, letting extra attributes travel
        ''' with the same class, id and style choices.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub


#End Region
        Public Overrides ReadOnly Property Name As String
            Get
                Return "nav"
            End Get
        End Property


    End Class


End Namespace
