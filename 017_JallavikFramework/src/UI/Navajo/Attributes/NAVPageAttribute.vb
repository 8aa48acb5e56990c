' Marks a page class with how the fake web server registers it: either an error code (with an
' empty name) or a page name (with error code 0), plus description, localisation, domain and an
' Override flag. AllowMultiple lets one class register under several names or languages. The two
' full constructors set every field, and the properties expose them read-only.
Namespace Jallavik.Framework.UI.Navajo.Attributes
''' <summary>
''' Inherited is True here, but clNavajoFakeWebServer reads markers with inherit False, so a
''' subclass is registered only by its own markers.
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=True, Inherited:=True)>
Public Class NAVPageAttribute : Inherits Attribute
	Implements IComparable(Of NAVPageAttribute)

#Region " Variables "
	Private iErrorPage As Integer
	Private sName, sDescription, sDomain As String
	Private sLocalisation As String = String.Empty
	Private boOverride As Boolean
#End Region
#Region " Constructors "
	''' <summary>
	''' Error-code constructors default to domain 'navajo.fws' and Override True, except the one
	''' that takes the flag explicitly.
	''' </summary>
	Sub New(ByVal iErrorPageNEW As Integer)
		Me.New(iErrorPageNEW, String.Empty, String.Empty, "navajo.fws", True)
	End Sub
	Sub New(ByVal iErrorPageNEW As Integer, ByVal boOverrideNEW As Boolean)
		Me.New(iErrorPageNEW, String.Empty, String.Empty, "navajo.fws", boOverrideNEW)
	End Sub
	Sub New(ByVal iErrorPageNEW As Integer, ByVal sDescriptionNEW As String)
		Me.New(iErrorPageNEW, sDescriptionNEW, String.Empty, "navajo.fws", True)
	End Sub
	Sub New(ByVal iErrorPageNEW As Integer, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String)
		Me.New(iErrorPageNEW, sDescriptionNEW, sLocalisationNEW, "navajo.fws", True)
	End Sub
	Sub New(ByVal iErrorPageNEW As Integer, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String, ByVal sDomainNEW As String, ByVal boOverrideNEW As Boolean)
		iErrorPage = iErrorPageNEW
		sName = String.Empty
		sDescription = sDescriptionNEW
		sLocalisation = sLocalisationNEW
		sDomain = sDomainNEW
		boOverride = boOverrideNEW
	End Sub
	''' <summary>
	''' Name constructors default to domain 'navajo.fws', an empty localisation and Override False.
	''' </summary>
	Sub New(ByVal sNameNEW As String)
		Me.New(sNameNEW, String.Empty, String.Empty, "navajo.fws", False)
	End Sub
	Sub New(ByVal sNameNEW As String, ByVal sDescriptionNEW As String)
		Me.New(sNameNEW, sDescriptionNEW, String.Empty, "navajo.fws", False)
	End Sub
	Sub New(ByVal sNameNEW As String, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String)
		Me.New(sNameNEW, sDescriptionNEW, sLocalisationNEW, "navajo.fws", False)
	End Sub
	Sub New(ByVal sNameNEW As String, ByVal sDescriptionNEW As String, ByVal sLocalisationNEW As String, ByVal sDomainNEW As String, ByVal boOverrideNEW As Boolean)
		iErrorPage = 0
		sName = sNameNEW
		sDescription = sDescriptionNEW
		sLocalisation = sLocalisationNEW
		sDomain = sDomainNEW
		boOverride = boOverrideNEW
	End Sub
#End Region
#Region " Properties "
	Public ReadOnly Property ErrorPage As Integer
		Get
			Return Me.iErrorPage
		End Get
	End Property
	Public ReadOnly Property Name As String
		Get
			Return Me.sName
		End Get
	End Property
	Public ReadOnly Property Description As String
		Get
			Return Me.sDescription
		End Get
	End Property
	Public ReadOnly Property Domain As String
		Get
			Return Me.sDomain
		End Get
	End Property
	Public ReadOnly Property Localisation As String
		Get
			Return Me.sLocalisation
		End Get
	End Property
	Public ReadOnly Property [Override] As Boolean
		Get
			Return Me.boOverride
		End Get
	End Property
#End Region
#Region " Public Functions "
	''' <summary>
	''' Orders by the text Name &amp; '.' &amp; ErrorPage using culture-sensitive String.CompareTo,
	''' and a Nothing argument compares against an empty string. Example: a named page gives
	''' 'home.0' and an error page gives '.404'. Dictionary lookups do not use this; they go through
	''' Attribute equality.
	''' </summary>
	Public Function CompareTo(ByVal other As NAVPageAttribute) As Integer Implements IComparable(Of NAVPageAttribute).CompareTo
		Dim sSelf As String = Me.Name & "." & Me.ErrorPage.ToString
		Dim sOther As String = If(IsNothing(other), String.Empty, other.Name & "." & other.ErrorPage.ToString)
		Return sSelf.CompareTo(sOther)
	End Function
#End Region
End Class
End Namespace
