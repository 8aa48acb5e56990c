' Builds an AdminLTE sidebar menu as a ul whose items come from rows of the MenuLayout table in
' the application's locale data set. The constructor stores the engine, loads that table and calls
' proAppendMenuSections for the starting layout. Each section row can add a header item and can
' name another layout, which proAppendSideMenu expands into link items on the same list. A link
' item with its own AppendLayout gets a nested list from proAppendSideChildMenu, one level deep,
' and proGetUri turns each row's Tag into a link. The methods return a count that includes items
' added by the methods they call.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.ADR.Web.Pages.AdminLTE.Base
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Enums

Namespace UI.Bars
	<NAVPageAttribute("/*/*.*:AsideSidebar", "AsideSidebar")>
	Partial Public Class tagAsideSidebar
		Inherits tagUl
		''' <summary>
		''' Values here fill the {0}, {1} and later placeholders in Tag masks. The menu is built
		''' inside the constructor, so a subclass can only supply them by overriding this getter; a
		''' value assigned later does not change links that are already built.
		''' </summary>
		Public Overridable Property MenuLinkArguments As List(Of String)
			Get
				Return lisMenuLinkArguments
			End Get
			Protected Set(value As List(Of String))
				lisMenuLinkArguments = value
			End Set
		End Property

		Public Property User As Users.clUtente
			Get
				Return cUser
			End Get
			Set(value As Users.clUtente)
				cUser = value
			End Set
		End Property

		''' <summary>
		''' Returns the number of visible section rows plus the items added by proAppendSideMenu for
		''' their AppendLayout values.
		''' </summary>
		Protected Overridable Function proAppendMenuSections(sLayoutName As String) As Integer
			Dim iCreated As Integer = 0

			' Single quotes are doubled so that a layout name containing ' stays a valid filter
			' literal, and a Nothing name is treated as empty. Sorting on ID fixes the order in
			' which the menu is displayed.
			Dim colCards() As DataRow = tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", If(sLayoutName, String.Empty).Replace("'", "''")), " ID ASC ")

			For Each rowCurrent As DataRow In colCards

				Dim sType As String

				If Not rowCurrent.IsNull("Type") Then
					sType = rowCurrent.Item("Type").ToString.Trim
				Else
					sType = String.Empty
				End If

				Dim sText As String = If(rowCurrent.IsNull("Text"), String.Empty, rowCurrent.Item("Text").ToString.Trim)

				Dim sName As String = rowCurrent.Item("Name").ToString.Trim

				Dim sAppendLayout As String = If(rowCurrent.IsNull("AppendLayout"), String.Empty, rowCurrent.Item("AppendLayout").ToString.Trim)

				' The count rises for every visible row, even one with empty Text that adds no
				' header item.
				iCreated = iCreated + 1

				If Not String.IsNullOrEmpty(sText) Then
					With New tagLi(Me, sName)
						.Tags.Append(sText)
					End With
				End If

				If Not String.IsNullOrEmpty(sAppendLayout) Then
					' The expanded items go into this same ul (Me), so each section header and its
					' items end up as siblings.
					iCreated = iCreated + proAppendSideMenu(Me, sAppendLayout)
				End If

			Next

			Return iCreated

		End Function

		''' <summary>
		''' Handles one list level. A row with an empty Type becomes an li with an optional link,
		''' icon and text, and a row with a Type gets its li from the engine.
		''' </summary>
		Protected Overridable Function proAppendSideMenu(ByRef cParentTagNEW As tagUl, sLayoutName As String) As Integer
			Dim iCreated As Integer = 0

			Dim colCards() As DataRow = tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", If(sLayoutName, String.Empty).Replace("'", "''")), " ID ASC ")

			For Each rowCurrent As DataRow In colCards

				Dim sType As String = If(rowCurrent.IsNull("Type"), String.Empty, rowCurrent.Item("Type").ToString.Trim)
				Dim sText As String = If(rowCurrent.IsNull("Text"), String.Empty, rowCurrent.Item("Text").ToString.Trim)
				Dim sImageLibraryKey As String = If(rowCurrent.IsNull("ImageLibraryKey"), String.Empty, rowCurrent.Item("ImageLibraryKey").ToString.Trim)
				Dim sName As String = rowCurrent.Item("Name").ToString.Trim
				Dim bEnabled As Boolean = CBool(rowCurrent.Item("Enabled"))
				Dim sAppendLayout As String = If(rowCurrent.IsNull("AppendLayout"), String.Empty, rowCurrent.Item("AppendLayout").ToString.Trim)

				' A row with a child layout is marked for the treeview, so Name "reports" becomes
				' the class "reports has-treeview".
				Dim sClass As String = If(String.IsNullOrEmpty(sAppendLayout), sName, sName & " has-treeview")
				Dim cLiTagNEW As tagLi = Nothing

				If String.IsNullOrEmpty(sType) Then
					Dim cTextTagNEW As tagP = Nothing
					Dim cLinkTagNEW As tagA = Nothing

					cLiTagNEW = New tagLi(cParentTagNEW, sClass)
					iCreated = iCreated + 1

					' A disabled row gets no anchor, so its icon and text are placed directly in
					' the li.
					If bEnabled Then
						Dim sUrl As String = If(rowCurrent.IsNull("Tag"), String.Empty, rowCurrent.Item("Tag").ToString.Trim)
						Dim sToolTipText As String = If(rowCurrent.IsNull("ToolTipText"), String.Empty, rowCurrent.Item("ToolTipText").ToString.Trim)
						Dim uriNEW As System.Uri = proGetUri(sUrl, sToolTipText)

						If uriNEW IsNot Nothing Then
							cLinkTagNEW = New tagA(uriNEW, cLiTagNEW, "nav-link")
						Else
							cLinkTagNEW = New tagA(cLiTagNEW, "nav-link")
						End If

					End If

					If Not String.IsNullOrEmpty(sImageLibraryKey) Then
						' ImageLibraryKey is used as raw CSS classes after "nav-icon", for example
						' "fas fa-home".
						Dim fawesome As New tagF(enFStyle.Italic, "nav-icon " & sImageLibraryKey)

						If cLinkTagNEW IsNot Nothing Then
							cLinkTagNEW.Tags.Add(fawesome)
						Else
							cLiTagNEW.Tags.Add(fawesome)
						End If

					End If

					If Not String.IsNullOrEmpty(sText) Then
						If cLinkTagNEW IsNot Nothing Then
							cTextTagNEW = New tagP(cLinkTagNEW)
							cTextTagNEW.Tags.Append(sText)
						Else
							cTextTagNEW = New tagP(cLiTagNEW)
							cTextTagNEW.Tags.Append(sText)
						End If
					End If

					' The arrow icon goes inside the text paragraph, so a row with a child layout
					' but no Text still gets its nested list and has no arrow.
					If Not String.IsNullOrEmpty(sAppendLayout) AndAlso cTextTagNEW IsNot Nothing Then
						With New tagAdFAwesome(enSymbolsAwesome.fa_angle_left, cTextTagNEW, "right")
						End With
					End If

					If Not String.IsNullOrEmpty(sAppendLayout) AndAlso cLiTagNEW IsNot Nothing Then
						iCreated = iCreated + proAppendSideChildMenu(cLiTagNEW, sAppendLayout)
					End If

				Else
					Try
						' The engine library is tried first, and CreateTag builds a new item under
						' the parent only when it returns Nothing. If either call throws, the row
						' adds nothing and is not counted.
						cLiTagNEW = cEngine.Library(sType)
						If cLiTagNEW Is Nothing Then
							cLiTagNEW = cEngine.CreateTag(Of tagLi)(sType, cParentTagNEW, cEngine)
						End If
						iCreated = iCreated + 1
					Catch ex As Exception
					End Try
				End If

			Next

			Return iCreated
		End Function

		''' <summary>
		''' Typed rows are skipped entirely here, and AppendLayout is not followed, so the menu
		''' nests at most one level below proAppendSideMenu.
		''' </summary>
		Protected Overridable Function proAppendSideChildMenu(ByRef cParentTagNEW As INavajoTag, sLayoutName As String) As Integer
			Dim iCreated As Integer = 0

			Dim colCards() As DataRow = tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", If(sLayoutName, String.Empty).Replace("'", "''")), " ID ASC ")

			' The "nav nav-treeview" wrapper is created only when the child layout has visible
			' rows, so an empty layout leaves no empty list.
			If colCards IsNot Nothing AndAlso colCards.Length > 0 Then
				Dim ulTagNEW As tagUl = New tagUl(cParentTagNEW, "nav nav-treeview")

				For Each rowCurrent As DataRow In colCards

					Dim sType As String = If(rowCurrent.IsNull("Type"), String.Empty, rowCurrent.Item("Type").ToString.Trim)

					If String.IsNullOrEmpty(sType) Then
						Dim sText As String = If(rowCurrent.IsNull("Text"), String.Empty, rowCurrent.Item("Text").ToString.Trim)
						Dim sImageLibraryKey As String = If(rowCurrent.IsNull("ImageLibraryKey"), String.Empty, rowCurrent.Item("ImageLibraryKey").ToString.Trim)
						Dim sName As String = rowCurrent.Item("Name").ToString.Trim
						Dim bEnabled As Boolean = CBool(rowCurrent.Item("Enabled"))

						Dim cLiTagNEW As tagLi = New tagLi(ulTagNEW, sName)
						Dim cLinkTagNEW As tagA = Nothing

						iCreated = iCreated + 1

						If bEnabled Then
							Dim sUrl As String = If(rowCurrent.IsNull("Tag"), String.Empty, rowCurrent.Item("Tag").ToString.Trim)
							Dim sToolTipText As String = If(rowCurrent.IsNull("ToolTipText"), String.Empty, rowCurrent.Item("ToolTipText").ToString.Trim)
							Dim uriNEW As System.Uri = proGetUri(sUrl, sToolTipText)

							If uriNEW IsNot Nothing Then
								cLinkTagNEW = New tagA(uriNEW, cLiTagNEW, "nav-link")
							Else
								cLinkTagNEW = New tagA(cLiTagNEW, "nav-link")
							End If

						End If

						' An item without its own icon gets a circle, with the class string
						' "nav-icon far fa-circle nav-icon".
						If String.IsNullOrEmpty(sImageLibraryKey) Then
							sImageLibraryKey = "far fa-circle nav-icon"
						End If

						If Not String.IsNullOrEmpty(sImageLibraryKey) Then
							Dim fawesome As New tagF(enFStyle.Italic, "nav-icon " & sImageLibraryKey)

							If cLinkTagNEW IsNot Nothing Then
								cLinkTagNEW.Tags.Add(fawesome)
							Else
								cLiTagNEW.Tags.Add(fawesome)
							End If

						End If

						If Not String.IsNullOrEmpty(sText) Then
							If cLinkTagNEW IsNot Nothing Then
								With New tagP(cLinkTagNEW)
									.Tags.Append(sText)
								End With
							Else
								With New tagP(cLiTagNEW)
									.Tags.Append(sText)
								End With
							End If
						End If

					End If

				Next
			End If

			Return iCreated
		End Function

		''' <summary>
		''' Returns Nothing for an empty mask or for any exception from the Uri constructor,
		''' String.Format or the engine, and the caller then builds an anchor without a URL.
		''' </summary>
		Protected Overridable Function proGetUri(sMask As String, sToolTipText As String) As System.Uri
			Dim uriNEW As System.Uri = Nothing

			Try
				If Not String.IsNullOrEmpty(sMask) Then
					' This prefix matches both http and https addresses, which are used as they
					' are. Any tooltip is registered for the URL string before the Uri is built.
					If sMask.StartsWith("http") Then
						If Not String.IsNullOrEmpty(sToolTipText) Then
							cEngine.URLDescription(sMask) = sToolTipText
						End If
						uriNEW = New System.Uri(sMask)
					ElseIf sMask.Contains("{0}") AndAlso MenuLinkArguments IsNot Nothing Then
						uriNEW = cEngine.CreateDomainURL(String.Format(sMask, MenuLinkArguments.ToArray), sToolTipText)
					Else
						uriNEW = cEngine.CreateDomainURL(sMask, sToolTipText)
					End If
				End If

			Catch ex As Exception
				uriNEW = Nothing
			End Try

			Return uriNEW

		End Function

		Sub New(ByVal sLayoutNameNEW As String,
				ByRef cEngineNEW As clNavajoFakeWebServer,
				ByRef cUserNEW As Users.clUtente,
				<NAVParentAttribute()> ByRef cParentTagNEW As INavajoTag)
			MyBase.New(cParentTagNEW, "nav nav-pills nav-sidebar flex-column nav-child-indent", New clNavajoTagAttribute() {New clNavajoTagAttribute("data-widget", "treeview"), New clNavajoTagAttribute("role", "menu"), New clNavajoTagAttribute("data-accordion", "false")})
			' cEngine must be set before the menu is appended, because proGetUri and
			' proAppendSideMenu call it.
			cEngine = cEngineNEW
			cUser = cUserNEW

			' Load Cards
			tableMenuLayout = Framework.App.BaseApp.Current.LocaleDataSet.Tables("MenuLayout")

			' Append Cards
			proAppendMenuSections(sLayoutNameNEW)

		End Sub
	End Class
End Namespace
