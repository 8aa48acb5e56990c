' Serves as the data object for the Utente table of a cemfuDataSet, loading, saving and indexing
' its rows through typed table adapters and direct SQL. Fill and Update first apply the command's
' key to Utente rows, then cascade to the UtenteAutorizzazione, UtenteConfigurazione and
' UtenteSessione data objects. Those objects are obtained through FactoryParent and get a copied
' command keyed on the parent GUIDs, so FactoryParent must be set before any call that names child
' tables. cmdhelper_Filter is the callback through which the command helper picks rows from the
' in-memory table. Execute routes a "fillindex" command to FillIndex, which builds an index
' dataset that can be shared with the child objects.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Attributes
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Attributes.CommandAttributes
Imports System.Text
Imports System.Data.SqlClient
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework

''' <summary>
''' The attribute carries the two strings under which the class is tagged. Every public entry point
''' wraps its work between a DataObjectHelper Before and After call.
''' </summary>
<DataObject("cemfu.sqlclient", "Utente")> _
Public Class doUtente
	Implements IDataObject(Of DataSet)
	'Collection of DataObjectCompanions that can be enumerated and searhed by Companion Proxy.


	Private lisCompanions As List(Of IDataObjectCompanion) = Nothing

	'Factory that created this DO
	Private cFactoryParent As DataObjectFactory = Nothing

	'Variable holding the DO TableMapping
	Private sDataObjectTable As String = String.Empty

