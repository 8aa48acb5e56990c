' Base for error pages served by clNavajoFakeWebServer.ErrorPage. It implements INavajoPage
' directly, without a tag tree, and subclasses supply only ErrorMessage. Generate composes the
' page text from Title and ErrorMessage and stores it, so HTML returns that text afterwards until
' it is set to something else.
Namespace Jallavik.Framework.UI.Navajo.Pages
Public MustInherit Class pageError : Implements UI.Navajo.Core.INavajoPage

#Region " Variables "

	Private sHTML As String
	Private dicParameters As Dictionary(Of String, String)
	Private cParent As clNavajoFakeWebServer
	Private cAttribute As Navajo.Attributes.NAVPageAttribute

#End Region
#Region " Public Methods "
	Public Overridable Function Generate() As String Implements Core.INavajoPage.Generate
		' ErrorMessage is inserted without encoding, so subclasses return markup. With the default
		' empty Title, page404 yields a title element with no text, followed by its heading in the
		' body.
		Me.sHTML = "<head><title>" & Me.Title & "</title><body>" & Me.ErrorMessage & "</body>"
		'===========
		Return Me.sHTML
	End Function
#End Region
#Region " Properties "
	Public Overridable Property HTML As String Implements Core.INavajoPage.HTML
		Get
			Return Me.sHTML
		End Get
		Set(ByVal value As String)
			Me.sHTML = value
		End Set
	End Property

	Public Overridable Property Parameters As Dictionary(Of String, String) Implements Core.INavajoPage.Parameters
		Get
			Return Me.dicParameters
		End Get
		Set(ByVal value As Dictionary(Of String, String))
			Me.dicParameters = value
		End Set
	End Property

	Public Overridable Property Parent As clNavajoFakeWebServer Implements Core.INavajoPage.Parent
		Get
			Return Me.cParent
		End Get
		Set(ByVal value As clNavajoFakeWebServer)
			Me.cParent = value
		End Set
	End Property

	Public Overridable Property ParentAttribute As Attributes.NAVPageAttribute Implements UI.Navajo.Core.INavajoPage.ParentAttribute
		Get
			Return Me.cAttribute
		End Get
		Set(ByVal value As Navajo.Attributes.NAVPageAttribute)
			'nop
		End Set
	End Property
	''' <summary>
	''' Overridable; it is empty by default, and Generate places its value inside the title element.
	''' </summary>
	Public Overridable ReadOnly Property Title As String Implements Core.INavajoPage.Title
		Get
			Return String.Empty
		End Get
	End Property

#End Region
#Region " MustOverride Properties "
	Public MustOverride ReadOnly Property ErrorMessage As String

#End Region
End Class
End Namespace
