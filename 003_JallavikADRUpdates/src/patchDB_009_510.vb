' Declares patch 9 for product "ADRFUL". RunFix passes the archive name "UPD000009.zip" to the
' inherited RunCompressedZipScript and returns its Boolean result unchanged. DS adds fixed row
' counts and a revision number to the CI title for display.
Imports Jallavik.Framework.AutoUpdater.Core

<AutoFix(9, "Versione 5.1.0 - Inserimento dati colonne 3b, 6, 7a, 7b, 15a", False, "ADRFUL")> _
Public Class patchDB_009_510
       Inherits absPatchSQL

	Public Overrides ReadOnly Property CI() As String
		Get
			Return "Versione 5.1.0 - Inserimento dati colonne 3b, 6, 7a, 7b, 15a"
		End Get
	End Property

	Public Overrides ReadOnly Property DS() As String
		Get
			Return CI & Global.System.Environment.NewLine & _
				"ID:  9; AN: 577" & Global.System.Environment.NewLine & _
				"Modificate 2891 righe della tabella ONU" & Global.System.Environment.NewLine & _
				"Aggiunte 0 righe della tabella ONU" & Global.System.Environment.NewLine & _
				"IDRevisione = 4"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ID() As Integer
		Get
			Return 9
		End Get
	End Property

	Public Overrides ReadOnly Property Prodotto() As String
		Get
			Return "ADRFUL"
		End Get
	End Property

	Public Overrides Function RunFix() As Boolean
		Return Me.RunCompressedZipScript("UPD000009.zip")
	End Function

	''' <summary>
	''' Index 1 gives 5 and index 2 gives 1; every other index gives 0.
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
