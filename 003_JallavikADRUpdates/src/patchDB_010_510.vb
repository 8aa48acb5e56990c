' Declares patch 10, which adds one ONU row with a fixed ID through the typed adrfuDataSet and its
' ONUTableAdapter. RunFix first loads just that ID. If the row is already present it reports
' success without writing; otherwise it fills a new row with constant values and saves it with a
' second adapter.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework.Core.Log

<AutoFix(10, "Versione 5.1.0 - Inserimento numero ONU 3257", False, "ADRFUL")> _
Public Class patchDB_010_510
       Inherits absPatchSQL

	Public Overrides ReadOnly Property CI() As String
		Get
			Return "Versione 5.1.0 - Inserimento numero ONU 3257"
		End Get
	End Property

	Public Overrides ReadOnly Property DS() As String
		Get
			Return CI & Global.System.Environment.NewLine & _
				"ID:  10; AN: 619" & Global.System.Environment.NewLine & _
				"Aggiunta 1 riga alla tabella ONU" & Global.System.Environment.NewLine & _
				"IDRevisione = 4"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ID() As Integer
		Get
			Return 10
		End Get
	End Property

	Public Overrides ReadOnly Property Prodotto() As String
		Get
			Return "ADRFUL"
		End Get
	End Property

	Public Overrides Function RunFix() As Boolean
		Dim bResult As Boolean = False
		Try
			' The local constant shadows the ID property inside RunFix, so ID here means 2993, not
			' the patch number 10.
			Const ID As Integer = 2993

			Dim dsDati As New adrfuDataSet
			Using ta As New adrfuDataSetTableAdapters.ONUTableAdapter
				' The literal must stay equal to ID, because FindByID below searches only what
				' this fill loaded.
				ta.FillByID(dsDati.ONU, 2993)
			End Using

			Dim row As adrfuDataSet.ONURow
			row = dsDati.ONU.FindByID(ID)

			' An absent row means a first run; a present row makes a rerun a no-op that still
			' returns True.
			If row Is Nothing Then
				row = dsDati.ONU.NewONURow
				row.ID = ID
				row.Stato = "INU"
				row.ONU = "3257"
				row.ONUDS = "Liquido trasportato a caldo, n.a.s. (compresi metalli fusi, sali fusi, ecc.) ad una temperatura pari o superiore a 100°C e inferiore al suo punto di iniammabilità, caricato ad una temperatura pari o inferiore a 190°C"
				row.Classe = "9"
				row.CodiceClassificazione = "M9"
				row.GI = "III"
				row.Etichetta1 = "9"
				row.DisposizioniSpeciali = "274;580;643"
				row.QTALimitate = "LQ0"
				row.QTAEsenti = "E0"
				row.CT = 3
				row.QTAMax = "1000"
				row.CodiceRestrizioneGalleria = "(D)"
				row.Kemler = "99"
				row.Divieto = 1
				row.IDRevisione = 4

				dsDati.ONU.AddONURow(row)
				Using taUpd As New adrfuDataSetTableAdapters.ONUTableAdapter
					' Success requires Update to report exactly one affected row, the single row
					' added above.
					bResult = (taUpd.Update(dsDati.ONU) = 1)
				End Using
			Else
				bResult = True
			End If

		Catch ex As global.System.Exception
			BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
			bResult = False
		End Try

		Return bResult
	End Function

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
