' Builds an icon element whose CSS class is derived from a symbol enumeration value. Every
' constructor forwards to the final one. It computes the class string through GetClassName, hands
' it to the tagF base with the style, parent, ID, style text and attributes, and then records the
' symbol. Setting Symbol later rebuilds the class from the symbol alone and clears HTML.
Option Strict On
Option Explicit On

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Core

Imports Jallavik.Macchine.Web.Pages.Gentelella.Core
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace Gentelella.Base

#Region " tagGnFAwesome.."

	''' <summary>
	''' Generates a font-awesome symbol..
	''' Ref: https://fontawesome.com/3.2.1/icons/
	''' </summary>
	''' <remarks>
	'''     <para>Name: tagFAwesome</para>
	'''     <para>Release: 5.06</para>
	'''     <para>Created: 05/08/07</para>
	'''     <para>Updated: 02/01/11</para>
	''' </remarks>	
	Public Class tagGnFAwesome 
		Inherits tagF
		''' <summary>
		''' Holds the current symbol; only the final constructor and the Symbol setter write it, and
		''' it stays 0 until the base constructor has finished.
		''' </summary>
		Private iSymbol As enSymbolsAwesome
		
		''' <summary>
		''' Shorthand with no extra class, so a zero symbol yields an empty string here.
		''' </summary>
		Public Shared Function GetClassName(ByVal iSymbol As enSymbolsAwesome) As String
			Return tagGnFAwesome.GetClassName (iSymbol, String.Empty )
		
		End Function
		
		''' <summary>
		''' Builds "fa " plus the enum member name with underscores turned into hyphens, plus the
		''' optional extra class. For example, a member named home_page with sClass "big" gives "fa
		''' home-page big".
		''' </summary>
		Public Shared Function GetClassName(ByVal iSymbol As enSymbolsAwesome, ByVal sClass As String) As String
			' Zero is treated as no symbol: the caller's class comes back unchanged, with no "fa"
			' prefix, even when it is Nothing.
			If (iSymbol = 0) Then
				Return sClass
			End If
			
			Dim ocn As New System.Text.StringBuilder("fa ")
			' Enum ToString gives the member name; a value that is not a defined member gives its
			' numeric text instead, which still gets the "fa " prefix.
			ocn.Append (iSymbol.ToString ().Replace("_"c, "-"c))
			
			' The separating space is added only together with a non-empty class, so the result
			' never ends with a stray space.
			If (Not String.IsNullOrEmpty(sClass)) Then
				ocn.Append(" ")
				ocn.Append(sClass)
			End If
			
			Return ocn.ToString()
		
		End Function
		
		''' <summary>
		''' The same closing kind is reported for every instance, whatever the symbol or style.
		''' </summary>
		Public Overrides ReadOnly Property Closing() As enClosingTag 
			Get 
				Return Navajo.Core.Enums.enClosingTag.StartEnd 
			End Get 
		End Property
		
		Public Property Symbol() As enSymbolsAwesome
			Get
				Return Me.iSymbol
			End Get
			Set(ByVal iSymbolNEW As enSymbolsAwesome)
				' Assigning the same value returns early, leaving class and HTML as they are.
				If (Me.iSymbol = iSymbolNEW) Then
					Exit Property
				
				Else 
					Me.iSymbol = iSymbolNEW
					' The class is rebuilt from the symbol only, so an extra class given at
					' construction is lost once the symbol actually changes.
					Me.[class] = tagGnFAwesome.GetClassName (Me.iSymbol)
					Me.HTML = String.Empty
		
				End If
		
			End Set
		End Property

		''' <summary>
		''' Every overload funnels into the last constructor: missing style becomes Italic,
		''' missing class, ID and style text become empty strings, and missing attributes become
		''' Nothing.
		''' </summary>
		' An icon not yet placed under a parent tag.
		Public Sub New(ByVal iSymbol As enSymbolsAwesome)
			Me.New(iSymbol, Navajo.Core.Enums.enFStyle.Italic, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(ByVal iSymbol As enSymbolsAwesome, ByVal sClassNEW As String)
			Me.New(iSymbol, Navajo.Core.Enums.enFStyle.Italic, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' The style-only overload leaves the parent as Nothing.
		''' </summary>
		Public Sub New(ByVal iSymbolNEW As enSymbolsAwesome, ByVal iStyle As Navajo.Core.Enums.enFStyle)
			Me.New(iSymbolNEW, iStyle, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		''' <summary>
		''' The parent is taken ByRef and passed on ByRef down the chain.
		''' </summary>
		Public Sub New (ByVal iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		
		End Sub 
		
		Public Sub New (ByVal iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		
		End Sub 
		
		Public Sub New (ByVal iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, 
				ByVal sClassNEW As String, ByVal sIDNEW As String) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		
		End Sub 
		
		Public Sub New (ByVal iSymbol As enSymbolsAwesome, 
				ByRef cParentTagNEW As INavajoTag, 
				ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		
		End Sub 
		
		Public Sub New(ByVal iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		
		End Sub 

		Public Sub New(ByVal iSymbol As enSymbolsAwesome, 
				ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, 
				ByVal cAttributesNEW() As clNavajoTagAttribute) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		
		End Sub 

		Public Sub New(ByVal iSymbol As enSymbolsAwesome, 
			ByRef cParentTagNEW As INavajoTag, 
			ByVal sClassNEW As String, ByVal sIDNEW As String, 
			ByVal cAttributesNEW() As clNavajoTagAttribute) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, sClassNEW, 
				sIDNEW, String.Empty, cAttributesNEW)
		
		End Sub 
	
		Public Sub New(ByVal iSymbol As enSymbolsAwesome, 
			ByRef cParentTagNEW As INavajoTag, 
			ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, 
			ByVal cAttributesNEW() As clNavajoTagAttribute) 
			Me.New (iSymbol, Navajo.Core.Enums.enFStyle.Italic, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
		
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal sClassNEW As String)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal sClassNEW As String, ByVal sIDNEW As String)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal sClassNEW As String, 
						ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal sClassNEW As String, ByVal sIDNEW As String, 
						ByVal cAttributesNEW() As clNavajoTagAttribute)
			Me.New (iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub 
	
		Public Sub New (ByVal iSymbolNEW As enSymbolsAwesome, 
						ByVal iStyle As enFStyle, 
						ByRef cParentTagNEW As INavajoTag, 
						ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, 
						ByVal cAttributesNEW() As clNavajoTagAttribute)
			' The class string is computed in the base-call arguments, before this object's fields
			' exist, because a Shared function may be called there.
			MyBase.New (iStyle, cParentTagNEW, tagGnFAwesome.GetClassName (iSymbolNEW, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
			' The field is set directly rather than through Symbol, so the class built with
			' sClassNEW is kept and HTML is not cleared.
			Me.iSymbol = iSymbolNEW
		
		End Sub
	
	End Class

#End Region 


End Namespace
