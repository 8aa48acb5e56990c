' Declares database patch 7 for product "ADRFUL" as an absPatchSQL subclass. The AutoFix attribute
' and the CI, DS, ID and Prodotto properties expose its number, title and product code. RunFix
' passes one script name to the inherited RunScript.
Imports Jallavik.Framework.AutoUpdater.Core

<AutoFix(7, "Versione 5.1.0 - Aggiunta tabella fraEventLog ", False, "ADRFUL")> _
Public Class patchDB_007_510
       Inherits absPatchSQL

	Public Overrides ReadOnly Property CI() As String
		Get
			Return "Versione 5.1.0 - Aggiunta tabella fraEventLog"
		End Get
	End Property

	Public Overrides ReadOnly Property DS() As String
		Get
			Return CI & Global.System.Environment.NewLine & _
				"ID: 7; AN: 630" & Global.System.Environment.NewLine & _
				"Aggiunta tabella fraEventLog per il salvataggio degli eventi dell'applicazione"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ID() As Integer
		Get
			Return 7
		End Get
	End Property

	Public Overrides ReadOnly Property Prodotto() As String
		Get
			Return "ADRFUL"
		End Get
	End Property

	''' <summary>
	''' Returns the Boolean that RunScript reports for "UPD000007.SQL", unchanged.
	''' </summary>
	Public Overrides Function RunFix() As Boolean
		Return Me.RunScript("UPD000007.SQL")
	End Function

	''' <summary>
	''' Index 1 yields 5 and index 2 yields 1; any other Byte, including 0, falls to Case Else and
	''' yields 0.
	''' </summary>
	Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
		Get
			Select Case byIndice
				Case 1
					Return 5
				Case 2
					'versionamento DBTypes
					Return 1
				Case Else
					Return 0
			End Select
		End Get
	End Property

End Class
