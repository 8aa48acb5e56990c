' Loads, saves and indexes company (Azienda) rows of cemfuDataSet through generated table
' adapters, following a DataObjectCommand. Each of Fill, Update and Execute runs between a
' DataObjectHelper Before call and an After call, and a False from the Before call returns at
' once. Fill picks rows by the command's KeyType and loads each child table only when its name is
' in command.ChildTables, handing fraBLOB rows to another data object built by FactoryParent.
' Update writes inserts and changes before deletions, while Execute serves archive views or runs
' FillIndex. FillIndex maps every selected company GUID to a new GUID, queues delete commands and
' recurses into Progetto with the same index dataset.
Imports System.Text
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

Imports Jallavik.Framework.App

''' <summary>
''' The second argument matches the name the Table property falls back to.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "Azienda")>
Public Class doAzienda
	Implements Interfaces.IDataObject(Of DataSet)

	''' <summary>
	''' ds must be a cemfuDataSet, because dsT is used without a Nothing check; the same ds is
	''' returned after the child loads.
	''' </summary>
	Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Fill

		If Not DataObjectHelper.BeforeFill(Me, ds, command) Then Return ds
		' cmdhelper_Filter is the callback, so cmdhelper.Filter below returns the rows chosen by
		' that method's KeyType rules.
		Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.AziendaRow, cemfuDataSet.AziendaDataTable)(command, AddressOf cmdhelper_Filter)
			Dim dsT As cemfuDataSet = TryCast(ds, cemfuDataSet)
			Dim iCount As Integer = 0
			Using ta As New AziendaTableAdapter
				' The String.Empty entry holds the load parameters for the main table; when it is
				' missing, the table is cleared before filling.
				ta.ClearBeforeFill = If(command.LoadParameters(String.Empty) Is Nothing, True, command.LoadParameters(String.Empty).ClearBeforeFill)
				ta.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

				' Only Item, ItemList and Unknown load Azienda. Any other key type leaves
				' iCount at 0, so the fraBLOB children below are skipped.
				Select Case cmdhelper.KeyType
					Case enKeyType.Item
						iCount = ta.FillByAziendaGUID(dsT.Azienda, cmdhelper.SingleRecord)
					Case enKeyType.ItemList
						' MultipleRecords is a ";"-separated GUID list, and the separator is
						' passed so the adapter can split it.
						iCount = ta.FillByItemList(dsT.Azienda, cmdhelper.MultipleRecords, ";")
					Case enKeyType.Unknown
						iCount = ta.Fill(dsT.Azienda)
						'in tutte le altre situazioni non faccio assolutamente nulla: la tabella sarà vuota
					Case Else
						'do nothing
				End Select
			End Using

			' Each child table loads only when it is named in ChildTables, and it reads its own
			' LoadParameters entry, keyed by the table name.
			If command.ChildTables.Contains("Progetto") Then
				Using ta2 As New ProgettoTableAdapter
					ta2.ClearBeforeFill = If(command.LoadParameters("Progetto") Is Nothing, True, command.LoadParameters("Progetto").ClearBeforeFill)
					ta2.GetAdapter.FillLoadOption = command.LoadParameters("Progetto").FillLoadOption

					' Item and Parent both load the projects of one company. ParentList
					' leaves Progetto unloaded. Every other key type, Unknown included, loads
					' all projects.
					Select Case cmdhelper.KeyType
						Case enKeyType.Item
							ta2.FillByAziendaGUID(dsT.Progetto, cmdhelper.SingleRecord)
						Case enKeyType.Parent
							ta2.FillByAziendaGUID(dsT.Progetto, cmdhelper.SingleRecord)
						Case enKeyType.ItemList
							' ItemList loads the projects whose parent is any company in the same
							' ";" list.
							ta2.FillByParentList(dsT.Progetto, cmdhelper.MultipleRecords, ";")
						Case enKeyType.ParentList
							'in tutte le altre situazioni non faccio assolutamente nulla: la tabella progetto sarà vuota
						Case Else
							ta2.Fill(dsT.Progetto)
					End Select
				End Using
			End If

			If command.ChildTables.Contains("ProgettoLineaView") Then
				' ProgettoLineaView loads every row whatever the key type, and an exception here
				' is only logged, so Fill still goes on to fraBLOB and AfterFill.
				Try
					Using ta2 As New ProgettoLineaViewTableAdapter
						ta2.ClearBeforeFill = If(command.LoadParameters("ProgettoLineaView") Is Nothing, True, command.LoadParameters("ProgettoLineaView").ClearBeforeFill)
						ta2.GetAdapter.FillLoadOption = command.LoadParameters("ProgettoLineaView").FillLoadOption

						ta2.Fill(dsT.ProgettoLineaView)
					End Using

				Catch ex As Exception
					BaseApp.Current.GlobalLogger.Append(ex)
				End Try
			End If

			' fraBLOB children load only when this call filled at least one Azienda row, so Parent
			' and ParentList keys, which fill none, never reach this block.
			If iCount > 0 Then

				Dim bChildTable As Boolean

				bChildTable = command.ChildTables.Contains("fraBLOB")
				'gestione record figli di fraBLOB()
				If (bChildTable) Then
					' For Item this is the one row with the key GUID, for ItemList the rows found
					' in the list, and for Unknown every row in the table.
					Dim rowsT As cemfuDataSet.AziendaRow() = cmdhelper.Filter(dsT.Azienda)
					If rowsT IsNot Nothing AndAlso rowsT.Length > 0 Then
						' l'istruzione seguente con fill crea anche l'oggetto
						If (rowsT.Length = 1) Then
							Dim rowT As cemfuDataSet.AziendaRow = rowsT(0)
							If (bChildTable) Then
								Dim dobj As Interfaces.IDataObject(Of DataSet)
								Dim cmd As DataObjectCommand

								dobj = FactoryParent.Create(Of DataSet)("fraBLOB", True, False)
								cmd = command.GetCopy(command.Name & ".fraBLOB", "fraBLOB", rowT.GUID)
								cmd.KeyType = enKeyType.Parent
								cmd.LoadParameters(String.Empty).Configuration(Constants.PARENT) = "Azienda"
								' The child fills into the same ds, so fraBLOB rows land beside
								' the Azienda rows.
								dobj.Fill(ds, cmd)
							End If
						Else
							Dim sbIN As StringBuilder = Nothing
							For Each rowT As cemfuDataSet.AziendaRow In rowsT
								If sbIN Is Nothing Then
									sbIN = New StringBuilder(rowT.GUID.ToString)
								Else
									sbIN.Append(";")
									sbIN.Append(rowT.GUID.ToString)
								End If
							Next

							If sbIN IsNot Nothing Then
								If (bChildTable) Then
									Dim dobj As Interfaces.IDataObject(Of DataSet)
									Dim cmd As DataObjectCommand

									dobj = FactoryParent.Create(Of DataSet)("fraBLOB", True, False)
									cmd = command.GetCopy(command.Name & ".fraBLOB", "fraBLOB", sbIN.ToString)
									cmd.KeyType = enKeyType.ParentList
									cmd.LoadParameters(String.Empty).Configuration(Constants.PARENT) = "Azienda"
									dobj.Fill(ds, cmd)
								End If
							End If
						End If
					End If
				End If
			End If


		End Using

		DataObjectHelper.AfterFill(Me, ds, command)

		Return ds

	End Function

	''' <summary>
	''' Steps run in a fixed order: fraBLOB inserts and changes, Azienda inserts and changes, all
	''' Progetto changes, UtenteAutorizzazione inserts and changes, fraBLOB deletions, then Azienda
	''' deletions last.
	''' </summary>
	Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Update

		Dim dsT As cemfuDataSet = TryCast(ds, cemfuDataSet)
		If Not DataObjectHelper.BeforeUpdate(Me, dsT, command) Then Return ds

		Dim iRowAffected As Integer = 0
		' Every step appends its count, so a run with one new blob and two changed companies gives
		' " returns  fraBLOB=1 Azienda=2 Azienda=0".
		Dim sReturnValue As String = " returns "

		Try

			Using ta As New AziendaTableAdapter

				If (command.ChildTables.Contains("fraBLOB")) Then
					Using ta2 As New fraBLOBTableAdapter
						' Only added and modified blob rows go here, and deleted ones wait for the
						' step at the end.
						iRowAffected = ta2.Update(dsT.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
						sReturnValue &= " fraBLOB=" & iRowAffected
					End Using
				End If

				' scorro tutte le tabelle figlie e chiamo adapter per update
				iRowAffected = ta.Update(dsT.Azienda.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
				sReturnValue &= " Azienda=" & iRowAffected

				If command.ChildTables.Contains("Progetto") Then
					Using ta2 As New ProgettoTableAdapter
						' The whole table is passed, so Progetto inserts, changes and deletions
						' all go in this one call.
						iRowAffected = ta2.Update(dsT.Progetto)
						sReturnValue &= " Progetto=" & iRowAffected
					End Using
				End If


				If command.ChildTables.Contains("UtenteAutorizzazione") Then
					Using ta2 As New UtenteAutorizzazioneTableAdapter
						iRowAffected = ta2.Update(dsT.UtenteAutorizzazione.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
						sReturnValue &= " UtenteAutorizzazione=" & iRowAffected
					End Using
				End If


				' A failure while deleting blobs is logged, and the Azienda deletions still run.
				Try
					If (command.ChildTables.Contains("fraBLOB")) Then
						Using ta2 As New fraBLOBTableAdapter
							iRowAffected = ta2.Update(dsT.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Deleted))
							sReturnValue &= " fraBLOB=" & iRowAffected
						End Using
					End If
				Catch ex As Exception
					BaseApp.Current.GlobalLogger.Append(ex)
				End Try

				' Azienda deletions run last, after every child table has been written.
				iRowAffected = ta.Update(dsT.Azienda.Select(Nothing, Nothing, DataViewRowState.Deleted))
				sReturnValue &= " Azienda=" & iRowAffected

			End Using

		Catch ex As DBConcurrencyException
			sReturnValue &= " " & ex.Message
			command.LastException = ex
			command.CommandState = enDataObjectCommandState.Aborted
		Catch ex As Exception
			sReturnValue &= " " & ex.Message
			command.LastException = ex
			command.CommandState = enDataObjectCommandState.Aborted
		Finally
			' Runs on success and on failure alike, so ReturnValue always holds the counts
			' gathered before any exception.
			command.ReturnValue = sReturnValue
		End Try

		DataObjectHelper.AfterUpdate(Me, dsT, command)

		Return ds

	End Function

	Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute
		Dim dsT As cemfuDataSet = TryCast(ds, cemfuDataSet)
		' When ds is not a cemfuDataSet, a fresh one is used and returned at the end, so callers
		' must take the return value.
		If (dsT Is Nothing) Then dsT = New cemfuDataSet
		If Not DataObjectHelper.BeforeExecute(Me, dsT, command) Then Return ds

		' The name is compared in lower case, so "GetArchivio" and "getarchivio" match alike; an
		' unknown name does nothing but still runs AfterExecute.
		Select Case command.Name.ToLowerInvariant()
			Case "getarchivio"
				Dim gKey As Guid = Guid.Empty
				' KeyValue's text must parse as a GUID, and without a key the view is left
				' unfiltered.
				If (command.KeyValue IsNot Nothing) Then gKey = New Guid(command.KeyValue.ToString)

				Using ta As New ArchivioViewTableAdapter
					ta.Fill(dsT.ArchivioView)
					If (gKey = Guid.Empty) Then
						dsT.ArchivioView.DefaultView.RowFilter = String.Empty
						' The result is the table's DefaultView, so the row filter set here stays
						' on that view for later readers.
						command.ReturnValue = dsT.ArchivioView.DefaultView
					Else
						dsT.ArchivioView.DefaultView.RowFilter = "AziendaGUID = '" & gKey.ToString & "'"
						command.ReturnValue = dsT.ArchivioView.DefaultView
					End If
				End Using

			Case "getarchivione"
				Dim gKey As Guid = Guid.Empty
				If (command.KeyValue IsNot Nothing) Then gKey = New Guid(command.KeyValue.ToString)

				Using ta As New ArchivioViewTableAdapter
					' The same as getarchivio, except the view is filled through FillByNe.
					ta.FillByNe(dsT.ArchivioView)
					If (gKey = Guid.Empty) Then
						dsT.ArchivioView.DefaultView.RowFilter = String.Empty
						command.ReturnValue = dsT.ArchivioView.DefaultView
					Else
						dsT.ArchivioView.DefaultView.RowFilter = "AziendaGUID = '" & gKey.ToString & "'"
						command.ReturnValue = dsT.ArchivioView.DefaultView
					End If
				End Using

			Case "fillindex"
				' The original ds is passed rather than dsT, and the index dataset goes back
				' through ReturnValue.
				command.ReturnValue = Me.FillIndex(ds, command)

		End Select

		DataObjectHelper.AfterExecute(Me, dsT, command)
		Return dsT
	End Function

#Region "Interfacce comuni a tutti i DataObject"

	Private cFactoryParent As DataObjectFactory = Nothing

	Private lisCompanions As List(Of Interfaces.IDataObjectCompanion) = Nothing
	Public ReadOnly Property Companions() As List(Of Interfaces.IDataObjectCompanion) Implements Interfaces.IDataObject(Of DataSet).Companions
		Get
			' Created on first read with an initial capacity of 10, and the same list is returned
			' on every later read.
			If (lisCompanions Is Nothing) Then lisCompanions = New List(Of Interfaces.IDataObjectCompanion)(10)
			Return lisCompanions
		End Get
	End Property

	Public Property FactoryParent() As DataObjectFactory Implements Interfaces.IDataObject(Of DataSet).FactoryParent
		Get
			Return cFactoryParent
		End Get
		Set(ByVal value As DataObjectFactory)
			cFactoryParent = value
		End Set
	End Property

	Private sDataObjectTable As String = String.Empty
	Public Property Table() As String Implements Interfaces.IDataObject(Of DataSet).Table
		Get
			' When the table name is unset or set to empty, it falls back to "Azienda".
			If String.IsNullOrEmpty(sDataObjectTable) Then
				sDataObjectTable = "Azienda"
			End If
			Return sDataObjectTable
		End Get
		Set(ByVal value As String)
			sDataObjectTable = value
		End Set
	End Property

	''' <summary>
	''' Builds a DataTable.Select expression from KeyType, and Parent, ParentList and every other
	''' key type use an empty filter that matches all rows.
	''' </summary>
	Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of cemfuDataSet.AziendaRow, cemfuDataSet.AziendaDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.AziendaRow, cemfuDataSet.AziendaDataTable))
		Dim sFilter As String = String.Empty

		Select Case sender.KeyType
			Case enKeyType.Item
				sFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
			Case enKeyType.Parent
				sFilter = String.Empty
			Case enKeyType.ItemList
				' ItemList matches rows whose GUID text occurs anywhere in the ";" list.
				' For example, "a1;b2" selects the rows with GUID a1 and b2.
				sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
			Case enKeyType.ParentList
				sFilter = String.Empty
			Case Else
				sFilter = String.Empty
		End Select
		' A state of None filters on the expression alone; any other state also limits the rows to
		' that DataViewRowState.
		If e.State = DataViewRowState.None Then
			e.Rows = e.Table.Select(sFilter)
		Else
			e.Rows = e.Table.Select(sFilter, String.Empty, e.State)
		End If

	End Sub

#End Region

	''' <summary>
	''' A Guid key selects one company, a string without ";" is parsed as one GUID, and a string
	''' such as "g1;g2" is kept as a list. With no key or an empty string, the query takes every
	''' company of the current Societa.
	''' </summary>
	Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
		Dim sMultipleRecords As String = String.Empty
		Dim gKey As Guid = Guid.Empty
		If command.KeyValue IsNot Nothing Then

			' forzo la casistica dei records multipli (trattata in modo agnostico nella base)
			If (TypeOf command.KeyValue Is Guid) Then
				gKey = CType(command.KeyValue, Guid)
			Else
				sMultipleRecords = command.KeyValue.ToString
				If (Not String.IsNullOrEmpty(sMultipleRecords)) AndAlso (Not sMultipleRecords.Contains(";")) Then
					gKey = New Guid(sMultipleRecords)
					sMultipleRecords = String.Empty
				End If
			End If

		End If

		' An index dataset passed in through ReturnValue is reused, so several data objects add
		' their rows to one dataset.
		Dim indexDS As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
		If indexDS Is Nothing Then
			indexDS = New clIndexDataset
		End If

		Dim sqlSelect As New StringBuilder("SELECT GUID, GUIDF_fraBLOB")
		Dim sqlFrom As New StringBuilder(" FROM " & "Azienda")
		Dim bAddWhere As Boolean = False

		If Not String.IsNullOrEmpty(sMultipleRecords) Then
			' The list goes in as the @list parameter and is split on ";" inside the query by
			' dbo.F_Split.
			sqlFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, ';') ) ")
			bAddWhere = True
		ElseIf gKey = Guid.Empty Then
			sqlFrom.AppendFormat(" WHERE GUIDP_Societa = '{0}' ", BaseApp.Current.GlobalGUID("Societa"))
			bAddWhere = True
		Else
			sqlFrom.AppendFormat(" WHERE GUID = '{0}' ", gKey.ToString)
			bAddWhere = True
		End If

		If sqlFrom IsNot Nothing Then
			sqlSelect.Append(sqlFrom.ToString)
		End If

		BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("aziende")), 0)
		Dim sbIN As StringBuilder = Nothing
		Using cn As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doAzienda.FillIndex").ConnectionString)
			cn.Open()

			Using cm As New SqlClient.SqlCommand(sqlSelect.ToString, cn)
				If Not String.IsNullOrEmpty(sMultipleRecords) Then
					cm.Parameters.Add("@list", SqlDbType.NVarChar, -1).Value = sMultipleRecords
				End If
				Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader

				While (dr.Read)
					Dim gOLD As Guid = CType(dr("GUID"), Guid)
					' Each old GUID gets a new GUID, stored both as an index row under the current
					' Societa and as a replace pair for lookup at update time.
					Dim gNEW As Guid = Guid.NewGuid
					indexDS.AddIndexRow(gOLD, BaseApp.Current.GlobalGUID("Societa"), gNEW, "GUIDP_Societa", "Azienda")

					' nuovaRiga(OLD, NEW)
					' x lookup del GUID NEW tale che GUID OLD al momento dell'update
					indexDS.AppendReplaceGUID(gOLD, gNEW)

					' Builds the ";" list of old GUIDs, for example "g1;g2", that the child
					' indexing and the delete commands use.
					If sbIN Is Nothing Then
						sbIN = New StringBuilder(1024)
					Else
						sbIN.Append(";")
					End If
					sbIN.Append(gOLD.ToString)
				End While
				dr.Close()
			End Using
			cn.Close()
		End Using
		BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("aziende")), 1)
		' The progress was logged at 0 before the query and is reported at 1 here, once reading
		' has finished.
		command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("aziende")), 1)
		'sGUIDs = GUIDs a cui applicare la query per la serie dei figli

		If sbIN IsNot Nothing Then
			Dim sINPutList As String = sbIN.ToString
			' Stores the list of company GUIDs read here under the "Azienda" key of the index
			' dataset.
			indexDS.Item("Azienda") = sINPutList

			' determino figli
			' PROGETTO
			If command.ChildTables.Contains("Progetto") Then
				Dim dobj As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Progetto")
				If (dobj IsNot Nothing) Then
					' The copy carries this same indexDS, so Progetto's FillIndex adds its rows to
					' the same index.
					Dim cmd As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
					cmd.ReturnValue = indexDS
					dobj.Execute(ds, cmd)
				End If
			End If


			' Every branch of the WHERE choice sets bAddWhere, so these commands are queued
			' whenever at least one row was read.
			If bAddWhere Then ' significa che il filtro non è applicato rispetto all'azienda ma a partire dal record di GUID data elencato direttamente

				' The GUID list is written into the SQL text with ";" as the separator, the same
				' one used when the list was built.
				indexDS.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Azienda", "GUID", sINPutList, ";"), String.Format(Constants.DELETINGCOMMAND_MASK, BaseApp.GetString("aziende")))
				' Attachment relations are matched on GUIDP_RTFField against the company GUIDs.
				indexDS.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sINPutList, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("aziende")))

				' Statistiche rows are matched on GUID against the same company list.
				indexDS.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sINPutList, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("aziende")))

			End If

		End If

		Return indexDS
	End Function

End Class
