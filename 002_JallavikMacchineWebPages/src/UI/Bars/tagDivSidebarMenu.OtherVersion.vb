' Builds a sidebar navigation menu as nested tags from the rows of the locale "MenuLayout" table.
' The constructor stores the engine and the table, then calls the section builder. That builder
' adds one div per visible row of the requested layout and fills it through the side-menu builder.
' The side-menu builder groups rows into lists and recurses through each row's AppendLayout, so
' one layout can nest another. Every builder returns how many rows it turned into tags, nested
' ones included.
Imports System.Data

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Mgr

Imports Jallavik.Macchine.Web.Pages.Gentelella.Core
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base

Namespace UI.Bars

	<NAVPage("/home/*.*:SidebarMenu", "SidebarMenu")>
	Partial Public Class tagDivSidebarMenu
		Inherits tagDiv

		''' <summary>
		''' Returns one per section row plus every item added beneath it; for example, two sections
		''' whose layouts hold three and four items give 2 + 3 + 4 = 9.
		''' </summary>
		Protected Overridable Function proAppendMenuSections(sLayoutName As String) As Integer

			Dim iCont As Integer = 0

			'Aggiungo tutte le sezioni del menu del layout sLayoutName
			For Each r As DataRow In tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName), " ID ASC ")
				Dim sType As String = If(r.IsNull("Type"), String.Empty, r("Type").ToString().Trim())

				Dim sText As String = If(r.IsNull("Text"), String.Empty, r("Text").ToString().Trim())

				'Ottengo il nome dell'elemento del menu
				Dim sNAME As String = r("Name").ToString().Trim()

				'Ottengo il layout di sezioni figlie
				Dim sAppendLayout As String = If(r.IsNull("AppendLayout"), String.Empty, r("AppendLayout").ToString().Trim())

				'Aggiungo la sezione menu
				Dim tgDIV As New tagDiv(Me, sNAME)

				' Counted even when the row has no title and no child layout, since the div is
				' always created.
				iCont += 1

				'Appendo il titolo
				If Not String.IsNullOrEmpty(sText) Then
					Dim tgH3 As New tagH(3, tgDIV)
					tgH3.Tags.Append(sText)
				End If

				'Aggiungo il menu dal layout sAppendLayout
				If Not String.IsNullOrEmpty(sAppendLayout) Then
					iCont += proAppendSideMenu(tgDIV, sAppendLayout)
				End If
			Next

			Return iCont

		End Function

		''' <summary>
		''' Emits the items of one layout under cParentTagNEW, recursing into sub-layouts, and
		''' returns the total number of items added at every depth.
		''' </summary>
		Protected Overridable Function proAppendSideMenu(ByRef cParentTagNEW As INavajoTag, sLayoutName As String) As Integer

			Dim iCont As Integer = 0

			Dim sLastSectionName As String = String.Empty

			Dim tgUl As tagUl = Nothing

			For Each r As DataRow In tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName), " ID ASC ")
				Dim sType As String = If(r.IsNull("Type"), String.Empty, r("Type").ToString().Trim())

				Dim sText As String = If(r.IsNull("Text"), String.Empty, r("Text").ToString().Trim())

				Dim sImageLibraryKey As String = If(r.IsNull("ImageLibraryKey"), String.Empty, r("ImageLibraryKey").ToString().Trim())

				'Ottengo il nome dell'elemento del menu
				Dim sNAME As String = r("Name").ToString().Trim()

				'Ottengo lo stato dell'elemento del menu
				Dim bEnabled As Boolean = CBool(r("Enabled"))

				'Ottengo il layout di sezioni figlie
				Dim sAppendLayout As String = If(r.IsNull("AppendLayout"), String.Empty, r("AppendLayout").ToString().Trim())

				Dim tgLi As tagLi = Nothing
				Dim tgA As tagA = Nothing

				' Consecutive rows sharing a Name go into one list, and a new list starts whenever
				' Name changes; names A, A, B, A give three lists holding two, one and one item.
				If sNAME <> sLastSectionName Then
					tgUl = New tagUl(cParentTagNEW, sNAME)

					sLastSectionName = sNAME
				End If

				tgLi = New tagLi(tgUl)
				iCont += 1
				' Disabled rows get no anchor, so their icon, text and chevron are placed directly
				' in the list item and are not clickable.
				If bEnabled Then
					Dim sTAG As String = If(r.IsNull("Tag"), String.Empty, r("Tag").ToString().Trim())
					Dim sToolTipText As String = If(r.IsNull("ToolTipText"), String.Empty, r("ToolTipText").ToString().Trim())

					'Creo il link per la sezione
					Dim uriLink As Uri = If(String.IsNullOrEmpty(sTAG), Nothing, cEngine.CreateDomainURL(sTAG, sToolTipText))
					' A row with an empty Tag, or one for which no URL comes back, still gets an
					' anchor, just without a target.
					If uriLink IsNot Nothing Then
						tgA = New tagA(uriLink, tgLi)
					Else
						tgA = New tagA(tgLi)
					End If
				End If

				If Not String.IsNullOrEmpty(sImageLibraryKey) Then
					Dim tgFA As New tagF(enFStyle.SolidColor, sImageLibraryKey)
					If tgA IsNot Nothing Then
						tgA.Tags.Add(tgFA)
					Else
						tgLi.Tags.Add(tgFA)
					End If
				End If

				If Not String.IsNullOrEmpty(sText) Then
					If tgA IsNot Nothing Then
						tgA.Tags.Append(String.Format(" {0} ", sText))
					Else
						tgLi.Tags.Append(String.Format(" {0} ", sText))
					End If
				End If

				'Creo l'icona di apertura del submenu solo se ho un submenu
				If Not String.IsNullOrEmpty(sAppendLayout) Then
					Dim tgFA As New tagGnFAwesome(enSymbolsAwesome.fa_chevron_down, enFStyle.SearchColor)
					If tgA IsNot Nothing Then
						tgA.Tags.Add(tgFA)
					Else
						tgLi.Tags.Add(tgFA)
					End If

					' The child layout is built inside this list item, and its item count is added
					' to this level's total.
					iCont += proAppendSideMenu(tgLi, sAppendLayout)
				End If
			Next

			Return iCont

		End Function

		Protected Overridable Function proAppendChildMenu(ByRef cParentTagNEW As INavajoTag, sLayoutName As String) As Integer

			Dim iCont As Integer = 0

			For Each r As DataRow In tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName), " ID ASC ")

			Next

			Return iCont

		End Function

		Sub New(sLayoutNameNEW As String, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As INavajoTag)
			' The parent and the fixed class strings go to the tagDiv base before any menu content
			' is added.
			MyBase.New(cParentTagNEW, "main_menu_side hidden-print main_menu", "sidebar-menu")

			cEngine = cEngineNEW

			tableMenuLayout = BaseApp.Current.LocaleDataSet.Tables("MenuLayout")

			' The engine and table must be set first, because the builders read tableMenuLayout
			' and the side menu calls cEngine to build link URLs.
			Call proAppendMenuSections(sLayoutNameNEW)

		End Sub

	End Class

End Namespace
