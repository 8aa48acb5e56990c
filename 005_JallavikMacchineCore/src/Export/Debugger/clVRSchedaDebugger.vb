' Runs pre-print checks over an array of VR Scheda rows, turning each problem found into a numeric
' code that is raised through the application's event manager and returned as error rows. The
' fatal check reads the report class name and the record selection formula from the
' "PrepareDataForReportEventArgs" parameter and decides whether the print would come out empty.
' The warning checks look for three things: sheets with no AR revision matching their
' applicability, applicable sheets without a conformity value, and AR estimates where IB9 falls
' after IB1. The estimate checks read the StimeAR table, which priGenerateStimeAR fills once per
' instance and which is then filtered per sheet. Every code is offset by iErrorCodeIncrement, read
' at the moment each code is built, so the "ErrorCodeIncrement" parameter has to be set before any
' check runs.
Option Explicit On
Option Strict On

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.Core.UI.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Macchine.Core.UI

Namespace Export.Debugger
	''' <summary>
	''' Esegue i controlli pre-stampa sulle tavole di report generate dai dati di un documento VR Scheda.
	''' </summary>
	Public Class clVRSchedaDebugger(Of TDataRow As cemfuDataSet.docFTVRSchedaRow)
		Inherits absDebugger(Of TDataRow)

#Region "Error Codes"
		''' <summary>
		''' Incremento da aggiungere ai codici di errore standard gestiti da me senza delegare a nessuno <see cref="ErrorCode(enGlobalLoggerSeverity)"/>.
		''' </summary>
		Private iErrorCodeIncrement As Integer = 0
		''' <summary>
		''' Ottiene il codice di errore in base alla gravit{
		''' A: 14069
		''' F: 14060
		''' W: 14068
		''' </summary>
		''' <param name="bySeverity">Gravit{ del codice da ottenere.</param>
		''' <returns>Codice numerico dell'errore.</returns>
		Default Public Overrides ReadOnly Property ErrorCode(ByVal bySeverity As enGlobalLoggerSeverity) As Integer
			Get
				' Info matches the Warning branch first, so it yields 14068 plus the increment.
				' With an increment of 5, Fatal and DBGDebug give 14065, Warning and Info give
				' 14073, and Critical gives 14074.
				Select Case bySeverity
					Case enGlobalLoggerSeverity.Fatal, enGlobalLoggerSeverity.DBGDebug
						Return 14060 + iErrorCodeIncrement

					Case enGlobalLoggerSeverity.Warning, enGlobalLoggerSeverity.Info
						Return 14068 + iErrorCodeIncrement

					Case enGlobalLoggerSeverity.Critical, enGlobalLoggerSeverity.Info
						Return 14069 + iErrorCodeIncrement

					' Return Nothing on an Integer property yields 0, so All and any unlisted
					' severity report code 0.
					Case enGlobalLoggerSeverity.All
						Return Nothing

					Case Else
						Return Nothing
				End Select
			End Get
		End Property
#End Region

#Region "Parameters"
		''' <summary>
		''' Ottiene o imposta i parametri del controllo.
		''' </summary>
		''' <param name="sKey">Chiave del parametro da ottenere o impostare.</param>
		''' <remarks>
		''' Unico parametro gestito direttamente: <b>ErrorCodeIncrement</b>
		''' </remarks>
		Public Overrides Property Parameters(ByVal sKey As String) As Object
			Get
				Return MyBase.Parameters(sKey)
			End Get
			Set(ByVal value As Object)
				' The value is always stored in the base parameters first. Only a numeric value
				' under the exact key "ErrorCodeIncrement" also updates the local offset, so a
				' non-numeric value leaves the previous increment in place. CInt rounds, so "2.6"
				' becomes 3.
				MyBase.Parameters(sKey) = value
				If sKey = "ErrorCodeIncrement" AndAlso IsNumeric(value) Then
					iErrorCodeIncrement = CInt(value)
				End If
			End Set
		End Property
#End Region

#Region "subcosa"
		''' <summary>
		''' Lazily creates an empty table. It gets columns and rows only from priGenerateStimeAR,
		''' and callers test Columns.Count = 0 to see whether it has been built.
		''' </summary>
		Protected Overridable ReadOnly Property StimeAR() As DataTable
			Get
				If tableStimeAR Is Nothing Then
					tableStimeAR = New DataTable("StimeAR")
				End If
				Return tableStimeAR
			End Get
		End Property
		''' <summary>
		''' Once built, the table is reused by every later warning call on the same instance.
		''' </summary>
		Private tableStimeAR As DataTable

#End Region

#Region "Debug"
		''' <summary>
		''' Esegue i test per la generazione della stampa.
		''' </summary>
		''' <returns>Risultato del test o <see cref="Nothing"/>.</returns>
		Protected Overrides Function proDebugFatal() As DataRow
			' Uso come base il filtro utilizzato dall'evento di preparazione per decidere cosa fare o meno.
			Dim eArgs As PrepareDataForReportCancelEventArgs = CType(Parameters("PrepareDataForReportEventArgs"), PrepareDataForReportCancelEventArgs)
			' eArgs is Nothing when the parameter was never set; with a non-empty Source that
			' produces no code at all.
			Dim result As DataRow = Nothing
			Dim iCode As Integer = 0
			' With rows present, report classes starting with docFTVR1p or docFTVR2p are checked
			' for reachable pictures, and any other class is checked against its selection
			' formula. With no rows, a class name ending in "sel" gives 14139 and anything else
			' gives 14131, each plus the increment.
			If Source IsNot Nothing AndAlso Source.Length > 0 Then
				If eArgs IsNot Nothing Then
					If eArgs.ReportClassName.StartsWith("docFTVR1p") OrElse eArgs.ReportClassName.StartsWith("docFTVR2p") Then
						iCode = priDebugFatalReportPictures(Source, eArgs)

					Else
						iCode = priDebugFatalReportDocument(Source, eArgs)
					End If
				End If

			Else
				If eArgs IsNot Nothing AndAlso eArgs.ReportClassName.EndsWith("sel") Then
					' Selezione
					iCode = 14139 + iErrorCodeIncrement
				Else
					' Nessuna scheda inclusa
					iCode = 14131 + iErrorCodeIncrement
				End If
			End If
			' Report title and CI are passed as event arguments, each replaced by "<null>" when
			' empty. An error row is returned only when Generate reports success; otherwise the
			' result stays Nothing even though a code was found.
			If iCode <> 0 Then
				' Genero l'errore.
				If BaseApp.Current.EventMan.Generate(iCode, New String() {If(String.IsNullOrEmpty(ReportTitle), "<null>", ReportTitle), If(String.IsNullOrEmpty(CI), "<null>", CI)}) Then
					result = proGetLastError(CI)
				End If
			End If
			Return result
		End Function

		''' <summary>
		''' Esegue i test per la generazione della stampa.
		''' </summary>
		Protected Overrides Function proDebugWarning() As DataRow
			' Uso come base il filtro utilizzato dall'evento di preparazione per decidere cosa fare o meno.
			Dim eArgs As PrepareDataForReportCancelEventArgs = CType(Parameters("PrepareDataForReportEventArgs"), PrepareDataForReportCancelEventArgs)
			' This batch check runs only when the selection formula is empty. A filtered report
			' skips the applicability and conformity searches but still reaches the estimate check
			' below.
			Dim result As DataRow = Nothing
			If eArgs IsNot Nothing AndAlso String.IsNullOrEmpty(eArgs.RecordSelectionFormula) Then
				Dim iCode As Integer = 0
				' Finds the first non-deleted sheet that has nonzero applicability and a known
				' Tipo not starting with "SC", and that either has no AR rows or has none whose
				' Revisione equals the applicability as two uppercase hex digits. For example,
				' applicability 1 needs "01" and 10 needs "0A". A null Applicabile counts as 0 and
				' is never reported.
				Dim rowSource As TDataRow = Source.FirstOrDefault(
					Function(scheda As TDataRow) As Boolean
						Dim isMissing As Boolean = False
						If scheda.RowState <> DataRowState.Deleted Then
							Dim lApp As Byte = CByte(If(Not scheda.IsApplicabileNull(), CInt(scheda.Applicabile), 0))
							If lApp <> 0 AndAlso Not scheda.IsTipoNull() AndAlso Not scheda.Tipo.StartsWith("SC") Then
								Dim arrAR As cemfuDataSet.docFTVRSchedaARRow() = scheda.GetdocFTVRSchedaARRows()
								If arrAR IsNot Nothing AndAlso arrAR.Length > 0 Then
									isMissing = arrAR.FirstOrDefault(Function(ar) Not ar.IsRevisioneNull() AndAlso ar.Revisione = String.Format("{0:X2}", lApp)) Is Nothing
								Else
									isMissing = True
								End If
							End If
						End If
						Return isMissing
					End Function)
				If rowSource IsNot Nothing Then
					iCode = 14136 + iErrorCodeIncrement
				End If
				' The conformity search runs only when the first search found nothing, so at most
				' one code is raised per call. It picks the first non-deleted sheet with
				' Applicabile 1 and a null or zero Conforme, again ignoring "SC" types.
				If iCode = 0 Then
					rowSource = Source.FirstOrDefault(
						Function(scheda As TDataRow) As Boolean
							If scheda.RowState <> DataRowState.Deleted AndAlso Not scheda.IsApplicabileNull() AndAlso scheda.Applicabile = 1 Then
								If scheda.IsConformeNull() OrElse scheda.Conforme = 0 Then
									If Not scheda.IsTipoNull() AndAlso Not scheda.Tipo.StartsWith("SC") Then
										Return True
									End If
								End If
							End If
							Return False
						End Function)
					If rowSource IsNot Nothing Then
						iCode = 14130 + iErrorCodeIncrement
					End If
				End If
				' The event receives the sheet's requirement or hazard label from priGetSchedaCI,
				' while the error row is fetched by the checker's own CI.
				If iCode <> 0 Then
					Dim strCI As String = priGetSchedaCI(rowSource)
					If BaseApp.Current.EventMan.Generate(iCode, New String() {strCI}) Then
						result = proGetLastError(CI)
					End If
				End If
			End If

			'Controllo "Stima AR 1B > Stima AR 9B".
			If result Is Nothing Then

				' The table is built on first need. A failed build clears its columns, so the next
				' call retries it.
				If StimeAR.Columns.Count = 0 Then
					priGenerateStimeAR()
				End If

				' Passing Nothing checks every row of the table. Only the first error row is kept,
				' because this overload returns a single row.
				If StimeAR.Rows.Count <> 0 Then
					Dim _result As DataRow() = priDebugWarningStimeAR(Nothing)
					If _result IsNot Nothing AndAlso _result.Length <> 0 Then
						result = _result(0)
					End If
				End If

			End If

			Return result
		End Function

		''' <summary>
		''' Esegue i test per la generazione della stampa su un singolo record sorgente.
		''' </summary>
		Protected Overrides Function proDebugWarning(rowSource As TDataRow) As DataRow()
			' Uso come base il filtro utilizzato dall'evento di preparazione per decidere cosa fare o meno.
			Dim eArgs As PrepareDataForReportCancelEventArgs = CType(Parameters("PrepareDataForReportEventArgs"), PrepareDataForReportCancelEventArgs)
			' Unlike the batch overload, this one collects every problem of one sheet into a
			' single array: missing revision, missing conformity and estimate errors. It returns
			' Nothing when there are none.
			Dim listResults As New List(Of DataRow)(10)
			' Rows are skipped when a selection formula is set, when the row is Nothing, or when
			' Tipo is null or starts with "SC".
			If eArgs IsNot Nothing AndAlso String.IsNullOrEmpty(eArgs.RecordSelectionFormula) AndAlso rowSource IsNot Nothing AndAlso Not rowSource.IsTipoNull AndAlso Not rowSource.Tipo.StartsWith("SC") Then
				Dim iCode As Integer = 0
				Dim iAppl As Integer = If(Not(rowSource.IsApplicabileNull), CInt(rowSource.Applicabile), 0)
				Dim lApp As Byte = CByte(iAppl)
				' Stays True unless an AR row's Revisione matches the hex applicability. The
				' estimate check further down runs only when it has become False.
				Dim mIsMissingApplicability As Boolean = True
				Dim strScheda As String = String.Empty

				' Applicability 0, or null, has no revision to look for, so this check is skipped.
				If lApp <> 0 Then
					Dim arrAR As cemfuDataSet.docFTVRSchedaARRow() = rowSource.GetDocFTVRSchedaARRows
					Dim rowAR As cemfuDataSet.docFTVRSchedaARRow

					If arrAR IsNot Nothing AndAlso arrAR.Length > 0 Then
						Dim lrevisioneAR As String

						' A null Revisione compares as an empty string and never matches. The loop
						' stops at the first match.
						For Each rowAR In arrAR
							lrevisioneAR = If(Not rowAR.IsRevisioneNull, rowAR.Revisione, String.Empty)
							If lrevisioneAR = String.Format("{0:X2}", lApp) Then
								mIsMissingApplicability = False
								Exit For 'Applicabilit{ individuata.
							End If
						Next

					End If

					If mIsMissingApplicability Then
						strScheda = priGetSchedaCI(rowSource)
						iCode = 14136 + iErrorCodeIncrement
						' iCode is nonzero here. The error row carries both the sheet label and
						' the row, so it can be traced back to the sheet.
						If iCode <> 0 AndAlso BaseApp.Current.EventMan.Generate(iCode, New String() {strScheda}) Then
							listResults.Add(proGetLastError(strScheda, rowSource))
						End If
					End If
				End If

				' The conformity and estimate checks apply only to sheets whose applicability
				' equals enNormaApplicabile.Applicabile.
				If lApp = enNormaApplicabile.Applicabile Then
					' A null Conforme counts as missing, the same as 0.
					Dim mIsMissingConformity As Boolean = If(Not rowSource.IsConformeNull(), rowSource.Conforme = CByte(0), True)

					If mIsMissingConformity Then
						' The label is computed once and reused when the applicability check
						' already produced it.
						If String.IsNullOrEmpty(strScheda) Then
							strScheda = priGetSchedaCI(rowSource)
						End If
						iCode = 14130 + iErrorCodeIncrement
						If iCode <> 0 AndAlso BaseApp.Current.EventMan.Generate(iCode, New String() {strScheda}) Then
							listResults.Add(proGetLastError(strScheda, rowSource))
						End If
					End If

					' The estimate check needs a matched AR revision, and its table rows are
					' filtered by this sheet's GUID.
					If Not (mIsMissingApplicability) Then

						'Controllo "Stima AR 1B > Stima AR 9B"

						If (StimeAR.Columns.Count = 0) Then
							priGenerateStimeAR()
						End If

						If (StimeAR.Rows.Count <> 0) Then
							Dim _results As DataRow() = priDebugWarningStimeAR(rowSource)
							If _results IsNot Nothing AndAlso _results.Length <> 0 Then
								listResults.AddRange(_results)
							End If
						End If

					End If

				End If

			End If
			If listResults Is Nothing OrElse listResults.Count = 0 Then
				Return Nothing

			Else
				Return listResults.ToArray
			End If
		End Function

		''' <summary>
		''' Esegue la generazione degli errori nel caso di report particolari senza selezione.
		''' </summary>
		''' <param name="rowsSource">Schede da valutare.</param>
		''' <param name="e">Argomenti dell'evento.</param>
		Private Function priDebugFatalReportPictures(ByVal rowsSource As TDataRow(), ByVal e As PrepareDataForReportCancelEventArgs) As Integer
			' Counts the pictures reachable from the sheets along this chain: sheet, then AR rows
			' whose revision is the sheet's applicability in hex, then their fields, then
			' relRTFAllegato rows. The join is run only when relRTFAllegato has any rows at all.
			Dim iCode As Integer = 0
			' Indexing element 0 relies on the caller having checked that Source is not empty.
			Dim dts As cemfuDataSet = CType(rowsSource(0).Table.DataSet, cemfuDataSet)
			Dim countPictureVR As Integer = CType(dts.relRTFAllegato, DataTable).Rows.Count

			If countPictureVR <> 0 Then

				Dim filteredVRs = From scheda In Me.Source
								  Join docAR In dts.docFTVRSchedaAR
									   On scheda.GUID Equals If(docAR Is Nothing, Guid.Empty, docAR.GUIDP_VRScheda) And _
										  String.Format("{0:X2}", BaseApp.NotNull(Of Integer)(If(scheda.IsApplicabileNull(), 0, CInt(scheda.Applicabile)), 0)) Equals If(docAR IsNot Nothing AndAlso Not docAR.IsRevisioneNull(), BaseApp.NotNull(Of String)(docAR.Revisione, String.Empty), String.Empty)
								  Join campo In dts.docFTVRSchedaARCampo
									   On If(docAR Is Nothing, Guid.Empty, docAR.GUID) Equals If(campo Is Nothing, Guid.Empty, campo.GUIDP_AR)
								  Join relPicture In dts.relRTFAllegato
									   On If(campo Is Nothing, Guid.Empty, campo.GUID) Equals If(relPicture Is Nothing, Guid.Empty, relPicture.GUIDP_RTFField)
								  Select relPicture

				' Each join result is counted, so the total is zero only when no sheet reaches any
				' picture.
				countPictureVR = filteredVRs.Count
			End If

			' With no reachable picture, a "sel" class gives 14339 and any other class 14332, plus
			' the increment.
			If countPictureVR = 0 Then
				If e.ReportClassName.EndsWith("sel") Then
					' Selezione
					iCode = 14339 + iErrorCodeIncrement
				Else
					' Nessuna scheda inclusa
					iCode = 14332 + iErrorCodeIncrement
				End If
			End If

			Return iCode
		End Function

		''' <summary>
		''' Esegue la generazione degli errori nel caso di report particolari senza selezione.
		''' </summary>
		''' <param name="rowsSource">Schede da valutare.</param>
		''' <param name="e">Argomenti dell'evento.</param>
		Private Function priDebugFatalReportDocument(ByVal rowsSource As TDataRow(), ByVal e As PrepareDataForReportCancelEventArgs) As Integer
			' The formula is examined with plain substring tests in this order: Conforme with 255,
			' Conforme with 1, Applicabile with 255, Applicabile with 1. The first test that
			' matches wins, so a formula naming both Conforme and Applicabile is judged only on
			' Conforme.
			Dim iCode As Integer = 0
			Dim arrCandidates As TDataRow()
			If e.RecordSelectionFormula.Contains("Conforme") AndAlso e.RecordSelectionFormula.Contains("255") Then
				' Raises a code when no non-deleted sheet has the Conforme or Applicabile value
				' matching the branch's enum member. The codes are 14135, 14134, 14132 and 14133
				' in branch order.
				arrCandidates = rowsSource.Where(Function(scheda) scheda.RowState <> DataRowState.Deleted AndAlso Not scheda.IsConformeNull() AndAlso scheda.Conforme = CByte(enNormaConformita.Conforme)).Select(Function(scheda) scheda).ToArray
				If arrCandidates Is Nothing OrElse arrCandidates.Length = 0 Then
					iCode = 14135 + iErrorCodeIncrement
				End If

			ElseIf e.RecordSelectionFormula.Contains("Conforme") AndAlso e.RecordSelectionFormula.Contains("1") Then
				arrCandidates = rowsSource.Where(Function(scheda) scheda.RowState <> DataRowState.Deleted AndAlso Not scheda.IsConformeNull() AndAlso scheda.Conforme = CByte(enNormaConformita.NonConforme)).Select(Function(scheda) scheda).ToArray
				If arrCandidates Is Nothing OrElse arrCandidates.Length = 0 Then
					iCode = 14134 + iErrorCodeIncrement
				End If

			ElseIf e.RecordSelectionFormula.Contains("Applicabile") AndAlso e.RecordSelectionFormula.Contains("255") Then
				arrCandidates = rowsSource.Where(Function(scheda) scheda.RowState <> DataRowState.Deleted AndAlso Not scheda.IsApplicabileNull() AndAlso scheda.Applicabile = CByte(enNormaApplicabile.ApplicabileNonApplicabileNonStimato)).Select(Function(scheda) scheda).ToArray
				If arrCandidates Is Nothing OrElse arrCandidates.Length = 0 Then
					iCode = 14132 + iErrorCodeIncrement
				End If

			ElseIf e.RecordSelectionFormula.Contains("Applicabile") AndAlso e.RecordSelectionFormula.Contains("1") Then
				arrCandidates = rowsSource.Where(Function(scheda) scheda.RowState <> DataRowState.Deleted AndAlso Not scheda.IsApplicabileNull() AndAlso scheda.Applicabile = CByte(enNormaApplicabile.Applicabile)).Select(Function(scheda) scheda).ToArray
				If arrCandidates Is Nothing OrElse arrCandidates.Length = 0 Then
					iCode = 14133 + iErrorCodeIncrement
				End If

			End If

			' A formula that matches none of the patterns returns 0, so no fatal code is raised.
			Return iCode
		End Function

		''' <summary>
		''' Inizializzazione del DataTable contenente le stime in tempo (IB1, IB9) dei requisiti AR delle schede applicabili.
		''' </summary>
		Private Function priGenerateStimeAR() As Boolean
			' Builds one StimeAR row per applicable sheet and matching AR row. It returns True
			' when the table has columns, even if no rows were loaded.
			Dim result As Boolean = False
			Try
				If StimeAR.Columns.Count = 0 Then

					' The AR column holds the typed row object and the two estimate columns hold
					' parser objects, so this table is only an in-memory lookup and is never
					' saved.
					StimeAR.Columns.Add("SchedaGUID", GetType(Guid))
					StimeAR.Columns.Add("AR", GetType(cemfuDataSet.docFTVRSchedaARRow))
					StimeAR.Columns.Add("ARCI", GetType(String))
					StimeAR.Columns.Add("StimaIB1", GetType(IStimaParser))
					StimeAR.Columns.Add("StimaIB9", GetType(IStimaParser))

					Dim dts As cemfuDataSet = CType(Source(0).Table.DataSet, cemfuDataSet)

					' The Group Join with DefaultIfEmpty is a left join. An applicable sheet with
					' no matching AR still gets a row, with AR Nothing, an empty ARCI and empty
					' parsers. Each estimate is parsed from the first field of the AR with Tipo
					' "STI", Formato "IB1" or "IB9" and a non-null Valore; with no such field,
					' Nothing is passed to the parser.
					Dim query = From scheda In Source
								Group Join schedaAR In dts.docFTVRSchedaAR
									On scheda.GUID Equals If(schedaAR Is Nothing, Guid.Empty, schedaAR.GUIDP_VRScheda) And _
									   String.Format("{0:X2}", BaseApp.NotNull(Of Integer)(If(scheda.IsApplicabileNull(), 0, CInt(scheda.Applicabile)), 0)) Equals If(schedaAR IsNot Nothing AndAlso Not schedaAR.IsRevisioneNull(), BaseApp.NotNull(Of String)(schedaAR.Revisione, String.Empty), String.Empty)
									Into Group
								From schedaAR In Group.DefaultIfEmpty()
								Where Not scheda.IsApplicabileNull() AndAlso scheda.Applicabile = CByte(enNormaApplicabile.Applicabile)
								Select SchedaGUID = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUID)),
									AR = If(schedaAR Is Nothing, Nothing, schedaAR),
									ARCI = If(schedaAR Is Nothing, String.Empty, If(schedaAR.IsCINull(), String.Empty, schedaAR.CI)),
									StimaIB1 = If(schedaAR IsNot Nothing, New clISOStimaParser((From campo In schedaAR.GetdocFTVRSchedaARCampoRows() Where campo.Tipo = "STI" And campo.Formato = "IB1" And Not campo.IsValoreNull() Select campo.Valore).Take(1).ElementAtOrDefault(0)), New clISOStimaParser()),
									StimaIB9 = If(schedaAR IsNot Nothing, New clISOStimaParser((From campo In schedaAR.GetdocFTVRSchedaARCampoRows() Where campo.Tipo = "STI" And campo.Formato = "IB9" And Not campo.IsValoreNull() Select campo.Valore).Take(1).ElementAtOrDefault(0)), New clISOStimaParser())

					' Clear removes any earlier rows before the query results are copied into the
					' columns defined above.
					StimeAR.Clear()
					query.CopyToDataTable(StimeAR, LoadOption.PreserveChanges)

				End If

				' Success is judged only by the columns existing. Callers then skip the estimate
				' check when Rows.Count is zero.
				result = (StimeAR.Columns.Count <> 0)

			Catch ex As Exception
				' On any exception the columns are cleared so that the next caller rebuilds the
				' table, and the exception is logged rather than rethrown.
				result = False
				StimeAR.Columns.Clear()
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try

			Return result
		End Function

		''' <summary>
		''' Esegue il controllo delle stime AR (IB1, IB9) e genera gli errori relativi.
		''' </summary>
		''' <returns>Oggetti DataRow di errore.</returns>
		Private Function priDebugWarningStimeAR(ByVal rowSource As TDataRow) As DataRow()

			' Works on the rows for one sheet, or on all rows when rowSource is Nothing, since an
			' empty filter string selects every row.
			Dim listResults As New List(Of DataRow)(10)

			Try

				' The filter compares the Guid column with the string form of the sheet's GUID.
				Dim strFilter As String = If(rowSource IsNot Nothing, String.Format(" SchedaGUID = '{0}' ", rowSource.GUID.ToString()), String.Empty)

				Dim arrRowAS As DataRow() = StimeAR.Select(strFilter)

				If arrRowAS IsNot Nothing AndAlso arrRowAS.Length <> 0 Then

					For Each anRowAS In arrRowAS

						Dim iCode As Integer = 0

						' Both estimates must exist and be non-null. An incomplete IB1 gives
						' 14330, otherwise an incomplete IB9 gives 14331. Years and months are
						' compared only when both are complete.
						If Not anRowAS.IsNull("StimaIB1") AndAlso Not anRowAS.IsNull("StimaIB9") Then

							Dim stimaAS_IB1 As IStimaParser = CType(anRowAS("StimaIB1"), IStimaParser)
							Dim stimaAS_IB9 As IStimaParser = CType(anRowAS("StimaIB9"), IStimaParser)

							If stimaAS_IB1 IsNot Nothing AndAlso stimaAS_IB9 IsNot Nothing AndAlso Not stimaAS_IB1.IsNull AndAlso Not stimaAS_IB9.IsNull Then

								If Not stimaAS_IB1.IsCompleted Then

									' The date is incomplete.
									iCode = 14330 + iErrorCodeIncrement

								ElseIf Not stimaAS_IB9.IsCompleted Then

									' The date is incomplete.
									iCode = 14331 + iErrorCodeIncrement

								Else

									' An IB9 year greater than the IB1 year gives 14230. Equal
									' years with an IB9 month of 7 against an IB1 month of 5 give
									' 14231. Any other case gives no code, including a later IB9
									' day in the same month.
									If stimaAS_IB9.ValueForItem(enTimeStimaComponent.Year) > stimaAS_IB1.ValueForItem(enTimeStimaComponent.Year) Then

										'Stima AR (1B) > Stima AR (9B) Warning
										iCode = 14230 + iErrorCodeIncrement

									ElseIf stimaAS_IB9.ValueForItem(enTimeStimaComponent.Year) = stimaAS_IB1.ValueForItem(enTimeStimaComponent.Year) AndAlso stimaAS_IB9.ValueForItem(enTimeStimaComponent.Month) > stimaAS_IB1.ValueForItem(enTimeStimaComponent.Month) Then

										'Stima AR (1B) > Stima AR (9B) Warning
										'This check is about months.
										iCode = 14231 + iErrorCodeIncrement

									End If

								End If

							End If

						End If

						If iCode <> 0 Then

							' In batch mode the event gets placeholder labels, and the loop stops
							' after the first error that is generated successfully. When Generate
							' fails, the loop moves on to the next row.
							If rowSource Is Nothing Then

								If BaseApp.Current.EventMan.Generate(iCode, New String() {BaseApp.GetString("<sconosciuta>"), BaseApp.GetString("<sconosciuto>")}) Then
									listResults.Add(proGetLastError(CI))
								Else
									Continue For
								End If
								Exit For

							Else

								' In per-sheet mode, each failing AR row yields its own error row
								' labelled "sheet - (AR CI)", attached to the AR row when there is
								' one and to the sheet otherwise.
								Dim strCI_AS As String = If(Not anRowAS.IsNull("ARCI"), anRowAS("ARCI").ToString(), BaseApp.GetString("<sconosciuta>"))

								Dim strCI_Scheda As String = priGetSchedaCI(rowSource)

								If BaseApp.Current.EventMan.Generate(iCode, New String() {strCI_AS, strCI_Scheda}) Then

									Dim _rowVRScheda As DataRow = CType(If(Not anRowAS.IsNull("AR"), anRowAS("AR"), rowSource), DataRow)

									listResults.Add(proGetLastError(String.Format("{0} - ({1})", strCI_Scheda, strCI_AS), If(_rowVRScheda Is Nothing, rowSource, _rowVRScheda)))

								End If

							End If

						End If

					Next

				End If

			Catch ex As Exception

				' On an exception all rows gathered so far are discarded, the exception is logged
				' and Nothing is returned.
				listResults = Nothing
				BaseApp.Current.GlobalLogger.Append(ex)

			End Try

			If listResults Is Nothing OrElse listResults.Count = 0 Then
				Return Nothing

			Else
				Return listResults.ToArray()
			End If

		End Function

		''' <summary>
		''' Ottiene, per una scheda VR, la chiave di identificazione del requisito o del pericolo associato.
		''' </summary>
		Private Function priGetSchedaCI(rowSource As TDataRow) As String
			' Builds a label from the first related requirement (types VR1, CR2, VX1, CK1) or the
			' first related hazard (VR2, VX2). It gives "CI - Titolo" when both parts are
			' non-empty, or else whichever is present; CI "R1" with an empty Titolo gives "R1".
			Dim strCI As String = String.Empty
			Try
				If rowSource IsNot Nothing AndAlso Not rowSource.IsTipoNull Then
					Dim lStr As String = rowSource.Tipo
					Select Case lStr
						Case "VR1", "CR2", "VX1", "CK1"
							'REQUISITO
							Dim arrRelReq As cemfuDataSet.relVRSchedaRequisitoRow() = rowSource.GetrelVRSchedaRequisitoRows
							If arrRelReq IsNot Nothing AndAlso arrRelReq.Length > 0 Then
								Dim rowReq As cemfuDataSet.RequisitoRow = arrRelReq(0).RequisitoRow
								If rowReq IsNot Nothing Then
									Dim strCodice As String = If(Not rowReq.IsCINull(), rowReq.CI.Trim(), String.Empty)
									Dim strDescri As String = If(Not rowReq.IsTitoloNull(), rowReq.Titolo.Trim(), String.Empty)
									If Not String.IsNullOrEmpty(strCodice) AndAlso Not String.IsNullOrEmpty(strDescri) Then
										strCI = String.Format("{0} - {1}", strCodice, strDescri)
									Else
										strCI = String.Concat(strCodice, strDescri)
									End If
								End If
							End If

						Case "VR2", "VX2"
							'PERICOLO
							Dim arrRelPer As cemfuDataSet.relVRSchedaPericoloRow() = rowSource.GetrelVRSchedaPericoloRows
							If arrRelPer IsNot Nothing AndAlso arrRelPer.Length > 0 Then
								Dim relPer As cemfuDataSet.norPericoloRow = arrRelPer(0).norPericoloRow
								If relPer IsNot Nothing Then
									Dim strCodice As String = If(Not relPer.IsCINull(), relPer.CI.Trim(), String.Empty)
									Dim strDescri As String = If(Not relPer.IsTitoloNull(), relPer.Titolo.Trim(), String.Empty)
									If Not String.IsNullOrEmpty(strCodice) AndAlso Not String.IsNullOrEmpty(strDescri) Then
										strCI = String.Format("{0} - {1}", strCodice, strDescri)
									Else
										strCI = String.Concat(strCodice, strDescri)
									End If
								End If
							End If
					End Select
				End If

			Catch ex As Exception
				strCI = String.Empty

			Finally
				' Runs even after an exception, an unknown type or a missing relation, so every
				' caller gets the localized "<sconosciuta>" string instead of an empty label.
				If String.IsNullOrEmpty(strCI) Then
					strCI = BaseApp.GetString("<sconosciuta>")
				End If

			End Try
			Return strCI
		End Function

#End Region

#Region "Inizializzazione"
		''' <summary>
		''' Costruttore.
		''' </summary>
		''' <param name="rowsSourceNEW">Schede da valutare.</param>
		Public Sub New(ByVal rowsSourceNEW As TDataRow())
			' The rows are handed to the base class, which exposes them as Source for every check.
			MyBase.New(rowsSourceNEW)
		End Sub
#End Region

	End Class

End Namespace
