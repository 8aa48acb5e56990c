Namespace Jallavik.Framework.UI.Navajo.Core
''' <summary>
''' A name with an optional value, written inside a start tag.
''' </summary>
Public Class clNavajoTagAttribute

#Region " Variables "
	Private sName As String
	Private objValue As Object
#End Region
#Region " Constructors "
	Sub New(ByVal sNameNEW As String)
		Me.New(sNameNEW, Nothing)
	End Sub
	Sub New(ByVal sNameNEW As String, ByVal objValueNEW As Object)
		Me.Name = sNameNEW
		Me.Value = objValueNEW
	End Sub
#End Region
#Region " Shared "
	''' <summary>
	''' Every name and value passes through here before being written, and is returned with
	''' markup characters encoded.
	''' </summary>
	Public Shared Function SanitizeString(sString As String) As String
		Return System.Net.WebUtility.HtmlEncode(sString)
	End Function
#End Region
#Region " Properties "
	''' <summary>
	''' Name of the attribute.
	''' </summary>
	Public Property Name As String
		Get
			Return Me.sName
		End Get
		Protected Set(ByVal value As String)
			Me.sName = value
		End Set
	End Property
	''' <summary>
	''' Value of the attribute.
	''' </summary>
	Public Property Value As Object
		Get
			Return Me.objValue
		End Get
		Protected Set(value As Object)
			Me.objValue = value
		End Set
	End Property
#End Region
#Region " Overrided "
	''' <summary>
	''' A null value renders the bare name, e.g. disabled. Otherwise it renders name="value", e.g.
	''' class="x".
	''' </summary>
	Public Overrides Function ToString() As String
		If Me.Value Is Nothing Then
			Return SanitizeString(Me.sName)
		Else
			Return String.Format("{0}=""{1}""", SanitizeString(Me.sName), SanitizeString(Me.objValue.ToString))
		End If
	End Function
#End Region

End Class
End Namespace
