' Declares patch 11, which replaces the stored images of five Etichetta rows. RunFix loads the
' whole Etichetta table into one adrfuDataSet and calls priUPDEtichetta for the rows with CI "1",
' "1.4", "1.5" and "1.6". It then makes sure a row with ID 200 and CI "MC" exists and gives it
' images as well. priUPDEtichetta edits rows only in memory, so nothing reaches the database
' before the single Update at the end.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Datasets
Imports System.Drawing.Imaging

<AutoFix(11, "Versione 5.1.0 - Asterischi Etichette Esplosivi, MC", False, "ADRFUL")> _
Public Class patchDB_011_510
       Inherits absPatchSQL

	Public Overrides ReadOnly Property CI() As String
		Get
			Return "Versione 5.1.0 - Asterischi Etichette Esplosivi, MC"
		End Get
	End Property

	Public Overrides ReadOnly Property DS() As String
		Get
			Return CI & Global.System.Environment.NewLine & _
				"ID:  11; AN: 612;633" & Global.System.Environment.NewLine & _
				"Modificate 4 etichette" & Global.System.Environment.NewLine & _
				"Aggiunta etichetta MC"
		End Get
	End Property

	Public Overrides ReadOnly Property ID() As Integer
		Get
			Return 11
		End Get
	End Property

	Public Overrides ReadOnly Property Prodotto() As String
		Get
			Return "ADRFUL"
		End Get
	End Property

	Public Overrides Function RunFix() As Boolean
		Dim bResult As Boolean = True
		Try
			Dim dsADR As New adrfuDataSet

			Using ta As New adrfuDataSetTableAdapters.EtichettaTableAdapter
				ta.Fill(dsADR.Etichetta)
			End Using

			' ItemCount and ItemCurrent are inherited; ItemCurrent rises by one for each label
			' whose images were set, up to 5.
			ItemCount = 5
			ItemCurrent = 0

			If Me.priUPDEtichetta(dsADR.Etichetta, "1", My.Resources.patchDB011_Eti_etichetta15, My.Resources.patchDB011_PRW_etichetta15) Then
				ItemCurrent += 1
			Else
				bResult = False
			End If

			If Me.priUPDEtichetta(dsADR.Etichetta, "1.4", My.Resources.patchDB011_Eti_1_4, My.Resources.patchDB011_PRW_1_4) Then
				ItemCurrent += 1
			Else
				bResult = False
			End If

			If Me.priUPDEtichetta(dsADR.Etichetta, "1.5", My.Resources.patchDB011_Eti_1_5, My.Resources.patchDB011_PRW_1_5) Then
				ItemCurrent += 1
			Else
				bResult = False
			End If

			If Me.priUPDEtichetta(dsADR.Etichetta, "1.6", My.Resources.patchDB011_Eti_1_6, My.Resources.patchDB011_PRW_1_6) Then
				ItemCurrent += 1
			Else
				bResult = False
			End If

			' The MC row must be added before its priUPDEtichetta call below, because that method
			' searches only rows already in the table.
			Dim row As adrfuDataSet.EtichettaRow = dsADR.Etichetta.FindByID(200)
			If row Is Nothing Then
				row = dsADR.Etichetta.NewEtichettaRow
				row.ID = 200
				row.CI = "MC"
				row.DS = "MC - Materia soggetta a Disposizione Speciale 580, marchio di cui al 5.3.3"
				row.Nome = "acaldo.bmp"
				dsADR.Etichetta.AddEtichettaRow(row)
			End If

			If Me.priUPDEtichetta(dsADR.Etichetta, "MC", My.Resources.patchDB011_acaldo, My.Resources.patchDB011_PRW_acaldo) Then
				ItemCurrent += 1
			Else
				bResult = False
			End If

			' Ora lo salvo
			Using ta As New adrfuDataSetTableAdapters.EtichettaTableAdapter
				' This reassigns bResult, so the earlier per-label results do not decide the
				' outcome. True needs Update to report exactly 5 rows: four modified labels plus
				' the new MC row, or five modified rows when MC already existed.
				bResult = (ta.Update(dsADR.Etichetta) = 5)
			End Using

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

	''' <summary>
	''' Writes img as BMP bytes and prw as PNG bytes into the first row of table whose CI equals
	''' sCI, and returns whether such a row was found; it never saves.
	''' </summary>
	Private Function priUPDEtichetta(ByVal table As adrfuDataSet.EtichettaDataTable, _
	ByVal sCI As String, _
	ByVal img As global.System.Drawing.Image, ByVal prw As global.System.Drawing.Image) As Boolean
		Dim bResult As Boolean = False
		Try
			' These exceptions are caught by this method's own Catch, so a null argument is logged
			' and returns False instead of propagating to RunFix.
			If table Is Nothing Then
				Throw New NullReferenceException("Il parametro 'table' non puo' essere null")
			End If
			If img Is Nothing Then
				Throw New NullReferenceException("Il parametro 'img' non puo' essere null")
			End If
			If prw Is Nothing Then
				Throw New NullReferenceException("Il parametro 'prw' non puo' essere null")
			End If

			Dim BLOBMan As New clBLOBMan

			' Only the first match is changed; with no match the loop ends and the result stays
			' False.
			For Each row As adrfuDataSet.EtichettaRow In table
				If row.CI = sCI Then
					row.Immagine = BLOBMan.ConvertToByte(img, ImageFormat.Bmp)
					row.ImmaginePRW = BLOBMan.ConvertToByte(prw, ImageFormat.Png)
					bResult = True
					Exit For
				End If
			Next

		Catch ex As global.System.Exception
			bResult = False
			BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
		End Try
		Return bResult
	End Function

End Class
