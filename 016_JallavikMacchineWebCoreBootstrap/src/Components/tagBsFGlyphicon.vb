' Writes a Bootstrap glyphicon element on top of tagF, deriving its class attribute from an
' enBsGlyphicon value through the shared GetClassName. Constructors compute the class before the
' base constructor runs and then store the symbol in the field. The Symbol setter later rebuilds
' the class and clears HTML whenever the symbol changes. The closing style is fixed at StartEnd
' for every instance.
Imports System.Text

Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Components
	Public Class tagBsFGlyphicon : Inherits tagF

		'- STATIC
		Public Shared Function GetClassName(iSymbol As enBsGlyphicon) As String
			' Passes String.Empty as the extra class, so none returns String.Empty and any other
			' symbol gives just "glyphicon " plus its hyphenated name.
			Return tagBsFGlyphicon.GetClassName(iSymbol, String.Empty)
		End Function
		''' <summary>
		''' Builds "glyphicon " followed by the enum member name with underscores turned into
		''' hyphens, then the extra class if one is given. For example, a member named a_b with
		''' "pull-right" gives "glyphicon a-b pull-right". Renaming enum members therefore changes
		''' the CSS emitted. none returns sClass unchanged, which may be empty or Nothing.
		''' </summary>
		Public Shared Function GetClassName(iSymbol As enBsGlyphicon, sClass As String) As String
			Dim sbCLS As StringBuilder

			' none skips the "glyphicon" prefix completely, so the element keeps only the caller's
			' class.
			If iSymbol = enBsGlyphicon.none Then 
				Return sClass
			Else
				sbCLS = New StringBuilder("glyphicon ")

				sbCLS.Append(iSymbol.ToString().Replace("_"c, "-"c))

				If Not String.IsNullOrEmpty(sClass) Then
					sbCLS.Append(" ")
					sbCLS.Append(sClass)
				End If

				Return sbCLS.ToString()
			End If
		End Function
		'-/STATIC

		Public Overrides ReadOnly Property Closing() As enClosingTag
			Get
				' The closing style is fixed for every instance, whatever the base class reports.
				Return enClosingTag.StartEnd
			End Get
		End Property
		'- FIELDS
		Private iSymbol As enBsGlyphicon 
		'- 
		Public Property Symbol() As enBsGlyphicon 
			Get
				Return iSymbol
			End Get
			Set(value As enBsGlyphicon )
				' Assigning the same value does nothing, so a class or HTML set elsewhere is left
				' alone.
				If Not iSymbol = value Then
					Me.iSymbol = value

					' This uses the one-argument GetClassName, so extra classes given at
					' construction are lost. For example, a glyph built with "pull-right" gets
					' "glyphicon x" after a change to symbol x, and a change to none sets the
					' class to String.Empty.
					Me.[class] = tagBsFGlyphicon.GetClassName(Me.iSymbol)
					Me.HTML = String.Empty
				End If
			End Set
		End Property
		'-/FIELDS

		'-
		' A glyph not yet placed under a parent tag.
		Public Sub New(iSymbol As enBsGlyphicon)
			Me.New(iSymbol, enFStyle.Italic, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon, sClassNEW As String)
			Me.New(iSymbol, enFStyle.Italic, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' ParamArray lets attributes be listed inline when there is no parent, which is passed as
		''' Nothing.
		''' </summary>
		Public Sub New(iSymbolNEW As enBsGlyphicon, iStyle As enFStyle, ParamArray cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbolNEW, iStyle, Nothing, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag)
			' Overloads without a style use Italic (an i element, as Bootstrap writes its icons).
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(iSymbol As enBsGlyphicon , ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
		End Sub

		''' <summary>
		''' Constructors that take an explicit style are the end points of the chains. The class is
		''' computed inside the MyBase.New call because the base constructor must run first.
		''' </summary>
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, String.Empty), String.Empty, String.Empty, Nothing)

			' The field is set directly rather than through Symbol, so the setter's class rebuild
			' does not run and any sClassNEW extra stays in place.
			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), String.Empty, String.Empty, Nothing)

			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), sIDNEW, String.Empty, Nothing)

			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), sIDNEW, sStyleNEW, Nothing)

			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, String.Empty), String.Empty, String.Empty, cAttributesNEW)

			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), String.Empty, String.Empty, cAttributesNEW)

			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), sIDNEW, String.Empty, cAttributesNEW)

			Me.iSymbol = iSymbolNEW
		End Sub
		Public Sub New(iSymbolNEW As enBsGlyphicon , iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)

			Me.iSymbol = iSymbolNEW
		End Sub
	End Class     'tagBsFGlyphicon
End Namespace
