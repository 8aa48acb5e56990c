' Models inline text-formatting elements whose element name depends on an enFStyle value. GetStyle
' runs first, inside the base constructor call, and may merge a CSS declaration into the style.
' The constructor then picks the element name from the same enFStyle value. Finally, it appends
' the start tag to Source itself. All shorter overloads chain through Me.New to the six-argument
' constructor.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    Public Class tagF
        Inherits absTagGlobalAttributes

        ''' <summary>
        ''' Starts from the trimmed style string. Only WeightNormal and StyleNormal mix in a CSS
        ''' declaration, through StyleMixer with True; every other value returns the trimmed input.
        ''' Those two cases pass the untrimmed sStyleNEW to StyleMixer. sStyleNEW must not be
        ''' Nothing, because Trim is called on it; the overloads here pass String.Empty when no
        ''' style is given.
        ''' </summary>
        Public Shared Function GetStyle(ByVal iStyle As enFStyle, ByVal sStyleNEW As String) As String

            GetStyle = sStyleNEW.Trim

            Select Case iStyle

                Case enFStyle.WeightNormal

                    GetStyle = StyleMixer(sStyleNEW, "font-weight: normal", True)

                Case enFStyle.StyleNormal

                    GetStyle = StyleMixer(sStyleNEW, "font-style: normal", True)

            End Select

        End Function

#Region " Properties "

        ''' <summary>
        ''' Backing field for Name. It is assigned only after MyBase.New returns, so Name yields
        ''' Nothing while the base constructor runs.
        ''' </summary>
        Private sName As String
        Public Overrides ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

#End Region ' Properties

#Region " Constructors "

        ''' <summary>
        ''' Short overloads substitute String.Empty and Nothing, then chain to the full constructor
        ''' with the same enFStyle.
        ''' </summary>
        Public Sub New(ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag)

            Me.New(iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String)

            Me.New(iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String)

            Me.New(iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String)

            Me.New(iStyle, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal iStyle As enFStyle, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            ' The style argument is computed by GetStyle before the base constructor receives it.
            ' This means an adjusted style, such as one carrying font-weight: normal, is what the
            ' base stores.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, GetStyle(iStyle, sStyleNEW), cAttributesNEW)

            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 
            '
            ' Additional tag building using Me.Source as the string.

            ' Determine the proper tag name.
            Select Case iStyle

                ' Each named case maps one enFStyle value to its element name.
                Case enFStyle.Emphasize ' Emphasized text.

                    sName = "em"

                Case enFStyle.Deleted

                    sName = "del"

                Case enFStyle.Inserted

                    sName = "ins"

                Case enFStyle.Marked

                    sName = "mark"

                Case enFStyle.Quoted

                    sName = "q"

                Case enFStyle.Italic ' Italic text style.

                    sName = "i"

                ' These values have no dedicated element, so span is used. Their visible effect
                ' comes from the declaration GetStyle mixed into the style, for example a span
                ' carrying font-style: normal.
                Case enFStyle.WeightNormal, enFStyle.StyleNormal, enFStyle.Null

                    sName = "span" ' There is no specific tag.

                Case enFStyle.Bold

                    sName = "b"

                Case Else

                    ' Any value not listed uses its own enum name in lower case, so the member
                    ' name must itself be a usable element name.
                    sName = iStyle.ToString.ToLowerInvariant

            End Select

            ' Begin the tag.
            If Me.Source IsNot Nothing AndAlso _
               Not String.IsNullOrEmpty(Me.Name) Then

                ' The start tag is written here, once sName is set, because Name was still Nothing
                ' during base construction. It is skipped when there is no Source builder or no
                ' name.
                Me.proAppendTagStart(Me.Source)

            End If

            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' '

        End Sub

#End Region ' Constructors

    End Class ' tagF

End Namespace
