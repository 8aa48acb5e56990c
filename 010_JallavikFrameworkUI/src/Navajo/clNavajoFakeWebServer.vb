' Hosts pages under a host name. Page classes found in add-on assemblies are registered by their
' NAVPageAttribute markers, then created by name or error code and reached through URLs. The
' constructor registers the built-in 404 and 500 pages before it scans the application folder.
' CreatePage and ErrorPage read the two registries that AddPageTypes fills. Navigate dispatches a
' URI by its host, and the URL builders compose addresses for it, storing any description they are
' given for the indexer.
Imports System.IO
Imports System.Reflection
Imports System.Text

Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Pages
Imports Jallavik.Framework.UI.Navajo.Uri

Namespace Navajo
Public Class clNavajoFakeWebServer
	Public Const BRIDGE_DOMAIN As String = "bridge.fws"

#Region " Variables "
	''' <summary>
	''' Registries keyed by page marker. NAVPageAttribute does not override Equals, so keys match
	''' through Attribute's field-by-field value equality, and a lookup must carry the same field
	''' values as the registered marker. Both are created lazily by the properties below.
	''' </summary>
	Private dicPageTypes, dicErrorPageTypes As Dictionary(Of NAVPageAttribute, Type)
	Private sDomain As String
	Private dicURLDescriptions As Dictionary(Of String, String)

#End Region
#Region " Properties "
	Public ReadOnly Property PageTypes As Dictionary(Of NAVPageAttribute, Type)
		Get
			If Me.dicPageTypes Is Nothing Then
				Me.dicPageTypes = New Dictionary(Of NAVPageAttribute, Type)
			End If
			'==========
			Return Me.dicPageTypes
		End Get
	End Property
	Public ReadOnly Property ErrorPageTypes As Dictionary(Of NAVPageAttribute, Type)
		Get
			If Me.dicErrorPageTypes Is Nothing Then
				Me.dicErrorPageTypes = New Dictionary(Of NAVPageAttribute, Type)
			End If
			'=================

			Return Me.dicErrorPageTypes
		End Get
	End Property

	Public ReadOnly Property Domain As String
		Get
			Return Me.sDomain
		End Get
	End Property
	''' <summary>
	''' Default indexed property, so server(url) reads or writes a description. An unknown URL, or
	''' any URL before one has been stored, reads as String.Empty.
	''' </summary>
	Default Public Property URLDescription(ByVal sURL As String) As String
		Get
			Dim sRET As String = String.Empty
			If Not Me.dicURLDescriptions Is Nothing AndAlso Me.dicURLDescriptions.Count > 0 Then
				If Not Me.dicURLDescriptions.TryGetValue(sURL, sRET) Then
					sRET = String.Empty
				End If
			End If
			'======================
			Return sRET
		End Get
		Set(ByVal value As String)
			' Setting replaces any previous description, and an empty value only removes it:
			' server(u) = String.Empty deletes the entry for u.
			If Me.dicURLDescriptions Is Nothing Then
				If Not String.IsNullOrEmpty(value) AndAlso Not String.IsNullOrEmpty(sURL) Then
					Me.dicURLDescriptions = New Dictionary(Of String, String) From {{sURL, value}}
				End If
			Else
				If Me.dicURLDescriptions.ContainsKey(sURL) Then
					Me.dicURLDescriptions.Remove(sURL)
				End If
				'=============
				If Not String.IsNullOrEmpty(value) AndAlso Not String.IsNullOrEmpty(sURL) Then
					Me.dicURLDescriptions.Add(sURL, value)
				End If
			End If
		End Set
	End Property

#End Region
#Region " Private Members "


	''' <summary>
	''' Built-in error pages, keyed with the default domain 'navajo.fws' and Override False; they
	''' are added before the folder scan.
	''' </summary>
	Private Sub priDefaultErrorPages()
		Me.ErrorPageTypes.Add(New NAVPageAttribute(404, False), GetType(page404))
		Me.ErrorPageTypes.Add(New NAVPageAttribute(500, False), GetType(page500))
	End Sub
#End Region
#Region " Public Methods "
	Public Sub New()
		Me.New("navajo.fws")
	End Sub
	''' <summary>
	''' The domain must be set before AddPageTypes runs, because the scan keeps only markers with
	''' this Domain. AddPageTypes is Overridable and is called here, so a derived override runs
	''' before the derived constructor body.
	''' </summary>
	Public Sub New(ByVal sNewDomain As String)
		Me.sDomain = sNewDomain
		Me.priDefaultErrorPages()
		Me.AddPageTypes()
	End Sub
	Public Overridable Function AddPageTypes() As Boolean
		Dim sPercorso As String = My.Application.Info.DirectoryPath
		'======
		Return AddPageTypes(sPercorso)
	End Function
	''' <summary>
	''' Only files matching Jallavik*web*.dll directly in this folder are scanned. Or, not OrElse,
	''' is used, so every file is loaded even after one succeeds.
	''' </summary>
	Public Overridable Function AddPageTypes(ByVal sPercorso As String) As Boolean
		Dim boRet As Boolean = False
		' Matched without regard to case, as on Windows (a file system such as Linux's tells JallavikADRWebPages.dll from *web*).
		For Each sFILE In Directory.GetFiles(sPercorso, "*.dll").Where(Function(f) Path.GetFileName(f).ToLowerInvariant() Like "jallavik*web*.dll")
			boRet = Me.AddPageTypes(sFILE, False) Or boRet
		Next
		'=======
		Return boRet
	End Function
	''' <summary>
	''' With boThrow False, any failure to load or read the assembly is logged to the global logger
	''' and reported as False. With boThrow True, the exception reaches the caller.
	''' </summary>
	Public Overridable Function AddPageTypes(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean
		Dim boRet As Boolean = False
		Try
			Dim ASM As Assembly = Assembly.LoadFile(sASMFile)
			boRet = Me.AddPageTypes(ASM)
		Catch ex As Exception When Not boThrow
			boRet = False
			'==============
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try
		'=====================
		Return boRet
	End Function
	''' <summary>
	''' Registers each type that implements INavajoPage and carries NAVPageAttribute itself (inherit
	''' False, so markers on base classes are ignored). Returns True once any marker is accepted,
	''' even if its key already existed and the old entry was kept.
	''' </summary>
	Public Function AddPageTypes(ByVal ASM As Assembly) As Boolean
		Dim boRet As Boolean = False
		For Each oTYP As Type In ASM.GetTypes
			Dim oNAVPageAttributes As NAVPageAttribute() = Attribute.GetCustomAttributes(oTYP, GetType(NAVPageAttribute), False)
			'=================
			If Not oNAVPageAttributes Is Nothing AndAlso oNAVPageAttributes.Length > 0 Then
				For Each ATT In oNAVPageAttributes
					If Not ATT Is Nothing AndAlso GetType(INavajoPage).IsAssignableFrom(oTYP) Then
						' A marker is kept only for this server's domain. When an application
						' localisation is set, the marker's own localisation must be empty or
						' equal to it. Example: with Localisation 'en', markers 'en' and empty are
						' kept and 'it' is dropped; with no localisation set, all three are kept.
						Dim boADD As Boolean = (ATT.Domain = Me.Domain)
						'==============================================================
						If Not String.IsNullOrEmpty(BaseApp.Localisation) Then
							If boADD Then
								boADD = String.IsNullOrEmpty(ATT.Localisation) Or (BaseApp.Localisation = ATT.Localisation)
							End If
						End If
						'==================================================================================================
						If boADD Then
							boRet = True
							'================
							If ATT.ErrorPage > 0 Then
								If Not Me.ErrorPageTypes.ContainsKey(ATT) Then
									Me.ErrorPageTypes.Add(ATT, oTYP)
								ElseIf ATT.Override Then
									Me.ErrorPageTypes.Remove(ATT)
									Me.ErrorPageTypes.Add(ATT, oTYP)
								End If
							Else
								If Not Me.PageTypes.ContainsKey(ATT) Then
									Me.PageTypes.Add(ATT, oTYP)
								ElseIf ATT.Override Then
									Me.PageTypes.Remove(ATT)
									Me.PageTypes.Add(ATT, oTYP)
								End If
							End If
						End If
					End If
				Next
			End If
		Next
		'========
		Return boRet
	End Function
#End Region
#Region " Page Virtual Methods "
	Public Overridable Function CreatePage(ByVal sPage As String) As INavajoPage
		Return Me.CreatePage(sPage, Nothing)
	End Function

	Public Overridable Function CreatePage(ByVal sPage As String, ByVal dicParameters As Dictionary(Of String, String)) As INavajoPage
		' Pages are registered by domain, localisation and name: this language's page first (Italian when none is set, as absPage's lang), then the one for any language.
		Dim cPageAttribute As New NAVPageAttribute(sPage, String.Empty, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation), Me.Domain, False)
		Dim [cType] As Type = Nothing
		Dim PAG As INavajoPage = Nothing
		If Not Me.PageTypes.TryGetValue(cPageAttribute, [cType]) Then cPageAttribute = New NAVPageAttribute(sPage, String.Empty, String.Empty, Me.Domain, False)
		' When neither probe matches, the 404 page from ErrorPage is returned, which is Nothing if
		' no 404 type is found.
		If Not Me.PageTypes.TryGetValue(cPageAttribute, [cType]) Then
			'not found
			PAG = Me.ErrorPage(404)
		Else
			' nonPublic True also accepts a non-public parameterless constructor. Parameters and
			' Parent are set after construction, so a page's constructor cannot read them.
			PAG = Activator.CreateInstance([cType], True)
			PAG.Parameters = dicParameters
			PAG.Parent = Me
			' The page reads its own marker (its description is its title).
			PAG.ParentAttribute = Me.PageTypes.Keys.First(Function(k) k.Equals(cPageAttribute))
		End If
		'=========
		Return PAG
	End Function
	Public Overridable Function ErrorPage(ByVal iErrorPage As Integer) As INavajoPage
		Return Me.ErrorPage(iErrorPage, Nothing)
	End Function

	''' <summary>
	''' Among error pages registered for this code and domain, the one enumerated last wins.
	''' Otherwise a direct lookup keyed by NAVPageAttribute(iErrorPage) is tried, and Nothing is
	''' returned when neither finds a type.
	''' </summary>
	Public Overridable Function ErrorPage(ByVal iErrorPage As Integer, ByVal dicParameters As Dictionary(Of String, String)) As INavajoPage
		Dim cPageAttribute As New NAVPageAttribute(iErrorPage)
		Dim [cType] As Type = Nothing
		Dim PAG As INavajoPage = Nothing
		' Add-on pages registered for this server's domain take precedence over the built-in ones.
		For Each kvp In Me.ErrorPageTypes
			If kvp.Key.ErrorPage = iErrorPage AndAlso kvp.Key.Domain = Me.Domain Then
				[cType] = kvp.Value
			End If
		Next
		If [cType] IsNot Nothing OrElse Me.ErrorPageTypes.TryGetValue(cPageAttribute, [cType]) Then
			PAG = Activator.CreateInstance([cType], True)
			PAG.Parent = Me
			PAG.Parameters = dicParameters
		End If
		'=========
		Return PAG
	End Function
#End Region
#Region " Navigation "
	''' <summary>
	''' This server's domain opens a page, the bridge host goes to the bridge handler, and any other
	''' non-file URI goes to proNavigateOutside as text. A Nothing URI, or a file URI on another
	''' host, returns False.
	''' </summary>
	Public Overridable Function Navigate(ByVal uURL As System.Uri) As Boolean
		Dim boRet As Boolean = False
		If uURL Is Nothing Then Return False
		If uURL.Host = Me.Domain Then
			' It's a page.
			boRet = Me.proNavigatePage(uURL)
		ElseIf uURL.Host = BRIDGE_DOMAIN Then
			boRet = Me.proNavigateBridge(uURL)
		ElseIf Not uURL.IsFile Then
			boRet = Me.proNavigateOutside(uURL.ToString)
		End If
		'=====
		Return boRet
	End Function
	Public Overridable Function Navigate(ByVal page As Core.Interfaces.INavajoPage) As Boolean
		Return Me.proShowPage(page)
	End Function
#End Region
#Region " URL Virtual Methods "
	Public Overridable Function CreateDomainURL(ByVal sPageName As String) As System.Uri
		Return proToUri(Me.proCreateURL(String.Empty, sPageName, String.Empty, Nothing))
	End Function
	Public Overridable Function CreateDomainURL(ByVal sPageName As String, ByVal dicParameters As clDictionaryResolver) As System.Uri
		Return proToUri(Me.proCreateURL(String.Empty, sPageName, String.Empty, dicParameters))
	End Function
	Public Overridable Function CreateDomainURL(ByVal sPageName As String, ByVal sDescription As String) As System.Uri
		Return proToUri(Me.proCreateURL(String.Empty, sPageName, sDescription, Nothing))
	End Function
	Public Overridable Function CreateDomainURL(ByVal sPageName As String, ByVal sDescription As String, ByVal dicParameters As clDictionaryResolver) As System.Uri
		Return proToUri(Me.proCreateURL(String.Empty, sPageName, sDescription, dicParameters))
	End Function

	Public Overridable Function CreateBrideURL(ByVal sPageName As String) As String
		Return Me.proCreateURL(BRIDGE_DOMAIN, sPageName, String.Empty, Nothing)
	End Function
	Public Overridable Function CreateBrideURL(ByVal sPageName As String, ByVal dicParameters As clDictionaryResolver) As String
		Return Me.proCreateURL(BRIDGE_DOMAIN, sPageName, String.Empty, dicParameters)
	End Function
	Public Overridable Function CreateBrideURL(ByVal sPageName As String, ByVal sDescription As String) As String
		Return Me.proCreateURL(BRIDGE_DOMAIN, sPageName, sDescription, Nothing)
	End Function
	Public Overridable Function CreateBrideURL(ByVal sPageName As String, ByVal sDescription As String, ByVal dicParameters As clDictionaryResolver) As String
		Return Me.proCreateURL(BRIDGE_DOMAIN, sPageName, sDescription, dicParameters)
	End Function
#End Region
#Region " Protected "
	Protected Overridable Function proCreateURL(ByVal sURLDomain As String, ByVal sPageName As String, ByVal sDescription As String, ByVal dicParameters As clDictionaryResolver) As String
		Dim sRET As String = String.Empty
		Try
			Dim sbRET As StringBuilder = New StringBuilder("http://")
			If String.IsNullOrEmpty(sURLDomain) Then
				sbRET.Append(Me.Domain)
			Else
				sbRET.Append(sURLDomain)
			End If
			sbRET.Append("/")
			If String.IsNullOrEmpty(sPageName) Then
				sbRET.Append("home")
			Else
				sbRET.Append(sPageName)
			End If
			'========================
			If Not dicParameters Is Nothing AndAlso dicParameters.Count > 0 Then
				Dim sSeparator As String = "?"
				For Each sKey In dicParameters.Keys
					If Not String.IsNullOrEmpty(sKey) Then
						sbRET.Append(sSeparator)
						sbRET.Append(sKey)
						sbRET.Append("={")
						sbRET.Append(sKey)
						sbRET.Append("}")
						'=====================
						sSeparator = "&"
					End If
				Next
				'=====================
				sRET = UriTemplate.Expand(sbRET.ToString, dicParameters)
			Else
				sRET = sbRET.ToString
			End If
		Catch ex As Exception
			sRET = String.Empty
		Finally
			' Runs after success or after the Catch. The description is stored before an empty
			' result becomes '#', so only a URL that was actually built gets one, and the URL
			' builders never return empty text.
			If Not String.IsNullOrEmpty(sRET) AndAlso Not String.IsNullOrEmpty(sDescription) Then
				Me.URLDescription(sRET) = sDescription
			End If
			'=============
			If String.IsNullOrEmpty(sRET) Then
				sRET = "#"
			End If
		End Try
		'=======
		Return sRET
	End Function

#End Region
End Class
End Namespace
