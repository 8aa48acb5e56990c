' Models an HTML script element named script whose parent is typed as either a tagHead or a
' tagBody. Each constructor turns its text into a src attribute, adds a type attribute when given,
' and passes the parent and that array to the attribute-array constructor.
Imports Jallavik.Framework.UI.Navajo.Core

Namespace Navajo.Base
    ''' <summary>
    ''' Represents a &lt;script&gt; tag.
    ''' </summary>
    Partial Public Class tagScript
        Inherits absTag


        Public Sub New(ByRef cParentTagHeadNEW As tagHead, sscr As String)
            Me.New(cParentTagHeadNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("src", sscr)})
        End Sub


        Public Sub New(ByRef cParentTagBodyNEW As tagBody, sscr As String)
            Me.New(cParentTagBodyNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("src", sscr)})
        End Sub

        ''' <summary>
        ''' The array lists src before type, so app.js with text/javascript yields src then type.
        ''' </summary>
        Public Sub New(ByRef cParentTagHeadNEW As tagHead, sscr As String, stype As String)
            Me.New(cParentTagHeadNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("src", sscr), New clNavajoTagAttribute("type", stype)})
        End Sub


        Public Sub New(ByRef cParentTagBodyNEW As tagBody, sscr As String, stype As String)
            Me.New(cParentTagBodyNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("src", sscr), New clNavajoTagAttribute("type", stype)})
        End Sub

        Public Overrides ReadOnly Property Name As String
            Get
                Return "script"
            End Get
        End Property


    End Class


End Namespace
