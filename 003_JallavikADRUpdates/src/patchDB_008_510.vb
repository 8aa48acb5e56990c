' Declares patch 8, whose RunFix inspects two tables before changing them. For dbo.ONU and then
' dbo.docScheda it reads only the schema, counts the columns, and runs the matching SQL script
' only when the count is below a threshold; otherwise it logs that the table is already up to
' date. The two outcomes are kept in separate flags and combined at the end, so a rerun on a
' database where either table was already changed skips that table's script.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports System.Data.SqlClient

<AutoFix(8, "Versione 5.1.0 - Aggiunta colonne 3b, 6, 7a, 7b, 15a della Tabella A - ADR ", False, "ADRFUL")> _
Public Class patchDB_008_510
       Inherits absPatchSQL

	Public Overrides ReadOnly Property CI() As String
		Get
			Return "Versione 5.1.0 - Aggiunta colonne 3b, 6, 7a, 7b, 15a della Tabella A - ADR"
		End Get
	End Property

	Public Overrides ReadOnly Property DS() As String
		Get
			Return CI & Global.System.Environment.NewLine & _
				"ID:  8; AN: 574,592" & Global.System.Environment.NewLine & _
				"Aggiunte le seguenti colonne nella tabella ONU:" & Global.System.Environment.NewLine & _
				"3b - Codice di classificazione - Alfanumerico - 7 caratteri" & Global.System.Environment.NewLine & _
				"es.F, F1, FC, WFC" & Global.System.Environment.NewLine & _
				"6 - Disposizioni speciali - Alfanumerico - 15 caratteri" & Global.System.Environment.NewLine & _
				"7a - Quantita limitate - Alfanumerico - 9 caratteri" & Global.System.Environment.NewLine & _
				"es.LQ0, LQ3, LQ7" & Global.System.Environment.NewLine & _
				"7b - Quantita esenti - Alfanumerico - 5 caratteri" & Global.System.Environment.NewLine & _
				"es.E0, E1, E2" & Global.System.Environment.NewLine & _
				"15a - Codice di restrizione in galleria - Alfabetico - 5 caratteri" & Global.System.Environment.NewLine & _
				"es. (D/E), (D)"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ID() As Integer
		Get
			Return 8
		End Get
	End Property

	Public Overrides ReadOnly Property Prodotto() As String
		Get
			Return "ADRFUL"
		End Get
	End Property

	Public Overrides Function RunFix() As Boolean

		Dim bONU As Boolean = False
		Dim bDocScheda As Boolean = False

		Try
			'######################
			' Controllo tabella ONU 
			Dim dsSchema As New DataSet
			Dim iColCount As Integer = 0
			' FillSchema loads column definitions without any data rows; the adapter opens and
			' closes its own connection, built from the inherited ConnectionString.
			Using da As New SqlDataAdapter(" SELECT * FROM dbo.ONU ", ConnectionString)
				da.FillSchema(dsSchema, SchemaType.Source)
			End Using

			' If no table comes back, iColCount stays 0 and the script runs.
			If dsSchema.Tables.Count > 0 Then
				iColCount = dsSchema.Tables(0).Columns.Count
			End If

			' For example, 27 columns runs UPD000008.SQL; 28 or more skips it and counts as
			' success.
			If iColCount < 28 Then
				bONU = Me.RunScript("UPD000008.SQL")
			Else
				BaseApp.Current.GlobalLogger.AppendLine( _
					"Autofix", _
					enGlobalLoggerSeverity.Info, _
					"Lo schema della tabella 'ONU' risulta essere aggiornato")
				bONU = True

			End If

			'##########################
			' Controllo tabella DocScheda
			iColCount = 0
			dsSchema = New DataSet
			Using da As New SqlDataAdapter(" SELECT * FROM dbo.docScheda ", ConnectionString)
				da.FillSchema(dsSchema, SchemaType.Source)
			End Using

			If dsSchema.Tables.Count > 0 Then
				iColCount = dsSchema.Tables(0).Columns.Count
			End If

			' Same rule with threshold 43: 42 columns runs UPD000008b.SQL, and 43 or more only
			' logs.
			If iColCount < 43 Then
				bDocScheda = Me.RunScript("UPD000008b.SQL")
			Else
				BaseApp.Current.GlobalLogger.AppendLine( _
					"Autofix", _
					enGlobalLoggerSeverity.Info, _
					"Lo schema della tabella 'docScheda' risulta essere aggiornato")
				bDocScheda = True

			End If

		Catch ex As global.System.Exception
			BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
		End Try

		' True only when both tables were checked and each was either already up to date or
		' scripted successfully.
		Return bONU And bDocScheda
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
