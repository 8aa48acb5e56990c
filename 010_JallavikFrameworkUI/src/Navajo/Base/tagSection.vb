' Models an HTML section element on the global-attributes base, adding only the name section and
' eight constructors. Each forwards parent, class, id, style and attribute array to the base
' five-argument constructor. It substitutes String.Empty for missing text and Nothing for a
' missing attribute array.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base
    ''' <summary>
    ''' Represents an Section element.
    ''' </summary>
    Public Class tagSection
        Inherits absTagGlobalAttributes

        ''' <summary>
        ''' The overloads accept class, id and style only as a leading run, so giving a style alone
        ''' requires String.Empty for class and id.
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
        ''' These match the four above but carry an attribute array through to the base unchanged.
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

        Public Overrides ReadOnly Property Name As String
            Get
                Return "section"
            End Get
        End Property



    End Class

End Namespace
