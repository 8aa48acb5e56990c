' Builds a sidebar menu div from the rows of the "MenuLayout" table in the current application's
' locale dataset. The constructor stores the engine and link arguments, loads the table, and then
' calls proAppendMenuSections with the layout name. That method creates one div per section row
' and passes each row's AppendLayout to proAppendSideMenu, which can in turn pass an item's
' AppendLayout to proAppendSideChildMenu. Every level selects visible rows of one layout ordered
' by ID, and each returns how many elements it created, including nested ones.
Option Explicit On


Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Imports Jallavik.Macchine.Web.Pages.UI.Base

Namespace UI.Bars


#Region " tagMenuSidebarMenu.."

	''' <summary>
	''' Sidebar Menu.
	''' </summary>
	''' <remarks>
	'''		<para>Release: 1.0</para>
	'''		<para>Created: 06/01/2021</para>
	'''		<para>Updated: 20/01/2021</para>
	''' </remarks>
	<NAVPageAttribute ("/home/*.*:SidebarMenu", "SidebarMenu")> 
	Public Class tagDivSidebarMenu
		Inherits tagDiv
		''' <summary>
		''' Values substituted into link masks by proFormatMenuLink; when this is Nothing, masks are
		''' used as written.
		''' </summary>
		Private lisMenuLinkArguments As List (Of String)
		''' <summary>
		''' Supplies the Library lookup, CreateTag and CreateDomainURL used while building items.
		''' </summary>
		Private cEngine As clNavajoFakeWebServer
		''' <summary>
		''' Assigned in the constructor before any builder runs; all three builders select from it.
		''' </summary>
		Private tableMenuLayout As DataTable

		Public Overridable Property MenuLinkArguments() As List(Of String)
			Get
				Return Me.lisMenuLinkArguments
			End Get
			Protected Set(ByVal lisNew As List(Of String))
				Me.lisMenuLinkArguments = lisNew
			End Set
		End Property

		Public Overridable Property Engine() As clNavajoFakeWebServer
			Get
				Return Me.cEngine
			End Get
			Protected Set
				Me.cEngine = Value
			End Set
		End Property

		#Region "proAppendMenuSections.."
		''' <summary>
		''' Returns one for each section div plus whatever count proAppendSideMenu reports for it.
		''' </summary>
		Protected Overridable Function proAppendMenuSections (ByVal sLayoutName As String) As Integer
			Dim iOut As Integer = 0
			Dim drMenuAll() As DataRow
			
			' The ascending ID sort fixes the order in which sections appear.
			drMenuAll = Me.tableMenuLayout.Select( String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName ), " ID ASC ")
	
			For Each drTM As DataRow In drMenuAll
				'build section
				Dim sType As String
				sType = If (drTM.IsNull ("Type"), String.Empty, drTM("Type").ToString ().Trim ())
				
				Dim sText As String 
				sText = If (drTM.IsNull ("Text"), String.Empty, drTM("Text").ToString ().Trim ())
				
				' A null Name becomes an empty string, since DBNull converts to empty text.
				Dim sName As String = drTM("Name").ToString ().Trim ()
				Dim sContent As String 
				sContent = If (drTM.IsNull ("AppendLayout"), String.Empty, drTM("AppendLayout").ToString ().Trim ())
				
				Dim cDiv As tagDiv = New tagDiv(Me, sName)
				iOut += 1
				
				' A section heading is added only when Text is non-empty.
				If (Not String.IsNullOrEmpty (sText)) Then
					Dim hTitle As New tagH(3, cDiv)
					
					hTitle.Tags.Append(sText)
				End If
				
				'Add child items of type SideMenuItem
				If (Not String.IsNullOrEmpty (sContent)) Then
					' AppendLayout names the layout whose rows become this section's list items.
					iOut += Me.proAppendSideMenu(cDiv, sContent)
				End If 
				
			Next
			
			Return iOut
		End Function
		#End Region 
		
		#Region "proAppendSideMenu.."

		''' <summary>
		''' Consecutive rows with the same Name share one ul. For example, names A, A, B give two
		''' lists, the first holding two items.
		''' </summary>
		Protected Overridable Function proAppendSideMenu (ByRef cParentTagNEW As INavajoTag, ByVal sLayoutName As String) As Integer
			Dim iOut As Integer = 0
			
			Dim sSectionName As String = String.Empty
			Dim cUL As tagUl = Nothing 
			
			Dim drMenuAll() As DataRow
			drMenuAll = Me.tableMenuLayout.Select( String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName ), " ID ASC ")
	
			For Each drTM As DataRow In drMenuAll
				'build menu item
				Dim sType As String
				sType = If (Not drTM.IsNull ("Type"), drTM("Type").ToString ().Trim (), string.Empty)
				Dim sName As String = drTM("Name").ToString ().Trim ()
				Dim sContent As String 
				sContent = If (drTM.IsNull ("AppendLayout"), String.Empty, drTM("AppendLayout").ToString ().Trim ())
				Dim cLI As tagLi = Nothing 
				
				' Only the previous Name is compared, so names A, B, A give three lists.
				If (sName <> sSectionName) Or (cUL Is Nothing) Then
					cUL = New tagUl(cParentTagNEW, sName)
					sSectionName = sName
				End If
				
				' An empty Type uses the default tagLiSideMenu, built from the row, this menu and
				' the current list; only this path goes on to add child menus.
				If String.IsNullOrEmpty (sType) Then 
					cLI = New tagLiSideMenu(drTM, Me, cUL)
					iOut += 1
					
					If Not String.IsNullOrEmpty (sContent) Then 
						If (Not cLI Is Nothing) Then
							iOut += Me.proAppendSideChildMenu(cLI, sContent)
						End If
					End If
				Else
					Try 
						' A typed row is looked up in the engine library first, then created
						' through CreateTag with the same three arguments. Any exception skips the
						' row without counting it.
						cLI = Me.Engine.Library (sType)
						If cLI Is Nothing Then
							cLI = Me.Engine.CreateTag(Of tagLiSideMenu)(sType, New Object() {drTM, Me, cUL})
						End If
						iOut += 1
						
					Catch ex As Exception 
					End Try
				End If
			Next
			
			Return iOut
		End Function
		#End Region 
		
		#Region "proAppendSideChildMenu.."
		
		''' <summary>
		''' Each row becomes a plain li, grouped into lists by Name in the same way as
		''' proAppendSideMenu.
		''' </summary>
		Protected Overridable Function proAppendSideChildMenu (ByRef cParentTagNEW As INavajoTag, ByVal sLayoutName As String) As Integer
			Dim iOut As Integer = 0
			
			Dim sSectionName As String = String.Empty
			Dim cUL As tagUl = Nothing 
			
			Dim drMenuAll() As DataRow
			
			drMenuAll = Me.tableMenuLayout.Select( String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName ), " ID ASC ")
	
			For Each drTM As DataRow In drMenuAll
				'build menu item
				Dim sType As String
				sType = If (drTM.IsNull ("Type"), String.Empty, drTM("Type").ToString ().Trim ())
				Dim sText As String
				sText = If (drTM.IsNull ("Text"), String.Empty, drTM("Text").ToString ().Trim ())
				Dim sName As String = drTM("Name").ToString ().Trim ()
				Dim bEnabled As Boolean = CBool (drTM("Enabled"))
				Dim cLI As tagLi = Nothing 
				Dim cA As tagA = Nothing 
				
				If (sName <> sSectionName) Or (cUL Is Nothing) Then
					cUL = New tagUl(cParentTagNEW, sName)
					sSectionName = sName
				End If
				
				'build menu item
				cLI = New tagLi(cUL)
				iOut += 1
				
				' A disabled row gets an li with its text but no anchor.
				If bEnabled Then 
					Dim sLink As String
					sLink = If (drTM.IsNull ("Tag"), String.Empty, drTM ("Tag").ToString ().Trim ())
					Dim sTTip As String
					sTTip = If (drTM.IsNull ("ToolTipText"), String.Empty, drTM ("ToolTipText").ToString ().Trim ())
					
					' Tag is a link mask that is formatted first and then turned into a URL
					' together with the tooltip text; an empty Tag gives an anchor without a URL.
					Dim uLinkTo As System.Uri = If (String.IsNullOrEmpty (sLink), Nothing, Me.Engine.CreateDomainURL (Me.proFormatMenuLink( sLink), sTTip))
					
					If (Not uLinkTo Is Nothing) Then 
						cA = New tagA (uLinkTo, cLI)
					Else
						cA = New tagA (cLI)
					End If 
				End If
				
				' Text is padded with spaces and placed in the anchor when one exists, otherwise
				' directly in the li.
				If Not String.IsNullOrEmpty (sText) Then 
					If Not cA Is Nothing Then
						cA.Tags.Append (String.Format(" {0} ", sText))
					Else
						cLI.Tags.Append (String.Format(" {0} ", sText))
					End If
				End If
				
			Next
			
			Return iOut
		End Function
		#End Region 
		
		#Region "proFormatMenuLink.."
		
		''' <summary>
		''' Formats only masks containing "{0}", and only when arguments are set. For example,
		''' "page?id={0}" with ["7"] gives "page?id=7". A format error, such as "{1}" with a single
		''' argument, returns the mask unchanged.
		''' </summary>
		Protected Friend Overridable Function proFormatMenuLink (ByVal sMask As String) As String
			Dim sOut As String = sMask
			
			Try 
				If sMask.Contains ("{0}") Then
					If Me.MenuLinkArguments IsNot Nothing Then
						sOut = String.Format(sMask, Me.MenuLinkArguments.ToArray ())
					End If
				End If
			
			Catch ex As Exception
				sOut = sMask
			End Try 
			
			Return sOut
		End Function
		#End Region 
		
		''' <summary>
		''' Builds the menu with no link arguments, so link masks are left as written.
		''' </summary>
		Public Sub New (ByVal sLayoutNameNEW As String, ByRef cEngineNEW As clNavajoFakeWebServer, <NAVParent> ByRef cParentTagNEW As INavajoTag)
			Me.New(sLayoutNameNEW, cEngineNEW, cParentTagNEW, Nothing)
		End Sub 

		Public Sub New (ByVal sLayoutNameNEW As String, 
			ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cParentTagNEW As INavajoTag,
			ByVal lisMenuLinkArgumentsNEW As List (Of String))
			MyBase.New(cParentTagNEW, "main_menu_side hidden-print main_menu", "sidebar-menu")
			
			Me.cEngine = cEngineNEW
			Me.lisMenuLinkArguments = lisMenuLinkArgumentsNEW
			' Engine and link arguments are stored before this point because the builders called
			' next rely on them.
			Me.tableMenuLayout = BaseApp.Current.LocaleDataSet.Tables ("MenuLayout")
			Me.proAppendMenuSections(sLayoutNameNEW)
	
		End Sub 

	End Class 
#End Region 

End Namespace
