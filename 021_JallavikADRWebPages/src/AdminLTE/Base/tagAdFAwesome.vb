Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base

Namespace AdminLTE.Base

	''' <summary>
	''' Font Awesome [free.fontawesome.com]
	''' </summary>
	Public Class tagAdFAwesome
		Inherits tagF

		''' <summary>
		''' Shorthand for GetClassName with no extra class.
		''' </summary>
		Public Shared Function GetClassName(iSymbol As enSymbolsAwesome) As String
			Return GetClassName(iSymbol, String.Empty)
		End Function
		''' <summary>
		''' Builds the icon class list: "fas ", then the symbol name with underscores turned into
		''' hyphens, then sClass if one is given. For example, fa_angle_left with "right" gives "fas
		''' fa-angle-left right". The none symbol adds no icon classes and returns sClass unchanged.
		''' </summary>
		Public Shared Function GetClassName(iSymbol As enSymbolsAwesome, sClass As String) As String
			If iSymbol = enSymbolsAwesome.none Then
				Return sClass

			Else
				Dim sb As New System.Text.StringBuilder("fas ")

				' Enum member names cannot contain hyphens, so underscores stand in for them and
				' are converted back here.
				sb.Append(iSymbol.ToString.Replace("_"c, "-"c))

				If Not String.IsNullOrEmpty(sClass) Then
					sb.Append(" ")
					sb.Append(sClass)
				End If

				Return sb.ToString
			End If
		End Function

		''' <summary>
		''' Icon tags always use the StartEnd closing mode, whatever content they hold.
		''' </summary>
		Public Overrides ReadOnly Property Closing As enClosingTag
			Get
				Return enClosingTag.StartEnd
			End Get
		End Property

		Private iSymbol As enSymbolsAwesome
		Public Property Symbol As enSymbolsAwesome
			Get
				Return iSymbol
			End Get
			Set(value As enSymbolsAwesome)
				' Only a real change rewrites the class and empties HTML, so setting the current
				' symbol again leaves the tag untouched.
				If iSymbol <> value Then
					iSymbol = value
					' The whole class attribute is replaced with the symbol classes alone, so any
					' extra class given at construction is not kept.
					[class] = GetClassName(iSymbol)
					HTML = String.Empty
				End If
			End Set
		End Property


#Region " Constructors "
		''' <summary>
		''' An icon not yet placed under a parent tag.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome)
			Me.New(iSymbol, enFStyle.Italic, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome, <NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag)
			' Every overload without a style argument uses enFStyle.Italic and forwards to the full
			' constructor with empty strings and no attributes for the parts it omits.
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome, <NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome, <NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome, <NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome,
			<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
			ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome,
			<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
			ByVal sClassNEW As String,
			ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome,
			<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
			ByVal sClassNEW As String,
			ByVal sIDNEW As String,
			ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbol As enSymbolsAwesome,
			<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
			ByVal sClassNEW As String,
			ByVal sIDNEW As String,
			ByVal sStyleNEW As String,
			ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbol, enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag)
			' These overloads take an explicit style and also forward to the full constructor,
			' filling omitted parts with empty strings and Nothing.
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal sClassNEW As String)
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal sClassNEW As String,
				ByVal sIDNEW As String)
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal sClassNEW As String,
				ByVal sIDNEW As String,
				ByVal sStyleNEW As String)
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal sClassNEW As String,
				ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal sClassNEW As String,
				ByVal sIDNEW As String,
				ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		''' <summary>
		''' Explicit call for creation.
		''' </summary>
		Sub New(ByVal iSymbolNEW As enSymbolsAwesome,
				ByVal iStyle As enFStyle,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag,
				ByVal sClassNEW As String,
				ByVal sIDNEW As String,
				ByVal sStyleNEW As String,
				ByVal cAttributesNEW() As clNavajoTagAttribute)

			' The class is computed from the incoming symbol here because MyBase.New must be the
			' first statement. The field is assigned directly afterwards, so the Symbol setter
			' does not run: the class is not rebuilt and HTML is not emptied.
			MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)

			iSymbol = iSymbolNEW

		End Sub
#End Region

	End Class

End Namespace
