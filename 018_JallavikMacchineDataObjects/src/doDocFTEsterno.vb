Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Macchine.Datasets
Imports System.Text
Imports System.Data.SqlClient

''' <summary>
''' Classe di questo dataobject: Personalizzare questa classe.
''' </summary>
<DataObject("cemfu.sqlclient", "docFTEsterno")>
Public Class doDocFTEsterno
	Implements IDataObject(Of DataSet)

#Region "IDataObject/IDataObject(Of DataSet) Comps Property/Methods"

#Region "Fill"

	''' <summary>
	''' Gestione locale Fill: specificare qui eventuali gestioni che devono essere effettuate prima e/o dopo
	''' le chiamate ai datasources/companions di background.
	''' </summary>
	''' <param name="ds">DataSet da utilizzare per la "Fill".</param>
	''' <param name="command"></param>
	''' <returns></returns>
	Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

		' When BeforeFill returns False, nothing is loaded and AfterFill is not raised; the
		' DataSet comes back unchanged.
		If Not DataObjectHelper.BeforeFill(Me, ds, command) Then
			Return ds
		End If

		Using cmdhelper = New DataObjectCommandHelper(Of cemfuDataSet.docFTEsternoRow, cemfuDataSet.docFTEsternoDataTable)(command, AddressOf cmdhelper_Filter)

			Dim _ds As cemfuDataSet = TryCast(ds, cemfuDataSet)
			Dim iNumRecord As Integer = 0

			' Selezione: 
			' Normalmente effettuata in base al KeyType:
			' - normale (<empty>) -> Carica tutta la tabella
			' - singolo record -> Carica per GUID
			' - lista di record -> Carica lista di GUID separati da ";"
			' - KeyType come parent: da specificare lo specifico caricamento del/dei TableAdapter.

			Using ta As New cemfuDataSetTableAdapters.docFTEsternoTableAdapter()

				' Gestione Local della Command.LoadParameters: COMMENTARE SE NON UTILIZZIAMO QUESTA GESTIONE!
				If command.LoadParameters(String.Empty) IsNot Nothing Then
					' The load parameters stored under the empty key override the adapter
					' defaults, so a caller can choose whether existing rows are cleared and
					' how fetched rows merge with them.
					ta.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
					ta.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
				End If

				Select Case cmdhelper.KeyType

					Case enKeyType.Item

						iNumRecord = ta.FillByFTEsternoGUID(_ds.docFTEsterno, cmdhelper.SingleRecord)

					Case enKeyType.Parent

						iNumRecord = ta.FillByParentMacchina(_ds.docFTEsterno, cmdhelper.SingleRecord)

					Case enKeyType.ItemList

						' List keys arrive as one string of GUIDs separated by ";", and the
						' same separator is passed to the adapter.
						iNumRecord = ta.FillByItemList(_ds.docFTEsterno, cmdhelper.MultipleRecords, ";")

					Case enKeyType.ParentList

						iNumRecord = ta.FillByParentListMacchina(_ds.docFTEsterno, cmdhelper.MultipleRecords, ";")

					Case Else

						iNumRecord = ta.Fill(_ds.docFTEsterno)

				End Select

			End Using

			' Se richiesto, carichiamo pure relativi allegati:
			If iNumRecord > 0 AndAlso command.ChildTables.Contains("fraBLOB") Then
				' The table may still hold rows from earlier fills, so the rows are picked
				' again by the command key rather than taken all at once.
				Dim rFiltered() As cemfuDataSet.docFTEsternoRow = cmdhelper.Filter(_ds.docFTEsterno)
				If rFiltered IsNot Nothing AndAlso rFiltered.Length > 0 Then
					' A single row loads its attachment by record key, and a row with no
					' attachment key loads nothing.
					If rFiltered.Length = 1 Then
						Dim r As cemfuDataSet.docFTEsternoRow = rFiltered(0)
						If Not r.IsGUIDF_fraBLOBNull Then
							' Load: caricaamola
							Dim fraBLOBDO As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("fraBLOB", True, False)
							' The child command is named after the parent, for example "Load"
							' becomes "Load.fraBLOB".
							Dim cmdCHILD As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".fraBLOB"), "fraBLOB", r.GUIDF_fraBLOB)
							cmdCHILD.KeyType = enKeyType.Item
							fraBLOBDO.Fill(ds, cmdCHILD)
						End If
					ElseIf rFiltered.Length > 1 Then
						' Null attachment keys are skipped, so rows g1, (null), g3 give
						' "g1;g3". If every key is null, no child fill runs.
						Dim sb As System.Text.StringBuilder = Nothing
						For Each r As cemfuDataSet.docFTEsternoRow In rFiltered
							If Not r.IsGUIDF_fraBLOBNull Then
								If sb Is Nothing Then
									sb = New StringBuilder(r.GUIDF_fraBLOB.ToString())
								Else
									sb.Append(";")
									sb.Append(r.GUIDF_fraBLOB.ToString())
								End If
							End If
						Next
						If sb IsNot Nothing Then
							' Load;
							Dim fraBLOBDO As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("fraBLOB", True, False)
							Dim cmdCHILD As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".fraBLOB"), "fraBLOB", sb.ToString())
							' The joined attachment keys are sent as a parent list, not a
							' record list.
							cmdCHILD.KeyType = enKeyType.ParentList
							fraBLOBDO.Fill(ds, cmdCHILD)
						End If
					End If
				End If
			End If

		End Using

		DataObjectHelper.AfterFill(Me, ds, command)

		Return ds

	End Function

