' Base for whole pages built as tag trees. The page is the html root tag and carries the page
' language as its only constructor-given attribute.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Attributes

Namespace Jallavik.Framework.UI.Navajo.Pages
Public MustInherit Class absPage : Inherits absTag : Implements INavajoPage
#Region " Constructors and Destructors "
	' A page is the root tag: it has no parent tag, and carries the page language.
	Protected Sub New()
		' The language is the application localisation lowercased, or 'it' when none is set, the
		' same default that clNavajoFakeWebServer.CreatePage probes first. Example: 'EN' gives
		' lang="en".
		MyBase.New(Nothing, New clNavajoTagAttribute() {New clNavajoTagAttribute("lang", If(String.IsNullOrEmpty(App.BaseApp.Localisation), "it", App.BaseApp.Localisation.ToLowerInvariant))})
	End Sub
#End Region
#Region " MustOverride Methods "

#End Region
#Region " MustOverride Properties "
	''' <summary>
	''' Root element name, so rendering starts with a tab and then &lt;html lang="..."&gt;.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "html"
		End Get
	End Property
#End Region

#Region " INavajoPage "
	Public Function Generate() As String Implements INavajoPage.Generate

	End Function
	Public Property HTML As String Implements INavajoPage.HTML
		Get
		End Get
		Set(ByVal value As String)
		End Set
	End Property

	Public Property Parameters As Dictionary(Of String, String) Implements INavajoPage.Parameters
		Get
		End Get
		Set(ByVal value As Dictionary(Of String, String))
		End Set
	End Property
	Public Property Parent As clNavajoFakeWebServer Implements INavajoPage.Parent
		Get
		End Get
		Set(ByVal value As clNavajoFakeWebServer)
		End Set
	End Property

	Public Property ParentAttribute As NAVPageAttribute Implements INavajoPage.ParentAttribute
		Get
		End Get
		Set(ByVal value As NAVPageAttribute)
		End Set
	End Property

	Public ReadOnly Property Title As String Implements INavajoPage.Title
		Get
		End Get
	End Property
#End Region

End Class


End Namespace
