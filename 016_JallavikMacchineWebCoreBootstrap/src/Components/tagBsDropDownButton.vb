' Renders a button for a button group whose end tag adds a caret span, plus a screen-reader
' "Toggle Dropdown" label while the button has no text. HasNoText starts True and is switched off
' by Tags_eTextAppended the first time text is appended to the button's child tags.
' proAppendTagEnd reads the flag when the closing tag is written, so text must be appended before
' rendering to drop the label. All constructors forward to tagBsButton, defaulting size to NOT_SET
' and active to False when not given.
Imports System.Text

Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Components
	''' <summary>
	''' Every constructor types the parent as tagBsDivButtonGroup, so this button is only created
	''' inside a button group.
	''' </summary>
	Public Class tagBsDropDownButton : Inherits tagBsButton

		'- FIELDS
		Private boHasNoText As Boolean = True
		'- 
		Public Overridable Property HasNoText() As Boolean
			Get
				Return boHasNoText
			End Get
			Set(value As Boolean)
				boHasNoText = value
			End Set
		End Property
		'-/FIELDS

		'- METHODS
		Protected Overrides Function proAppendTagEnd(ByRef sbSource As StringBuilder) As Boolean
			' Returns False only when the tag has a closing part but sbSource is Nothing. An Empty
			' closing or a completed write returns True.
			Dim boFlag As Boolean = False

			' Empty closing tags write nothing here and still report success.
			If Me.Closing <> enClosingTag.Empty Then
				If Not sbSource Is Nothing Then
					If Not Me.Tags Is Nothing Then
						' With child tags present, the end tag starts on a new line indented to
						' Me.Level. Without children, the caret follows the opening content on the
						' same line.
						If Me.Tags.Count > 0 Then
							sbSource.AppendLine
							Me.proAppendTabs(sbSource, Me.Level)
						End If
					End If

					' With text appended the output is the caret span followed by the closing
					' element named by Name, for example `<span class="caret"></span></button>`
					' when Name is "button".
					If Not HasNoText Then
						sbSource.AppendFormat("<span class=""caret""></span></{0}>", Name)
					Else
						' An icon-only toggle also gets the visually hidden label, so screen
						' readers still get a name for the button.
						sbSource.AppendFormat("<span class=""caret""></span><span class=""sr-only"">Toggle Dropdown</span></{0}>", Name)
					End If

					boFlag = True
				End If
			Else
				boFlag = True
			End If

			Return boFlag
		End Function
		''' <summary>
		''' The base handler runs first, then the flag is cleared. The flag only ever moves from
		''' True to False here, however many times text is appended.
		''' </summary>
		Protected Overrides Sub Tags_eTextAppended(sender As Object, e As EventArgs(Of String))
			MyBase.Tags_eTextAppended(sender, e)

			' The check means an overriding HasNoText setter is invoked only on the first append,
			' not on every one.
			If Me.HasNoText Then Me.HasNoText = False
		End Sub

		'- 
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup)
			' Overloads without size or active state pass enBsButtonSizes.NOT_SET and False.
			' Missing class, ID and style become String.Empty, and missing attributes become
			' Nothing.
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
		End Sub
		''' <summary>
		''' Overloads from here on pass the caller's boActive through to tagBsButton instead of
		''' False.
		''' </summary>
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As tagBsDivButtonGroup, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
	End Class 'tagBsDropDownButton
End Namespace