#End Region

#Region "Update"

	''' <summary>
	''' Gestione locale Update: specificare qui le eventuali gestioni che devono essere effettuate prima e/o dopo
	''' le chiamate ai datasources/companions di background.
	''' </summary>
	''' <param name="ds">DataSet da utilizzare per l'aggiornamento del database.</param>
	''' <param name="command"></param>
	''' <returns></returns>
	Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

		' When BeforeUpdate returns False, nothing is written and AfterUpdate is not raised.
		If Not DataObjectHelper.BeforeUpdate(Me, ds, command) Then
			Return ds
		End If

		Using cmdhelper = New DataObjectCommandHelper(Of cemfuDataSet.docFTEsternoRow, cemfuDataSet.docFTEsternoDataTable)(command, AddressOf cmdhelper_Filter)

			Dim _ds As cemfuDataSet = TryCast(ds, cemfuDataSet)
			Dim iNumRecord As Integer = 0
			' ReturnValue gets a summary such as
			' "{TOTAL.docFTEsterno=3;UPDATE.docFTEsterno=2;TOTAL.docFTEsterno=1;DELETE.docFTEsterno=1;}".
			' TOTAL appears once for the changed rows and once for the deleted ones.
			Dim sbUpdResult As StringBuilder = New StringBuilder("{")

			Try

				' Modifiche remote dei dati:
				' INSERT: Record nuovi vengono inseriti...
				' DELETE: Record cancellati dall'utente, quelli spostati a stato "Deleted"...
				' UPDATE: Tutti i record che hanno variazioni devono essere aggiornati, i record non modificati, no!

				' Prima di reinviare i dati verificare che le relazioni del dataset siano
				' state impostate a "Cascade", cioè se si elimina una riga genitore di default
				' MS-SqlServer non permette di eliminare le righe figli: se le relazioni sono settate
				' in cascata invece si eliminano le righe genitore e figlie: in questo modo è possibile
				' fare l'update di una tabella figlia, sarà il framework del DataObject che si preoccuperà
				' di aggiornare anche le tabelle genitore.

				Dim rFiltered() As cemfuDataSet.docFTEsternoRow
				Dim rDeleted() As cemfuDataSet.docFTEsternoRow

				' Modificati + Inseriti e/o Cancellati/e....
				' UPDATE e/o INSERT
				rFiltered = cmdhelper.Filter(_ds.docFTEsterno)
				If rFiltered IsNot Nothing AndAlso rFiltered.Length > 0 Then
					sbUpdResult.AppendFormat("TOTAL.{0}={1};", Table, rFiltered.Length)
					If rFiltered.Length = 1 Then
						Dim r As cemfuDataSet.docFTEsternoRow = rFiltered(0)
						' An unchanged single row is never sent, so only its TOTAL entry
						' appears.
						If r.RowState <> DataRowState.Unchanged Then
							Using ta As New cemfuDataSetTableAdapters.docFTEsternoTableAdapter()
								iNumRecord = ta.Update(r)
							End Using
							sbUpdResult.AppendFormat("UPDATE.{0}={1};", Table, iNumRecord)
						End If
					Else
						' With several rows, only added and modified ones are sent in this
						' pass. Deletions are sent afterwards in their own call.
						Dim rMODINS() As cemfuDataSet.docFTEsternoRow = cmdhelper.Filter(_ds.docFTEsterno, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
						If rMODINS IsNot Nothing AndAlso rMODINS.Length > 0 Then
							Using ta As New cemfuDataSetTableAdapters.docFTEsternoTableAdapter()
								iNumRecord = ta.Update(rMODINS)
							End Using
							sbUpdResult.AppendFormat("UPDATE.{0}={1};", Table, iNumRecord)
						End If
					End If
				End If

				' DELETE con eliminazione fisica dal database dell'elemento
				rDeleted = cmdhelper.Filter(_ds.docFTEsterno, DataViewRowState.Deleted)
				If rDeleted IsNot Nothing AndAlso rDeleted.Length > 0 Then
					sbUpdResult.AppendFormat("TOTAL.{0}={1};", Table, rDeleted.Length)
					Using ta As New cemfuDataSetTableAdapters.docFTEsternoTableAdapter()
						iNumRecord = ta.Update(rDeleted)
					End Using
					sbUpdResult.AppendFormat("DELETE.{0}={1};", Table, iNumRecord)
				End If

			Catch ex1 As DBConcurrencyException

				' A concurrency error's message is appended without the "!" prefix that other
				' errors get. In both cases the exception is kept on the command rather than
				' rethrown.
				sbUpdResult.Append(ex1.Message)
				command.LastException = ex1
				command.CommandState = enDataObjectCommandState.Aborted

			Catch ex2 As Exception

				sbUpdResult.Append("!")
				sbUpdResult.Append(ex2.Message)
				command.LastException = ex2
				command.CommandState = enDataObjectCommandState.Aborted

			Finally

				' The closing brace is always added, so ReturnValue is set even when the
				' update fails partway.
				sbUpdResult.Append("}")
				command.ReturnValue = sbUpdResult.ToString()

			End Try

		End Using

		' AfterUpdate is raised after an error as well. Callers should check CommandState and
		' LastException.
		DataObjectHelper.AfterUpdate(Me, ds, command)

		Return ds

	End Function

#End Region

#Region "Execute"

	''' <summary>
	''' Gestione locale Execute: specificare qui eventuali gestioni che devono essere effettuate prima e/o dopo
	''' le chiamate ai datasources/companions di background.
	''' </summary>
	''' <param name="ds">DataSet da utilizzare per le selezioni/modifiche.</param>
	''' <param name="command"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

		If Not DataObjectHelper.BeforeExecute(Me, ds, command) Then
			Return ds
		End If

		Using cmdhelper = New DataObjectCommandHelper(Of cemfuDataSet.docFTEsternoRow, cemfuDataSet.docFTEsternoDataTable)(command, AddressOf cmdhelper_Filter)

			' In base al command specifico verrà effettuata una specifica implementazione.
			Select Case command.Name.ToLowerInvariant()

				' The name is compared in lower case, so "FillIndex" and "fillindex" both
				' match. Any other name does nothing between BeforeExecute and AfterExecute.
				Case "fillindex"

					command.ReturnValue = FillIndex(ds, command)

			End Select

		End Using

		DataObjectHelper.AfterExecute(Me, ds, command)

		Return ds

	End Function

#End Region

#Region "Companions"

	''' <summary>
	''' Lista di IDataObjectCompanions legati a questo dataobject:
	''' l'implementazione standard serve ad inizializzare la lista nel caso sia vuota;
	''' il codice non standard deve essere utilizzato nel caso si utilizzino degli "specializzati"
	''' del "generico" dataobject per poter utilizzare la lista "centralizzata" (molto probabilmente
	''' già definita nel dataobject specializzato).
	''' </summary>
	''' <remarks></remarks>
	Private lisCompanions As List(Of IDataObjectCompanion)
	Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
		Get
			If lisCompanions Is Nothing Then
				' The list is created on first read, so Companions never returns Nothing.
				lisCompanions = New List(Of IDataObjectCompanion)(10)
			End If
			Return lisCompanions
		End Get
	End Property

#End Region

#Region "Factory Parent"

	Private cFactoryParent As DataObjectFactory
	Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
		Get
			Return cFactoryParent
		End Get
		Set(ByVal value As DataObjectFactory)
			cFactoryParent = value
		End Set
	End Property

#End Region

#Region "Table"

	''' <summary>
	''' Tabella specifica gestita da questo dataobject.
	''' </summary>
	''' <remarks>Specificare qui la tabella di pertinenza, la classe specializzata che
	''' implementa la logica di questa tabella imposterà il nome della tabella qui e lo utilizzerà
	''' nel comando di generazione della DataTable relativa.</remarks>
	Private sDataObjectTable As String = String.Empty
	Public Property Table As String Implements IDataObject(Of DataSet).Table
		Get
			' An empty or Nothing value falls back to "docFTEsterno", so setting it to an
			' empty string restores the default.
			If String.IsNullOrEmpty(sDataObjectTable) Then
				' Nel caso non sia stato impostato il nome della tabella
				' utilizziamo quello predefinito.
				sDataObjectTable = "docFTEsterno"
			End If
			Return sDataObjectTable
		End Get
		Set(ByVal value As String)
			sDataObjectTable = value
		End Set
	End Property

#End Region

#End Region

#Region "Command Helper event handlers"

	Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of cemfuDataSet.docFTEsternoRow, cemfuDataSet.docFTEsternoDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.docFTEsternoRow, cemfuDataSet.docFTEsternoDataTable))
		' La semantica standard di un KeyType "Item" (Single) o "ItemList"(Multiple)
		' permette di effettuare le selezioni nei vari command per GUID, conoscendo esattamente 
		' la semantica di come il dataobject è realizzato, possiamo direttamente verificare se nella
		' DataTable in gioco sia implementato un GUID singolo o se il GUID verrà creato successivamente
		' ad esempio nel caso esso faccia parte di un relazione Child di un BusinessObject di "tipo Atomico".
		Dim strFilter As String = String.Empty
		Select Case sender.KeyType
			Case enKeyType.Item
				strFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
			Case enKeyType.Parent
				strFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
			Case enKeyType.ItemList,
				enKeyType.ParentList
				' The row GUID is looked for as a substring of the whole ";"-joined key
				' string. For example, "g1;g2" matches the rows g1 and g2.
				strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
			Case Else
				strFilter = String.Empty
		End Select
		' With no row state given, Select uses the overload without a state argument.
		If e.State = DataViewRowState.None Then
			e.Rows = e.Table.Select(strFilter, e.Order)
		Else
			e.Rows = e.Table.Select(strFilter, e.Order, e.State)
		End If
	End Sub

#End Region

#Region "Progress/GDI fase Fill/Update"

	Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
		'.NET 4.0: uso di S invece che Array.
		Dim valueS As String = String.Empty
		Dim valueG As Guid = Guid.Empty
		' A Guid key selects one row. A string without ";" is parsed as a single Guid, and New
		' Guid throws if it is not one. A string with ";" is used as a list.
		If command.KeyValue IsNot Nothing Then
			If TypeOf command.KeyValue Is Guid Then
				valueG = CType(command.KeyValue, Guid)
			Else
				valueS = command.KeyValue.ToString()
				' Where per GUID: utilizziamo solo un semplice GUID, non la serie separata da ";"
				If Not String.IsNullOrEmpty(valueS) AndAlso
					Not valueS.Contains(";") Then
					valueG = New Guid(valueS)
					valueS = String.Empty
				End If
			End If
		End If
		' An index passed in through ReturnValue is extended rather than replaced, so several
		' data objects can add to one index.
		Dim indexDS As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
		If indexDS Is Nothing Then
			indexDS = New clIndexDataset()
		End If

		Dim sbSEL As StringBuilder = New StringBuilder("SELECT GUID, GUIDF_fraBLOB")
		Dim sbFROM As StringBuilder = New StringBuilder(" FROM docFTEsterno")
		Dim bWHERE As Boolean = False
		Dim keysParam As String = Nothing
		If Not String.IsNullOrEmpty(valueS) Then
			sbFROM.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@keys, ';') ) ")
			keysParam = valueS
			bWHERE = True
		ElseIf valueG = Guid.Empty Then
			' With no key, the list stored under "FascicoloTecnico" restricts the read. CStr
			' of Nothing gives an empty string, and then the whole table is read with no WHERE
			' clause.
			Dim oRC As Object = indexDS("FascicoloTecnico")
			If Not String.IsNullOrEmpty(CStr(oRC)) Then
				sbFROM.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@keys, ';') ) ")
				keysParam = CStr(oRC)
				bWHERE = True
			End If
		Else
			sbFROM.AppendFormat(" WHERE GUID = '{0}' ", valueG.ToString())
			bWHERE = True
		End If

		If sbFROM IsNot Nothing Then sbSEL.Append(sbFROM.ToString())

		' Aggiorniamo GDI
		App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("documenti esterni")), 0)

		Dim sbIndex As StringBuilder = Nothing

		' Connessione al DB secondo la stringa configurata:
		Using conn As New SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doDocFTEsterno.FillIndex").ConnectionString)
			' Apertura della connessione:
			conn.Open()

			' Creazione del comando:
			Using cmd As New SqlCommand(sbSEL.ToString(), conn)
				If keysParam IsNot Nothing Then
					' The list goes in as a parameter and is split on ";" in the database.
					cmd.Parameters.AddWithValue("@keys", keysParam)
				End If
				' Lettura dei dati:
				Dim dtr As SqlDataReader = cmd.ExecuteReader()
				While dtr.Read()
					Dim valueGUID As Guid = CType(dtr("GUID"), Guid)
					Dim valueGUIDN As Guid = indexDS.FindReplaceGUID(valueGUID)
					indexDS.AddIndexRow(valueGUID, valueGUID, valueGUIDN, valueGUIDN, "GUID", "docFTEsterno")
					' The GUIDs read are joined as "g1;g2;…", with no separator before the
					' first one.
					If sbIndex Is Nothing Then
						sbIndex = New StringBuilder(1024)
					Else
						sbIndex.Append(";")
					End If
					sbIndex.Append(valueGUID.ToString())
				End While
				dtr.Close()
			End Using


			conn.Close()
		End Using

		' Aggiorniamo GDI
		App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("documenti esterni")), 1)

		command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("documenti esterni")), 1)

		' When no rows were read, the index gets no "docFTEsterno" entry and no delete
		' commands.
		If sbIndex IsNot Nothing Then
			Dim listGUIDs As String = sbIndex.ToString()

			' Valorizziamo l'indice:
			indexDS("docFTEsterno") = listGUIDs

			' Aggiungiamo i comandi di DELETE sequenziale in base all'indice creato e alle richieste:
			If bWHERE Then
				indexDS.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTEsterno", "GUID", listGUIDs, ";"), App.BaseApp.GetString("documenti esterni"))
				' The related attachment rows are matched on GUIDP_RTFField, and the
				' statistics rows on GUID, using the same list.
				indexDS.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", listGUIDs, ";"), String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("documenti esterni")))
				indexDS.AppendDeleteCommand(Int32.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", listGUIDs, ";"), String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("documenti esterni")))
			End If
		End If

		Return indexDS
	End Function


#End Region

End Class
