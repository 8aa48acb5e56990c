' Models heading elements h1 to h6, with the level chosen by a Byte argument. Shorter overloads
' fill empty strings and Nothing, then chain through Me.New to the six-argument constructor. That
' constructor calls the base first, then derives the element name from the size. It writes the
' start tag to Source only after that name exists.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    ''' <summary>
    ''' Unlike the fixed-name tags, the element name is chosen per instance in the constructor.
    ''' </summary>
    Public Class tagH
        Inherits absTagGlobalAttributes

#Region " Properties "

        ''' <summary>
        ''' Assigned after MyBase.New returns, so Name is Nothing throughout base construction.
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
        ''' Every overload carries bySize unchanged to the full constructor, where the range is
        ''' checked.
        ''' </summary>
        Public Sub New(ByVal bySize As Byte, ByRef cParentTagNEW As INavajoTag)

            Me.New(bySize, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String)

            Me.New(bySize, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String)

            Me.New(bySize, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String)

            Me.New(bySize, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub

        ''' <summary>
        ''' Attributes pass through untouched, and class, id and style default to String.Empty.
        ''' </summary>
        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bySize, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bySize, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bySize, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bySize As Byte, _
                       ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            ' Class, id, style and attributes go to the base unchanged. No style adjustment
            ' happens here, unlike tagF.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' '
            '
            ' Additional tag building using Me.Source as the string.

            ' Determine the proper tag name.
            If (bySize >= 1) And (bySize <= 6) Then

                ' In-range sizes map directly, so bySize 3 gives h3.
                sName = "h" & CStr(bySize)

            Else

                ' Any size outside 1 to 6 falls back to h6; for example, 0 or 9 both give h6.
                sName = "h6"

            End If

            ' Begin the tag.
            If Me.Source IsNot Nothing AndAlso _
               Not String.IsNullOrEmpty(Me.Name) Then

                ' The start tag is appended only when Source exists and the name is non-empty. It
                ' must come after sName is set, so the emitted tag carries the chosen heading
                ' level.
                Me.proAppendTagStart(Me.Source)

            End If

            ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' ' 

        End Sub

#End Region ' Constructors

    End Class ' tagH

End Namespace
