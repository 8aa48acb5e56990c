' Renders the entries of a sidebar menu as list items. The base item reads its icon, label, link,
' tooltip, enabled flag and drop-down marker from one layout DataRow. Every constructor overload
' stores the row and the owning sidebar menu, then calls proAppendSideChildMenu, so the child tags
' exist as soon as construction ends. The print and search variants override that method. Both add
' a count badge whose value comes from a provider callback that reads an object from
' SidebarMenu.Engine.Library. The search variant ignores the row and builds a fixed entry with a
' child list of the current searches.
Imports Jallavik.Macchine.Web.Pages.UI.Bars
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports System.Collections
Imports System.Data
Imports Jallavik.Macchine.Web.Pages.Core
Imports Jallavik.Framework.Data


Namespace UI.Base
	<NAVPage("/*/*.*:SideMenu", "SideMenu")>
	Public Class tagLiSideMenu
		Inherits tagLi

		''' <summary>
		''' Backing field for Layout; proAppendSideChildMenu reads the row through both this field
		''' and the property.
		''' </summary>
		Private rowLayout As DataRow
		Private cSidebarMenu As tagDivSidebarMenu

		Public Overridable Property SidebarMenu As tagDivSidebarMenu
			Get
				Return cSidebarMenu
			End Get
			Protected Set(value As tagDivSidebarMenu)
				cSidebarMenu = value
			End Set
		End Property

		Public Overridable Property Layout As DataRow
			Get
				Return rowLayout
			End Get
			Protected Set(value As DataRow)
				rowLayout = value
			End Set
		End Property

		''' <summary>
		''' Parameterless entry point called by the constructor; subclasses override it to pass
		''' their own extra tag or to replace the markup entirely.
		''' </summary>
		Protected Overridable Function proAppendSideChildMenu() As Integer
			Return proAppendSideChildMenu(Nothing)
		End Function

		''' <summary>
		''' Returns 0 when Layout or SidebarMenu is missing, 1 once the row has been read, and -1 if
		''' any step throws. Tags added before the failure stay attached. Child order is icon,
		''' padded text, tagAdditional, chevron. tagAdditional is added only when Text is non-empty.
		''' Example: with Enabled true, Tag empty, Text "Home" and a non-empty AppendLayout, the
		''' result is li &gt; a(no URL) &gt; [icon?], " Home ", chevron, and the method returns 1.
		''' </summary>
		Protected Overridable Function proAppendSideChildMenu(ByVal tagAdditional As INavajoTag) As Integer
			Dim iReturnValue As Integer = 0

			If Layout IsNot Nothing AndAlso SidebarMenu IsNot Nothing Then
				Try
					Dim sText As String = If(Layout.IsNull("Text"), String.Empty, Layout("Text").ToString.Trim)
					Dim sIconImage As String = If(Layout.IsNull("ImageLibraryKey"), String.Empty, Layout("ImageLibraryKey").ToString.Trim)
					' CBool throws on a DBNull or missing "Enabled" column; the Catch turns that
					' into -1 before anything has been appended.
					Dim bEnabled As Boolean = CBool(Layout("Enabled"))
					Dim sAppendLayout As String = If(rowLayout.IsNull("AppendLayout"), String.Empty, rowLayout("AppendLayout").ToString.Trim)

					Dim tagA As tagA = Nothing

					' Counted as soon as the row values are read, so a row with empty Text and no
					' icon still returns 1.
					iReturnValue += 1

					' Only enabled rows get an anchor; for disabled rows, every later piece is
					' added straight to the li, so the entry shows but is not a link.
					If bEnabled Then
						Dim sMenuTag As String = If(rowLayout.IsNull("Tag"), String.Empty, rowLayout("Tag").ToString.Trim)
						Dim sToolTip As String = If(rowLayout.IsNull("ToolTipText"), String.Empty, rowLayout("ToolTipText").ToString.Trim)
						' An empty Tag yields no URL, and the anchor is created without a
						' destination. The tooltip text is passed to CreateDomainURL together with
						' the formatted link.
						Dim urlMenuLink As System.Uri = If(String.IsNullOrEmpty(sMenuTag), Nothing, SidebarMenu.Engine.CreateDomainURL(SidebarMenu.proFormatMenuLink(sMenuTag), sToolTip))

						If urlMenuLink IsNot Nothing Then
							tagA = New tagA(urlMenuLink, Me)
						Else
							tagA = New tagA(Me)
						End If
					End If

					If Not String.IsNullOrEmpty(sIconImage) Then
						Dim tagF As New tagF(enFStyle.Italic, sIconImage)

						If tagA IsNot Nothing Then
							tagA.Tags.Add(tagF)
						Else
							Me.Tags.Add(tagF)
						End If
					End If

					If Not String.IsNullOrEmpty(sText) Then
						If tagA IsNot Nothing Then
							' Spaces on both sides keep the label apart from the icon before it
							' and the badge or chevron after it.
							tagA.Tags.Append(String.Format(" {0} ", sText), enStringContent.Clean)

							If tagAdditional IsNot Nothing Then
								tagA.Tags.Add(tagAdditional)
							End If
						Else
							Me.Tags.Append(String.Format(" {0} ", sText), enStringContent.Clean)

							If tagAdditional IsNot Nothing Then
								Me.Tags.Add(tagAdditional)
							End If
						End If
					End If


					' Any non-empty AppendLayout value only adds a chevron-down glyph; the value
					' itself is not used here.
					If Not String.IsNullOrEmpty(sAppendLayout) Then
						Dim tagFAwesome As New tagGnFAwesome(enSymbolsAwesome.fa_chevron_down, enFStyle.Italic)

						If tagA IsNot Nothing Then
							tagA.Tags.Add(tagFAwesome)
						Else
							Me.Tags.Add(tagFAwesome)
						End If

					End If

				Catch ex As Exception
					iReturnValue = -1
				End Try
			End If

			Return iReturnValue
		End Function

		''' <summary>
		''' Each shorter overload fills the missing class, id and style with empty strings and the
		''' attributes with Nothing, then forwards to the full constructor.
		''' </summary>
		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal sClassNEW As String)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal sClassNEW As String, ByVal sIDNEW As String)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal cAttributesNEW() As clNavajoTagAttribute)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
			MyClass.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
			' The fields are assigned only after the base tagLi constructor returns, so
			' proAppendSideChildMenu can run only after that. An override runs here before the
			' subclass constructor body, so subclass fields set there are still unset.
			MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

			rowLayout = rowLayoutNEW
			cSidebarMenu = cSidebarMenuNEW

			proAppendSideChildMenu()
		End Sub

	End Class

	<NAVPage("/home/mac/print/*.*:SideMenuPrint", "SideMenuPrint")>
	Public Class tagLiSideMenuPrint
		Inherits tagLiSideMenu

		''' <summary>
		''' Caches the first menu link argument; filled by the constructor and again lazily by
		''' ItemGuid when still empty.
		''' </summary>
		Private sItemGuid As String

		Public Overridable ReadOnly Property ItemGuid As String
			Get
				' Re-reads the argument while the cache is empty, covering calls made during base
				' construction before the constructor body sets it.
				If String.IsNullOrEmpty(sItemGuid) AndAlso SidebarMenu IsNot Nothing AndAlso SidebarMenu.MenuLinkArguments IsNot Nothing AndAlso SidebarMenu.MenuLinkArguments.Count > 0 Then
					sItemGuid = SidebarMenu.MenuLinkArguments.Item(0)
				End If
				Return sItemGuid
			End Get
		End Property

		''' <summary>
		''' Created on first access rather than as a field initializer, because the base constructor
		''' already calls proAppendSideChildMenu, which needs the badge.
		''' </summary>
		Private cTagMainBadge As tagBsSpanBadge(Of Integer)
		Public ReadOnly Property TagMainBadge As tagBsSpanBadge(Of Integer)
			Get
				If cTagMainBadge Is Nothing Then
					cTagMainBadge = New tagBsSpanBadge(Of Integer)(AddressOf mainbadge_Provider, "bg-green", "print.engine.count")
				End If

				Return cTagMainBadge
			End Get
		End Property

		''' <summary>
		''' Reuses the row-driven layout and passes the print badge as the extra tag, so it lands
		''' after the label inside the anchor or li.
		''' </summary>
		Protected Overrides Function proAppendSideChildMenu() As Integer
			Return proAppendSideChildMenu(TagMainBadge)
		End Function

		''' <summary>
		''' Badge value callback: the queue count of the "print.engine" library object, or 0 when
		''' none is registered.
		''' </summary>
		Private Sub mainbadge_Provider(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of Integer))
			Dim cPrintEngine As clPrintEngine = SidebarMenu.Engine.Library("print.engine")

			If cPrintEngine IsNot Nothing Then
				e.Value = cPrintEngine.QueueCount
			Else
				e.Value = 0
			End If

		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl)
			' The id "sidemenu-print" is fixed for every print entry; the layout row is still used
			' for the icon, label and link.
			MyBase.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, String.Empty, "sidemenu-print", String.Empty, Nothing)

			If cSidebarMenuNEW IsNot Nothing AndAlso cSidebarMenuNEW.MenuLinkArguments IsNot Nothing AndAlso cSidebarMenuNEW.MenuLinkArguments.Count > 0 Then
				sItemGuid = cSidebarMenuNEW.MenuLinkArguments.Item(0)
			Else
				sItemGuid = String.Empty
			End If


		End Sub

	End Class

	<NAVPage("/home/search/*.*:SideMenuSearch", "SideMenuSearch")>
	Public Class tagLiSideMenuSearch
		Inherits tagLiSideMenu

		''' <summary>
		''' Lazy for the same reason as in the print variant: the override below uses it during base
		''' construction.
		''' </summary>
		Private cTagMainBadge As tagBsSpanBadge(Of Integer)
		Public ReadOnly Property TagMainBadge As tagBsSpanBadge(Of Integer)
			Get
				If cTagMainBadge Is Nothing Then
					cTagMainBadge = New tagBsSpanBadge(Of Integer)(AddressOf mainbadge_Provider, "bg-green", "search.array")
				End If

				Return cTagMainBadge
			End Get
		End Property

		''' <summary>
		''' Ignores Layout. It builds an anchor with a search icon, a label, the main badge and a
		''' chevron, then a "nav child_menu" list. The list holds a fixed manage link first, then
		''' one item per absSearchEngine found in "search.array". Returns the number of search items
		''' added, excluding the manage link; returns 0 when the array is absent and -1 on an
		''' exception.
		''' </summary>
		Protected Overrides Function proAppendSideChildMenu() As Integer
			Dim iReturnValue As Integer = 0

			Try
				Dim urlManageSearch As System.Uri = SidebarMenu.Engine.CreateDomainURL("/home/search/manage.html", BaseApp.GetString("Gestione delle ricerche in corso o effettuate"))
				Dim tagAMain As New tagA(Me)
				Dim tagFASearch As New tagGnFAwesome(enSymbolsAwesome.fa_search, tagAMain)
				tagAMain.Tags.Append(String.Format(" {0} ", BaseApp.GetString("Ricerche")), enStringContent.Clean)
				tagAMain.Tags.Add(TagMainBadge)
				Dim tagFAChevron As New tagGnFAwesome(enSymbolsAwesome.fa_chevron_down, enFStyle.Italic, tagAMain)
				Dim tagUlMain As New tagUl(Me, "nav child_menu")
				Dim tagLiBase As New tagLi(tagUlMain)
				Dim tagABase As New tagA(urlManageSearch, tagLiBase)

				tagABase.Tags.Append(BaseApp.GetString("Gestione ricerche"), enStringContent.Clean)

				Dim objSearchesArray As Object = SidebarMenu.Engine.Library("search.array")
				If objSearchesArray IsNot Nothing AndAlso TypeOf (objSearchesArray) Is ArrayList Then
					Dim aSearchesArray As ArrayList = objSearchesArray

					' Entries that are not absSearchEngine are skipped and not counted, although
					' the main badge counts every entry in the list.
					For Each objSearch As Object In aSearchesArray
						If TypeOf (objSearch) Is absSearchEngine Then
							Dim srcSearch As absSearchEngine
							' srcSearch is declared inside the loop body, so each badge lambda
							' below captures its own search rather than the last one.
							srcSearch = objSearch
							' The results link carries the search name as a "name" argument, and
							' the searched text is formatted into its tooltip.
							Dim urlSearch As System.Uri = SidebarMenu.Engine.CreateDomainURL("/home/search/results.html", BaseApp.GetStringFormat("Risultati della ricerca per '{0}'", srcSearch.SearchedText), New clDictionaryResolver From {
								{"name", srcSearch.Name}
							})
							Dim tagLiSearch As New tagLi(tagUlMain)
							Dim tagASearch As New tagA(urlSearch, tagLiSearch)
							' Per-search badge: the row count of that search's ResultsTable, or 0
							' when the table is missing; its key embeds the search name so each
							' badge is distinct.
							Dim tagBadge As New tagBsSpanBadge(Of Integer)(Sub(sender As INavajoTag, e As CancelEventArgs(Of Integer))
																			   If srcSearch IsNot Nothing AndAlso srcSearch.ResultsTable IsNot Nothing Then
																				   e.Value = srcSearch.ResultsTable.Rows.Count
																			   Else
																				   e.Value = 0
																			   End If
																		   End Sub, "bg-green", $"search.array.{srcSearch.Name}.count")

							' The searched text is marked Dirty, while the fixed labels are marked
							' Clean.
							tagASearch.Tags.Append(srcSearch.SearchedText, enStringContent.Dirty)
							tagASearch.Tags.Add(tagBadge)

							iReturnValue += 1
						End If
					Next
				End If
			Catch ex As Exception
				iReturnValue = -1
			End Try

			Return iReturnValue
		End Function

		''' <summary>
		''' Main badge value: the number of entries in the "search.array" ArrayList, or 0 when it is
		''' missing or not an ArrayList.
		''' </summary>
		Private Sub mainbadge_Provider(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of Integer))
			Dim objSearchesArray As Object = SidebarMenu.Engine.Library("search.array")

			If objSearchesArray IsNot Nothing AndAlso TypeOf (objSearchesArray) Is ArrayList Then
				Dim aSearchesArray As ArrayList = objSearchesArray

				If aSearchesArray.Count > 0 Then
					e.Value = aSearchesArray.Count
				Else
					e.Value = 0
				End If
			Else
				e.Value = 0
			End If
		End Sub

		Public Sub New(ByRef rowLayoutNEW As DataRow, ByRef cSidebarMenuNEW As tagDivSidebarMenu, ByRef cParentTagNEW As tagUl)
			' The id "sidemenu-search" is fixed; the layout row is stored but not read by this
			' subclass's override.
			MyBase.New(rowLayoutNEW, cSidebarMenuNEW, cParentTagNEW, String.Empty, "sidemenu-search", String.Empty, Nothing)
		End Sub

	End Class

End Namespace