#Region "DataObject Loading"
	''' <summary>
	''' Manage the Query for this DO
	''' </summary>
	''' <param name="ds">DataSet to be filled</param>
	''' <param name="command">Currently executing DataObjectCommand holding query parameters</param>
	''' <returns>DataSet filled with relative Table</returns>
	''' <remarks></remarks>
	Public Function Fill(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Fill

		' When BeforeFill returns False the loading is skipped, but AfterFill below still runs and
		' ds comes back untouched.
		If DataObjectHelper.BeforeFill(Me, ds, command) Then
			' The helper reads KeyType, SingleRecord and MultipleRecords from the command and is
			' given cmdhelper_Filter as its row-selection callback. It stays alive until the
			' children and Societa have been loaded.
			Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.UtenteRow, cemfuDataSet.UtenteDataTable)(command, AddressOf cmdhelper_Filter)
				'Verify that right Dataset is passed in
				Dim cemfuDs As cemfuDataSet = TryCast(ds, cemfuDataSet)
				'Declare the return value. Result greater than zero means success
				Dim lResult As Integer = 0
				'Verify correct dso and execute query
				Using DataAdapter As New cemfuDataSetTableAdapters.UtenteTableAdapter
					' The parameter set under the empty name belongs to this table. When it is
					' absent the adapter keeps its own ClearBeforeFill and FillLoadOption
					' defaults.
					If Not command.LoadParameters(String.Empty) Is Nothing Then
						DataAdapter.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
						DataAdapter.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
					End If
					' Item loads one GUID and ItemList loads a ";"-separated list. Parent and
					' ParentList set lResult to 0, so nothing is loaded and no child cascade
					' follows for those keys. Any other key type loads the whole table. ds must be
					' a cemfuDataSet, because otherwise cemfuDs is Nothing and the access to
					' cemfuDs.Utente throws.
					Select Case cmdhelper.KeyType
						Case enKeyType.Item
							lResult = DataAdapter.FillByUtenteGUID(cemfuDs.Utente, cmdhelper.SingleRecord)
						Case enKeyType.Parent
							lResult = 0
						Case enKeyType.ItemList
							lResult = DataAdapter.FillByItemList(cemfuDs.Utente, cmdhelper.MultipleRecords, ";")
						Case enKeyType.ParentList
							lResult = 0
						Case Else
							lResult = DataAdapter.Fill(cemfuDs.Utente)
					End Select
				End Using

				' lResult is the adapter's count of loaded rows. Children are fetched only when
				' this call actually brought in Utente rows.
				If lResult > 0 Then
					Dim bHasUtenteAutorizzazione As Boolean = command.ChildTables.Contains("UtenteAutorizzazione")
					Dim bHasUtenteConfigurazione As Boolean = command.ChildTables.Contains("UtenteConfigurazione")
					Dim bHasUtenteSessione As Boolean = command.ChildTables.Contains("UtenteSessione")
					If bHasUtenteAutorizzazione Or bHasUtenteConfigurazione Or bHasUtenteSessione Then
						' The same key is re-applied to the in-memory table, so rows left over
						' from earlier fills that fall outside the key are not used as parents.
						' With no key type the filter is empty and every row is selected.
						Dim arrRows() As cemfuDataSet.UtenteRow = cmdhelper.Filter(cemfuDs.Utente)
						If Not arrRows Is Nothing AndAlso arrRows.Length > 0 Then
							' With one row, children get a Parent key on its GUID. With
							' several, they get a ParentList key on a list such as "a;b;c".
							If arrRows.Length = 1 Then
								Dim row As cemfuDataSet.UtenteRow = arrRows(0)
								If bHasUtenteAutorizzazione Then
									' Each child object fills the same ds. Its command copy is
									' named after this one; for example, a command named "Load"
									' yields "Load.UtenteAutorizzazione".
									Dim doUtenteAutorizzazione As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteAutorizzazione", True, False)
									Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteAutorizzazione", _
																					   "UtenteAutorizzazione", row.GUID)
									cmdCopy.KeyType = enKeyType.Parent
									doUtenteAutorizzazione.Fill(ds, cmdCopy)
								End If
								If bHasUtenteConfigurazione Then
									Dim doUtenteConfigurazione As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteConfigurazione", True, False)
									Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteConfigurazione", _
																					   "UtenteConfigurazione", row.GUID)
									cmdCopy.KeyType = enKeyType.Parent
									doUtenteConfigurazione.Fill(ds, cmdCopy)
								End If
								If bHasUtenteSessione Then
									Dim doUtenteSessione As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteSessione", True, False)
									Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteSessione", _
																					   "UtenteSessione", row.GUID)
									cmdCopy.KeyType = enKeyType.Parent
									doUtenteSessione.Fill(ds, cmdCopy)
								End If
							Else
								' builder starts as Nothing so the first GUID goes in without a
								' separator. Rows g1, g2 and g3 give "g1;g2;g3".
								Dim builder As StringBuilder = Nothing
								For Each cemfuDataSetUtenteRow As cemfuDataSet.UtenteRow In arrRows
									If builder Is Nothing Then
										builder = New StringBuilder(cemfuDataSetUtenteRow.GUID.ToString)
									Else
										builder.Append(";")
										builder.Append(cemfuDataSetUtenteRow.GUID.ToString)
									End If
								Next
								If Not builder Is Nothing Then
									If bHasUtenteAutorizzazione Then
										Dim doUtenteAutorizzazione As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteAutorizzazione", True, False)
										Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteAutorizzazione", _
																						   "UtenteAutorizzazione", builder.ToString)
										cmdCopy.KeyType = enKeyType.ParentList
										doUtenteAutorizzazione.Fill(ds, cmdCopy)
									End If
									If bHasUtenteConfigurazione Then
										Dim doUtenteConfigurazione As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteConfigurazione", True, False)
										Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteConfigurazione", _
																						   "UtenteConfigurazione", builder.ToString)
										cmdCopy.KeyType = enKeyType.ParentList
										doUtenteConfigurazione.Fill(ds, cmdCopy)
									End If
									If bHasUtenteSessione Then
										Dim doUtenteSessione As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteSessione", True, False)
										Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteSessione", _
																						   "UtenteSessione", builder.ToString)
										cmdCopy.KeyType = enKeyType.ParentList
										doUtenteSessione.Fill(ds, cmdCopy)
									End If
								End If
							End If
						End If
					End If
				End If
				'Recupera la riga della Societa corrente
				If command.ChildTables.Contains("Societa") Then
					' The Societa load does not depend on lResult or on the Utente rows found. It
					' fetches only the row whose GUID is GlobalGUID("Societa"), using the
					' "Societa" load parameters when they exist.
					Using DataAdapter As New SocietaTableAdapter
						If Not command.LoadParameters("Societa") Is Nothing Then
							DataAdapter.ClearBeforeFill = command.LoadParameters("Societa").ClearBeforeFill
							DataAdapter.GetAdapter.FillLoadOption = command.LoadParameters("Societa").FillLoadOption
						End If
						'Aggiunge la riga GUID dell'azienda corrente
						DataAdapter.FillBySocietaGUID(cemfuDs.Societa, App.BaseApp.Current.GlobalGUID("Societa"))
					End Using
				End If
			End Using
		End If
		' AfterFill runs on both paths, whether or not BeforeFill allowed the load.
		DataObjectHelper.AfterFill(Me, ds, command)
		Return ds
	End Function
#End Region

#Region "DataObject Update"
	''' <summary>
	''' Manage the Update of the Table
	''' </summary>
	''' <param name="ds">DataSet holding the Table changes</param>
	''' <param name="command">Currently executing DataObjectCommand</param>
	''' <returns>The original DataSet</returns>
	''' <remarks></remarks>
	Public Function Update(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Update
		' Update mirrors Fill: a False from BeforeUpdate skips all writes, but AfterUpdate still
		' runs.
		If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
			Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.UtenteRow, cemfuDataSet.UtenteDataTable)(command, AddressOf cmdhelper_Filter)
				'Verify that right Dataset is passed in
				Dim cemfuDs As cemfuDataSet = TryCast(ds, cemfuDataSet)
				'Declare the return value. Result greater than zero means success
				Dim lResult As Integer = 0
				' builder collects a summary that is stored in command.ReturnValue. For one
				' changed row it reads "{TOTAL.Utente=1;UPDATE.Utente=1;}", with the name taken
				' from Me.Table.
				Dim builder As New StringBuilder("{")
				Try
					Dim arrRows() As cemfuDataSet.UtenteRow
					' Each child object is created at most once per call, and only when its table
					' is listed in ChildTables.
					Dim doUtenteAutorizzazione As IDataObject(Of DataSet) = Nothing
					Dim doUtenteConfigurazione As IDataObject(Of DataSet) = Nothing
					Dim doUtenteSessione As IDataObject(Of DataSet) = Nothing
					' With no row state given, the filter uses Select's default of current rows,
					' so deleted rows are not included here. They are handled separately further
					' down.
					arrRows = cmdhelper.Filter(cemfuDs.Utente)
					If Not arrRows Is Nothing AndAlso arrRows.Length > 0 Then
						Dim bHasUtenteAutorizzazione As Boolean = command.ChildTables.Contains("UtenteAutorizzazione")
						Dim bHasUtenteConfigurazione As Boolean = command.ChildTables.Contains("UtenteConfigurazione")
						Dim bHasUtenteSessione As Boolean = command.ChildTables.Contains("UtenteSessione")
						' TOTAL counts every keyed row, changed or not.
						builder.AppendFormat("TOTAL.{0}={1};", Me.Table, arrRows.Length)
						If arrRows.Length = 1 Then
							Dim cemfuDataSetUtenteRow As cemfuDataSet.UtenteRow = arrRows(0)
							' An unchanged single row is not sent to the adapter and adds no
							' UPDATE entry. Its children are still updated, after the parent has
							' been written.
							If cemfuDataSetUtenteRow.RowState <> DataRowState.Unchanged Then
								Using DataAdapter As New cemfuDataSetTableAdapters.UtenteTableAdapter
									lResult = DataAdapter.Update(CType(cemfuDataSetUtenteRow, DataRow))
								End Using
								builder.AppendFormat("UPDATE.{0}={1};", Me.Table, lResult)
							End If
							If bHasUtenteAutorizzazione Then
								If doUtenteAutorizzazione Is Nothing Then doUtenteAutorizzazione = FactoryParent.Create(Of DataSet)("UtenteAutorizzazione", True, False)
								Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteAutorizzazione", _
																				   "UtenteAutorizzazione", cemfuDataSetUtenteRow.GUID)
								cmdCopy.KeyType = enKeyType.Parent
								doUtenteAutorizzazione.Update(ds, cmdCopy)
							End If
							If bHasUtenteConfigurazione Then
								If doUtenteConfigurazione Is Nothing Then doUtenteConfigurazione = FactoryParent.Create(Of DataSet)("UtenteConfigurazione", True, False)
								Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteConfigurazione", _
																				   "UtenteConfigurazione", cemfuDataSetUtenteRow.GUID)
								cmdCopy.KeyType = enKeyType.Parent
								doUtenteConfigurazione.Update(ds, cmdCopy)
							End If
							If bHasUtenteSessione Then
								If doUtenteSessione Is Nothing Then doUtenteSessione = FactoryParent.Create(Of DataSet)("UtenteSessione", True, False)
								Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteSessione", _
																				   "UtenteSessione", cemfuDataSetUtenteRow.GUID)
								cmdCopy.KeyType = enKeyType.Parent
								doUtenteSessione.Update(ds, cmdCopy)
							End If
						Else
							' The GUID list is built only when at least one child table was
							' requested. Otherwise it stays Nothing and the child block below is
							' skipped.
							Dim builderOtherDataObjects As StringBuilder = Nothing
							If bHasUtenteAutorizzazione Or bHasUtenteConfigurazione Or bHasUtenteSessione Then
								For Each cemfuDataSetUtenteRow As cemfuDataSet.UtenteRow In arrRows
									If builderOtherDataObjects Is Nothing Then
										builderOtherDataObjects = New StringBuilder(cemfuDataSetUtenteRow.GUID.ToString)
									Else
										builderOtherDataObjects.Append(";")
										builderOtherDataObjects.Append(cemfuDataSetUtenteRow.GUID.ToString)
									End If
								Next
							End If
							' Narrowing the rows to Added or ModifiedCurrent keeps unchanged rows
							' away from the adapter. lResult then holds the number of rows the
							' adapter reports as affected.
							Dim arrRowsModified() As cemfuDataSet.UtenteRow = cmdhelper.Filter(cemfuDs.Utente, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
							If Not arrRowsModified Is Nothing AndAlso arrRowsModified.Length > 0 Then
								Using DataAdapter As New cemfuDataSetTableAdapters.UtenteTableAdapter
									lResult = DataAdapter.Update(CType(arrRowsModified, DataRow()))
								End Using
								builder.AppendFormat("UPDATE.{0}={1};", Me.Table, lResult)
							End If
							If Not builderOtherDataObjects Is Nothing Then
								If bHasUtenteAutorizzazione Then
									If doUtenteAutorizzazione Is Nothing Then doUtenteAutorizzazione = FactoryParent.Create(Of DataSet)("UtenteAutorizzazione", True, False)
									Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteAutorizzazione", _
																					   "UtenteAutorizzazione", builderOtherDataObjects.ToString)
									cmdCopy.KeyType = enKeyType.ParentList
									doUtenteAutorizzazione.Update(ds, cmdCopy)
								End If
								If bHasUtenteConfigurazione Then
									If doUtenteConfigurazione Is Nothing Then doUtenteConfigurazione = FactoryParent.Create(Of DataSet)("UtenteConfigurazione", True, False)
									Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteConfigurazione", _
																					   "UtenteConfigurazione", builderOtherDataObjects.ToString)
									cmdCopy.KeyType = enKeyType.ParentList
									doUtenteConfigurazione.Update(ds, cmdCopy)
								End If
								If bHasUtenteSessione Then
									If doUtenteSessione Is Nothing Then doUtenteSessione = FactoryParent.Create(Of DataSet)("UtenteSessione", True, False)
									Dim cmdCopy As DataObjectCommand = command.GetCopy(command.Name & ".UtenteSessione", _
																					   "UtenteSessione", builderOtherDataObjects.ToString)
									cmdCopy.KeyType = enKeyType.ParentList
									doUtenteSessione.Update(ds, cmdCopy)
								End If
							End If
						End If
					End If
					'Delete rows of this table
					Dim arrRowsDeleted() As cemfuDataSet.UtenteRow = DirectCast(cemfuDs.Utente.Select(String.Empty, String.Empty, DataViewRowState.Deleted), cemfuDataSet.UtenteRow())
					If Not arrRowsDeleted Is Nothing AndAlso arrRowsDeleted.Length > 0 Then
						builder.AppendFormat("TOTAL.{0}={1};", Me.Table, arrRowsDeleted.Length)
						Using DataAdapter As New cemfuDataSetTableAdapters.UtenteTableAdapter
							lResult = DataAdapter.Update(CType(arrRowsDeleted, DataRow()))
						End Using
						builder.AppendFormat("DELETE.{0}={1};", Me.Table, lResult)
					End If

					'Aggiorna la riga Societa
					If command.ChildTables.Contains("Societa") Then
						Using DataAdapter As New SocietaTableAdapter
							'Update solo delle righe Societa eventualmente modificate
							lResult = DataAdapter.Update(cemfuDs.Societa.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
						End Using
						builder.AppendFormat("UPDATE.{0}={1};", "Societa", lResult)
					End If
				Catch ex As DBConcurrencyException
					builder.Append("!")
					builder.Append(ex.Message)
					command.LastException = ex
					command.CommandState = enDataObjectCommandState.Aborted
				Catch ex As Exception
					builder.Append("!")
					builder.Append(ex.Message)
					command.LastException = ex
					command.CommandState = enDataObjectCommandState.Aborted
				Finally
					' The closing brace is added even after an error, for example
					' "{TOTAL.Utente=1;!message}".
					builder.Append("}")
					command.ReturnValue = builder.ToString
				End Try
			End Using
		End If
		DataObjectHelper.AfterUpdate(Me, ds, command)
		Return ds
	End Function
#End Region

#Region "DataObject Execute"
	''' <summary>
	''' Manage the Execution of specific command on the Dataset and Command Message
	''' </summary>
	''' <param name="ds">DataSet holding the Table changes</param>
	''' <param name="command">Currently executing DataObjectCommand</param>
	''' <returns>The original DataSet</returns>
	''' <remarks></remarks>
	Public Function Execute(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute
		If DataObjectHelper.BeforeExecute(Me, ds, command) Then
			' The name is compared in lower case, so "FillIndex" matches. Any other name does
			' nothing here beyond the Before and After hooks.
			Select Case command.Name.ToLowerInvariant
				Case "fillindex"
					' ReturnValue is replaced by the index dataset. FillIndex reuses a
					' clIndexDataset that is already in ReturnValue, which lets one index be
					' shared along a chain of objects.
					command.ReturnValue = FillIndex(ds, command)
			End Select
		End If
		DataObjectHelper.AfterExecute(Me, ds, command)
		Return ds
	End Function
#End Region

#Region "Companions"

	''' <summary>
	''' Return the list of DataObjectCompanions of this DO instance
	''' </summary>
	''' <value>List of DO companions</value>
	''' <returns></returns>
	''' <remarks>Only the CompanionProxy can access this Property Getter.
	''' Can be used to enumerate the Companions collection and invoke methods on companions instances
	''' </remarks>
	Public ReadOnly Property Companions() As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
		Get
			'I create the Companion Collection only when requested
			If lisCompanions Is Nothing Then
				' The list is created on first access and the same instance is returned
				' afterwards, so callers add companions to it directly.
				lisCompanions = New List(Of IDataObjectCompanion)(10)
			End If
			Return lisCompanions
		End Get
	End Property
#End Region

#Region "DataObject Properties"
	''' <summary>
	''' Hold the DataObjectFactory that created this DO
	''' </summary>
	''' <value>Factory of this Data Object</value>
	''' <returns>DataObjectFactory</returns>
	''' <remarks>Useful to retrieve other DOs of the same DO Family</remarks>
	Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
		Get
			Return cFactoryParent
		End Get
		Set(ByVal value As DataObjectFactory)
			cFactoryParent = value
		End Set
	End Property


	''' <summary>
	''' Hold the DataObject Table Mapping option
	''' </summary>
	''' <value>Value of the Table</value>
	''' <returns>Value of the Table</returns>
	''' <remarks></remarks>
	Public Property Table() As String Implements Interfaces.IDataObject(Of DataSet).Table
		Get
			' Setting Nothing or an empty string makes the next read return "Utente" again.
			If String.IsNullOrEmpty(sDataObjectTable) Then
				sDataObjectTable = "Utente"
			End If
			Return sDataObjectTable
		End Get
		Set(ByVal value As String)
			sDataObjectTable = value
		End Set
	End Property


#End Region

#Region "DataObject Filter"

	''' <summary>
	''' Perform the Filter for the DO
	''' </summary>
	''' <param name="sender">DataObjectCommand Helper</param>
	''' <param name="e">DataObject Filter Arguments</param>
	''' <remarks></remarks>
	Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.UtenteRow, cemfuDataSet.UtenteDataTable), _
								ByVal e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.UtenteRow, cemfuDataSet.UtenteDataTable))
		Dim strFilter As String = String.Empty
		' The filter uses DataTable.Select syntax and inserts the key values straight into the
		' expression. Item matches GUID and Parent matches GUIDP_Societa.
		Select Case sender.KeyType
			Case enKeyType.Item
				strFilter = String.Format(" GUID = '{0}' ", sender.SingleRecord)
			Case enKeyType.Parent
				strFilter = String.Format(" GUIDP_Societa = '{0}' ", sender.SingleRecord)
			Case enKeyType.ItemList
				' The list forms test whether the list text contains the row's GUID as a
				' substring. With MultipleRecords "g1;g2", a row whose GUID is g2 matches because
				' '%g2%' is found in the list.
				strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
			Case enKeyType.ParentList
				strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Societa,'System.String') + '%' ", sender.MultipleRecords)
			Case Else
				strFilter = String.Empty
		End Select
		' State None means the caller gave no state, so Select returns current rows. Otherwise an
		' explicit state, such as the Added or ModifiedCurrent request in Update, is passed
		' through. e.Order sets the sort.
		If e.State = DataViewRowState.None Then
			e.Rows = CType(e.Table.Select(strFilter, e.Order), cemfuDataSet.UtenteRow())
		Else
			e.Rows = CType(e.Table.Select(strFilter, e.Order, e.State), cemfuDataSet.UtenteRow())
		End If
	End Sub
#End Region

#Region "FillIndex"

	''' <summary>
	''' Generic command to populate Index tabels from query
	''' </summary>
	''' <param name="ds">DataSet to be filled</param>
	''' <param name="command">Currently executing DataObjectCommand holding query parameters</param>
	''' <returns>Index dataset filled with the rows of this table</returns>
	''' <remarks></remarks>
	Public Function FillIndex(ByVal ds As DataSet, ByVal command As DataObjectCommand) As clIndexDataset
		Dim partsValue As String = String.Empty
		Dim singleValue As Guid = Guid.Empty
		' A Guid key is a single value. A string without ";" is parsed as a Guid, and New Guid
		' throws on text that is not one. A string with ";" stays a list. A missing or empty key
		' leaves both values unset.
		If Not command.KeyValue Is Nothing Then
			If TypeOf command.KeyValue Is Guid Then
				singleValue = CType(command.KeyValue, Guid)
			Else
				partsValue = command.KeyValue.ToString
				If Not String.IsNullOrEmpty(partsValue) AndAlso Not partsValue.Contains(";") Then
					singleValue = New Guid(partsValue)
					partsValue = String.Empty
				End If
			End If
		End If
		Dim idxDS As clIndexDataset = Nothing
		' Reusing the index dataset passed in ReturnValue means that child FillIndex calls, which
		' receive idxDS the same way below, add their rows to one shared index.
		If TypeOf command.ReturnValue Is clIndexDataset Then
			idxDS = CType(command.ReturnValue, clIndexDataset)
		Else
			idxDS = New clIndexDataset
		End If
		Dim builder As New StringBuilder("SELECT GUID, GUIDP_Societa")
		Dim builderWhere As New StringBuilder(" FROM Utente")
		Dim bHasWhere As Boolean = False
		' A list becomes a parameterised @parts split by dbo.F_Split. No key selects the current
		' Societa's rows through GlobalGUID("Societa"). A single Guid matches GUID. Every branch
		' sets bHasWhere.
		If Not String.IsNullOrEmpty(partsValue) Then
			builderWhere.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@parts, ';') ) ")
			bHasWhere = True
		ElseIf singleValue = Guid.Empty Then
			builderWhere.AppendFormat(" WHERE GUIDP_Societa = '{0}' ", App.BaseApp.Current.GlobalGUID("Societa").ToString)
			bHasWhere = True
		Else
			builderWhere.AppendFormat(" WHERE GUID = '{0}' ", singleValue.ToString)
			bHasWhere = True
		End If
		If Not builderWhere Is Nothing Then builder.Append(builderWhere.ToString)

		' The progress entry is logged at 0 before the query and at 1 once reading ends.
		App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("utenti")), 0)
		Dim source As StringBuilder = Nothing

		Using connection As New SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doUtente.FillIndex").ConnectionString)
			connection.Open()
			Using command1 As New SqlCommand(builder.ToString, connection)
				If Not String.IsNullOrEmpty(partsValue) Then
					command1.Parameters.AddWithValue("@parts", partsValue)
				End If
				Dim reader As SqlDataReader = command1.ExecuteReader()
				Do While reader.Read
					' Each row records its key, its GUIDP_Societa value as both parent and
					' original, and a freshly generated Guid. The key is also mapped to that new
					' Guid through AppendReplaceGUID.
					Dim key As Guid = CType(reader("GUID"), Guid)
					Dim newGuid As Guid = Guid.NewGuid
					Dim parent As Guid = CType(reader("GUIDP_Societa"), Guid)
					Dim original As Guid = parent
					idxDS.AddIndexRow(key, parent, newGuid, original, "GUIDP_Societa", "Utente")
					idxDS.AppendReplaceGUID(key, newGuid)
					' source collects the keys read, joined without a leading separator, for
					' example "k1;k2".
					If source Is Nothing Then
						source = New StringBuilder(1024)
					Else
						source.Append(";")
					End If
					source.Append(key.ToString)
				Loop
				reader.Close()
			End Using
			connection.Close()
		End Using

		App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("utenti")), 1)
		command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("utenti")), 1)

		' When the query returned no rows, no children are called and no delete commands are
		' added, so idxDS comes back as it was passed in or newly created.
		If Not source Is Nothing Then
			Dim sourceString As String = source.ToString
			idxDS.Item("Utente") = sourceString
			If command.ChildTables.Contains("UtenteAutorizzazione") Then
				' Children are run through their own Execute with a command named "FillIndex",
				' which carries the same Progress and the shared idxDS in ReturnValue. A child
				' that Create does not return is skipped.
				Dim relatedDS As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteAutorizzazione")
				If Not relatedDS Is Nothing Then
					Using cmdOther As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
						cmdOther.ReturnValue = idxDS
						relatedDS.Execute(ds, cmdOther)
					End Using
				End If
			End If
			If command.ChildTables.Contains("UtenteConfigurazione") Then
				Dim relatedDS As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteConfigurazione")
				If Not relatedDS Is Nothing Then
					Using cmdOther As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
						cmdOther.ReturnValue = idxDS
						relatedDS.Execute(ds, cmdOther)
					End Using
				End If
			End If
			If command.ChildTables.Contains("UtenteSessione") Then
				Dim relatedDS As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("UtenteSessione")
				If Not relatedDS Is Nothing Then
					Using cmdOther As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
						cmdOther.ReturnValue = idxDS
						relatedDS.Execute(ds, cmdOther)
					End Using
				End If
			End If
			If bHasWhere Then
				' The collected keys are written literally into each DELETE. With keys k1 and k2,
				' the first statement reads "DELETE FROM Utente WHERE GUID IN (SELECT CAST (Value
				' AS uniqueidentifier) FROM dbo.F_Split ('k1;k2', ';') )".
				idxDS.AppendDeleteCommand( _
					String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Utente", "GUID", sourceString, ";"), _
					App.BaseApp.GetString("utenti"))
				' The relRTFAllegato (by GUIDP_RTFField) and Statistiche (by GUID) deletes are
				' given the order values Int32.MaxValue - 1 and Int32.MaxValue, one apart. The
				' Utente delete above is added without an explicit value.
				idxDS.AppendDeleteCommand(Int32.MaxValue - 1, _
					String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sourceString, ";"), _
					String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("utenti")))
				idxDS.AppendDeleteCommand(Int32.MaxValue, _
					String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sourceString, ";"), _
					String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("utenti")))
			End If
		End If
		Return idxDS
	End Function
#End Region

End Class
