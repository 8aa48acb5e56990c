' Loads, saves and indexes rows of the docFTVRSchedaARCampo table in a cemfuDataSet through its
' typed table adapter, and drives the data objects of four relation tables keyed by each row's
' GUID. Fill and Update select rows by the command's key type. They then pick child tables from
' each row's Tipo code and call their data objects, created through FactoryParent, with one parent
' GUID or a ';' list. CmdHelper_Filter gives each command helper the in-memory filter for that
' key. Execute routes "fillindex" to FillIndex, which reads GUID pairs from SQL Server into a
' clIndexDataset and queues related deletes.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.DataObjectHelper
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports System.Data.SqlClient
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports System.Text

<DataObject("cemfu.sqlclient", "docFTVRSchedaARCampo")>
Public Class doDocFTVRSchedaARCampo
	Implements IDataObject(Of DataSet)

	''' <summary>
	''' Created on the first read of Companions with room for ten entries, so an object that never
	''' uses companions allocates no list.
	''' </summary>
	Dim lisCompanions As List(Of IDataObjectCompanion) = Nothing
	ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
		Get
			If lisCompanions Is Nothing Then
				lisCompanions = New List(Of IDataObjectCompanion)(10)
			End If
			Return lisCompanions
		End Get
	End Property
	''' <summary>
	''' Fill, Update and FillIndex call Create on this factory for each child table they handle, so
	''' it must be assigned before those methods reach child loading.
	''' </summary>
	Dim cFactoryParent As DataObjectFactory = Nothing
	Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
		Get
			Return cFactoryParent
		End Get
		Set(value As DataObjectFactory)
			cFactoryParent = value
		End Set
	End Property

	''' <summary>
	''' The getter turns an empty value into "docFTVRSchedaARCampo", so assigning Nothing or ""
	''' restores that name; Update uses Table as the key in its summary entries.
	''' </summary>
	Dim sDataObjectTable as String = String.Empty
	Public Property Table As String implements IDataObject(Of System.Data.DataSet).Table
		Get 
			If String.IsNullOrEmpty(sDataObjectTable) Then
				sDataObjectTable = "docFTVRSchedaARCampo"
			End If
			Return sDataObjectTable
		End Get
		Set(ByVal value As String)
			sDataObjectTable = value
		End Set
	End Property

	''' <summary>
	''' Filter callback given to every DataObjectCommandHelper in this class. It builds a
	''' DataTable.Select expression for the helper's key, so rows already in memory are chosen by
	''' the same key that picked the adapter query.
	''' </summary>
	Private Sub CmdHelper_Filter(sender As DataObjectCommandHelper(Of docFTVRSchedaARCampoRow, docFTVRSchedaARCampoDataTable), e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of docFTVRSchedaARCampoRow, docFTVRSchedaARCampoDataTable))
		Dim KeyFilter As String = String.Empty
		Select Case sender.KeyType
			Case enKeyType.Item
				KeyFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
			Case enKeyType.Parent
				KeyFilter = String.Format(" GUIDP_AR = '{0}'", sender.SingleRecord)
			Case enKeyType.ItemList
				' For lists the test is reversed: the whole ';' list is the literal, and each
				' row's GUID, converted to text, must occur inside it. With MultipleRecords
				' "g1;g2", a row whose GUID is g2 matches because "g1;g2" LIKE '%g2%' is true. Any
				' other key type leaves an empty filter, which selects every row.
				KeyFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
			Case enKeyType.ParentList
				KeyFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_AR,'System.String') + '%' ", sender.MultipleRecords)
			Case Else
				KeyFilter = String.Empty
		End Select
		' None means no state was requested, so the two-argument Select is used and returns
		' current rows; any other state, such as Added Or ModifiedCurrent from Update, is passed
		' through.
		If e.State = DataViewRowState.None Then
			e.Rows = e.Table.Select(KeyFilter, e.Order)
		Else
			e.Rows = e.Table.Select(KeyFilter, e.Order, e.State)
		End If
	End Sub
	''' <summary>
	''' When BeforeFill returns False nothing is loaded, but AfterFill still runs and ds is returned
	''' as it came.
	''' </summary>
	Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
		If BeforeFill(Me, ds, command) Then
			Using cmdhelper As New DataObjectCommandHelper(Of docFTVRSchedaARCampoRow, docFTVRSchedaARCampoDataTable)(command, AddressOf CmdHelper_Filter)
				' ds must be a cemfuDataSet, because every later step reads
				' cemfudt.docFTVRSchedaARCampo.
				Dim cemfudt As cemfuDataSet = TryCast(ds, cemfuDataSet)
				' Holds the row count returned by the chosen adapter query; only a positive count
				' lets child tables be loaded.
				Dim riga As Integer = 0
				Using cemfutad As New docFTVRSchedaARCampoTableAdapter
					' Without LoadParameters the adapter keeps its own ClearBeforeFill and
					' FillLoadOption settings.
					If Not command.LoadParameters() Is Nothing Then
						cemfutad.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
						cemfutad.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
					End If
					Select Case cmdhelper.KeyType
						Case enKeyType.Item
							' Filtriamo per id univoco;
							' per prudenza, imponiamo che sia un solo record, ma potrebbe essere esteso...
							riga = cemfutad.FillByItem(cemfudt.docFTVRSchedaARCampo, cmdhelper.SingleRecord)
						Case enKeyType.Parent
						' Filtriamo per elenco Parent?
							riga = cemfutad.FillByParent(cemfudt.docFTVRSchedaARCampo, cmdhelper.SingleRecord)
						Case enKeyType.ItemList
							' Filtriamo per elenco Item separate da ';'
							riga = cemfutad.FillByItemList(cemfudt.docFTVRSchedaARCampo, cmdhelper.MultipleRecords, ";")
						Case enKeyType.ParentList
							' Filtriamo per elenco Parent separate da ';'
							riga = cemfutad.FillByParentList(cemfudt.docFTVRSchedaARCampo, cmdhelper.MultipleRecords, ";")
						Case Else
							' Filtriamo TUTTO
							riga = cemfutad.Fill(cemfudt.docFTVRSchedaARCampo)
					End Select
				End Using
				' --- se ho delle righe, leggo anche le eventuali tabelle collegate ---
				If riga > 0 Then
				  ' --- delego il "companion" delle relazioni della GUID ---
					Dim bLoadARCampoCartello As Boolean = command.ChildTables.Contains("relARCampoCartello")
					Dim bLoadARCampoNorma As Boolean = command.ChildTables.Contains("relARCampoNorma")
					Dim bLoadARCampoPericolo As Boolean = command.ChildTables.Contains("relARCampoPericolo")
					Dim bLoadARCampoRequisito As Boolean = command.ChildTables.Contains("relARCampoRequisito")
					If (bLoadARCampoCartello Or bLoadARCampoNorma Or bLoadARCampoPericolo Or bLoadARCampoRequisito) Then
						' Rows are re-selected from the in-memory table through CmdHelper_Filter,
						' since the table can still hold rows from earlier fills when
						' ClearBeforeFill is off; only rows matching this command's key drive the
						' child loads.
						Dim rows() As docFTVRSchedaARCampoRow = cmdhelper.Filter(cemfudt.docFTVRSchedaARCampo)
						If Not rows Is Nothing AndAlso rows.Length > 0 Then
							' A single row is passed to each child as a Parent key. Several rows
							' are joined per child table into one ';' list, so each child table is
							' filled once with a ParentList; for example, three CAR rows give
							' "g1;g2;g3".
							If rows.Length = 1 Then
								Dim arule As docFTVRSchedaARCampoRow = rows(0)
								' Tipo is compared upper-cased, so "car" and "CAR" agree; a null
								' Tipo becomes empty and, like any unlisted code, loads no
								' children. CAR leads to relARCampoCartello, PER to
								' relARCampoPericolo, and both NOR and REQ to relARCampoNorma and
								' relARCampoRequisito.
								Select Case If(arule.IsTipoNull, String.Empty, arule.Tipo.ToUpperInvariant)
									Case "CAR"
										If bLoadARCampoCartello Then
											Dim daoARCampoCartello As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoCartello", True, False)
											' The child command is a copy of this one, named after
											' it plus ".relARCampoCartello", aimed at that child
											' table and carrying this row's GUID; KeyType Parent
											' then makes the child filter on its parent column.
											Dim ccommandARCampoCartello As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoCartello", "relARCampoCartello", arule.GUID)
											ccommandARCampoCartello.KeyType = enKeyType.Parent
											Call daoARCampoCartello.Fill(ds, ccommandARCampoCartello)
										End If
									Case "NOR", "REQ"
										If bLoadARCampoNorma Then
											Dim daoARCampoNorma As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoNorma", True, False)
											Dim ccommandARCampoNorma As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoNorma", "relARCampoNorma", arule.GUID)
											ccommandARCampoNorma.KeyType = enKeyType.Parent
											Call daoARCampoNorma.Fill(ds, ccommandARCampoNorma)
										End If
										If bLoadARCampoRequisito Then
											Dim daoARCampoRequisito As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoRequisito", True, False)
											Dim ccommandARCampoRequisito As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoRequisito", "relARCampoRequisito", arule.GUID)
											ccommandARCampoRequisito.KeyType = enKeyType.Parent
											Call daoARCampoRequisito.Fill(ds, ccommandARCampoRequisito)
										End If
									Case "PER"
										If bLoadARCampoPericolo Then
											Dim daoARCampoPericolo As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoPericolo", True, False)
											Dim ccommandARCampoPericolo As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoPericolo", "relARCampoPericolo", arule.GUID)
											ccommandARCampoPericolo.KeyType = enKeyType.Parent
											Call daoARCampoPericolo.Fill(ds, ccommandARCampoPericolo)
										End If
								End Select
							Else
								Dim lstARCampoCartello As Text.StringBuilder = Nothing
								Dim lstARCampoNorma As Text.StringBuilder = Nothing
								Dim lstARCampoPericolo As Text.StringBuilder = Nothing
								Dim lstARCampoRequisito As Text.StringBuilder = Nothing
								' Each requested child gets its own list, started by the first
								' matching row and extended with ';' plus the GUID; a child that
								' no row's Tipo leads to keeps a Nothing builder and is not
								' called.
								For Each arule As docFTVRSchedaARCampoRow In rows
									Select Case If(arule.IsTipoNull, String.Empty, arule.Tipo.ToUpperInvariant)
										Case "CAR"
											If bLoadARCampoCartello Then
												If lstARCampoCartello Is Nothing Then
													lstARCampoCartello = New Text.StringBuilder(arule.GUID.ToString)
												Else
													lstARCampoCartello.Append(";")
													lstARCampoCartello.Append(arule.GUID.ToString)
												End If
											End If
										Case "NOR", "REQ"
											If bLoadARCampoNorma Then
												If lstARCampoNorma Is Nothing Then
													lstARCampoNorma = New Text.StringBuilder(arule.GUID.ToString)
												Else
													lstARCampoNorma.Append(";")
													lstARCampoNorma.Append(arule.GUID.ToString)
												End If
											End If
											If bLoadARCampoRequisito Then
												If lstARCampoRequisito Is Nothing Then
													lstARCampoRequisito = New Text.StringBuilder(arule.GUID.ToString)
												Else
													lstARCampoRequisito.Append(";")
													lstARCampoRequisito.Append(arule.GUID.ToString)
												End If
											End If
										Case "PER"
											If bLoadARCampoPericolo Then
												If lstARCampoPericolo Is Nothing Then
													lstARCampoPericolo = New Text.StringBuilder(arule.GUID.ToString)
												Else
													lstARCampoPericolo.Append(";")
													lstARCampoPericolo.Append(arule.GUID.ToString)
												End If
											End If
									End Select
								Next
								' Children are filled in the fixed order Cartello, Norma,
								' Pericolo, Requisito, each once with KeyType ParentList over its
								' joined GUIDs, all into the same ds.
								If Not lstARCampoCartello Is Nothing Then
									Dim daoARCampoCartello As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoCartello", True, False)
									Dim ccommandARCampoCartello As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoCartello", "relARCampoCartello", lstARCampoCartello.ToString)
									ccommandARCampoCartello.KeyType = enKeyType.ParentList
									Call daoARCampoCartello.Fill(ds, ccommandARCampoCartello)
								End If
								If Not lstARCampoNorma Is Nothing Then
									Dim daoARCampoNorma As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoNorma", True, False)
									Dim ccommandARCampoNorma As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoNorma", "relARCampoNorma", lstARCampoNorma.ToString)
									ccommandARCampoNorma.KeyType = enKeyType.ParentList
									Call daoARCampoNorma.Fill(ds, ccommandARCampoNorma)
								End If
								If Not lstARCampoPericolo Is Nothing Then
									Dim daoARCampoPericolo As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoPericolo", True, False)
									Dim ccommandARCampoPericolo As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoPericolo", "relARCampoPericolo", lstARCampoPericolo.ToString)
									ccommandARCampoPericolo.KeyType = enKeyType.ParentList
									Call daoARCampoPericolo.Fill(ds, ccommandARCampoPericolo)
								End If
								If Not lstARCampoRequisito Is Nothing Then
									Dim daoARCampoRequisito As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relARCampoRequisito", True, False)
									Dim ccommandARCampoRequisito As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoRequisito", "relARCampoRequisito", lstARCampoRequisito.ToString)
									ccommandARCampoRequisito.KeyType = enKeyType.ParentList
									Call daoARCampoRequisito.Fill(ds, ccommandARCampoRequisito)
								End If
							End If
						End If
					End If
				End If
			End Using
		End If
		' Runs even when BeforeFill vetoed the load.
		AfterFill(Me, ds, command)
		Return ds
	End Function
	''' <summary>
	''' Saves the selected rows, then the requested child tables keyed by their GUIDs, then every
	''' deleted row of the table, and leaves a summary in command.ReturnValue. For one modified
	''' selected row and one deleted row it reads
	''' "{TOTAL.docFTVRSchedaARCampo=1;UPDATE.docFTVRSchedaARCampo=1;TOTAL.docFTVRSchedaARCampo=1;DELETE.docFTVRSchedaARCampo=1;}",
	''' with Table giving the name.
	''' </summary>
	Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
		If BeforeUpdate(Me, ds, command) Then
			Using cmdhelper As New DataObjectCommandHelper(Of docFTVRSchedaARCampoRow, docFTVRSchedaARCampoDataTable)(command, AddressOf CmdHelper_Filter)
				Dim cemfudt As cemfuDataSet = TryCast(ds, cemfuDataSet)
				Dim riga As Integer = 0
				Dim lstUpdateCount As New Text.StringBuilder("{")
				Try
					' --------------------
					Dim rows() As docFTVRSchedaARCampoRow = cmdhelper.Filter(cemfudt.docFTVRSchedaARCampo)
					If Not rows Is Nothing AndAlso rows.Length > 0 Then
						Dim bLoadARCampoCartello As Boolean = command.ChildTables.Contains("relARCampoCartello")
						Dim bLoadARCampoNorma As Boolean = command.ChildTables.Contains("relARCampoNorma")
						Dim bLoadARCampoPericolo As Boolean = command.ChildTables.Contains("relARCampoPericolo")
						Dim bLoadARCampoRequisito As Boolean = command.ChildTables.Contains("relARCampoRequisito")
						Dim daoARCampoCartello As IDataObject(Of DataSet) = Nothing
						Dim daoARCampoNorma As IDataObject(Of DataSet) = Nothing
						Dim daoARCampoPericolo As IDataObject(Of DataSet) = Nothing
						Dim daoARCampoRequisito As IDataObject(Of DataSet) = Nothing
						' TOTAL counts the rows picked by the key, changed or not; UPDATE reports
						' the count the adapter returns.
						lstUpdateCount.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
						If rows.Length = 1 Then
							Dim docFTVRSchedaARCampoRow As docFTVRSchedaARCampoRow = rows(0)
							Dim sTipo As String = If(docFTVRSchedaARCampoRow.IsTipoNull, String.Empty, docFTVRSchedaARCampoRow.Tipo.ToUpperInvariant)
							' An unchanged row is not sent to the adapter, but the child updates
							' below still run for it.
							If docFTVRSchedaARCampoRow.RowState <> DataRowState.Unchanged Then
								Using cemfutad As New docFTVRSchedaARCampoTableAdapter
									riga = cemfutad.Update(docFTVRSchedaARCampoRow)
								End Using
								lstUpdateCount.AppendFormat("UPDATE.{0}={1};", Table, riga)
							End If
							' Uses the same Tipo-to-child mapping as Fill; each child gets Update
							' with this row's GUID as a Parent key, after the row itself has been
							' written.
							Select Case sTipo
								Case "PER"
									If bLoadARCampoPericolo Then
										If daoARCampoPericolo Is Nothing Then
											daoARCampoPericolo = FactoryParent.Create(Of DataSet)("relARCampoPericolo", True, False)
										End If
										Dim ccommandARCampoPericolo As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoPericolo", "relARCampoPericolo", docFTVRSchedaARCampoRow.GUID)
										ccommandARCampoPericolo.KeyType = enKeyType.Parent
										Call daoARCampoPericolo.Update(ds, ccommandARCampoPericolo)
									End If
								Case "NOR", "REQ"
									If bLoadARCampoNorma Then
										If daoARCampoNorma Is Nothing Then
											daoARCampoNorma = FactoryParent.Create(Of DataSet)("relARCampoNorma", True, False)
										End If
										Dim ccommandARCampoNorma As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoNorma", "relARCampoNorma", docFTVRSchedaARCampoRow.GUID)
										ccommandARCampoNorma.KeyType = enKeyType.Parent
										Call daoARCampoNorma.Update(ds, ccommandARCampoNorma)
									End If
									If bLoadARCampoRequisito Then
										If daoARCampoRequisito Is Nothing Then
											daoARCampoRequisito = FactoryParent.Create(Of DataSet)("relARCampoRequisito", True, False)
										End If
										Dim ccommandARCampoRequisito As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoRequisito", "relARCampoRequisito", docFTVRSchedaARCampoRow.GUID)
										ccommandARCampoRequisito.KeyType = enKeyType.Parent
										Call daoARCampoRequisito.Update(ds, ccommandARCampoRequisito)
									End If
								Case "CAR"
									If bLoadARCampoCartello Then
										If daoARCampoCartello Is Nothing Then
											daoARCampoCartello = FactoryParent.Create(Of DataSet)("relARCampoCartello", True, False)
										End If
										Dim ccommandARCampoCartello As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoCartello", "relARCampoCartello", docFTVRSchedaARCampoRow.GUID)
										ccommandARCampoCartello.KeyType = enKeyType.Parent
										Call daoARCampoCartello.Update(ds, ccommandARCampoCartello)
									End If
							End Select
						Else
							' --- siccome devo fare molti UPDATE, conviene che seguo le CHILD per le varie GUID ---
							Dim lstARCampoCartello As Text.StringBuilder = Nothing
							Dim lstARCampoNorma As Text.StringBuilder = Nothing
							Dim lstARCampoPericolo As Text.StringBuilder = Nothing
							Dim lstARCampoRequisito As Text.StringBuilder = Nothing
							' --- controllo se devo fare qualche UPDATE delle child table; e nel caso le segnamo per dopo -
							If (bLoadARCampoCartello Or bLoadARCampoNorma Or bLoadARCampoPericolo Or bLoadARCampoRequisito) Then
								' GUID lists are built before any write, from every selected row
								' whatever its state, so children of unchanged rows are updated
								' too.
								For Each docFTVRSchedaARCampoRow As docFTVRSchedaARCampoRow In rows
									Select Case If(docFTVRSchedaARCampoRow.IsTipoNull, String.Empty, docFTVRSchedaARCampoRow.Tipo.ToUpperInvariant)
										Case "PER"
											If bLoadARCampoPericolo Then
												If lstARCampoPericolo Is Nothing Then
													lstARCampoPericolo = New Text.StringBuilder(docFTVRSchedaARCampoRow.GUID.ToString)
												Else
													lstARCampoPericolo.Append(";")
													lstARCampoPericolo.Append(docFTVRSchedaARCampoRow.GUID.ToString)
												End If
											End If
										Case "NOR", "REQ"
											If bLoadARCampoNorma Then
												If lstARCampoNorma Is Nothing Then
													lstARCampoNorma = New Text.StringBuilder(docFTVRSchedaARCampoRow.GUID.ToString)
												Else
													lstARCampoNorma.Append(";")
													lstARCampoNorma.Append(docFTVRSchedaARCampoRow.GUID.ToString)
												End If
											End If
											If bLoadARCampoRequisito Then
												If lstARCampoRequisito Is Nothing Then
													lstARCampoRequisito = New Text.StringBuilder(docFTVRSchedaARCampoRow.GUID.ToString)
												Else
													lstARCampoRequisito.Append(";")
													lstARCampoRequisito.Append(docFTVRSchedaARCampoRow.GUID.ToString)
												End If
											End If
										Case "CAR"
											If bLoadARCampoCartello Then
												If lstARCampoCartello Is Nothing Then
													lstARCampoCartello = New Text.StringBuilder(docFTVRSchedaARCampoRow.GUID.ToString)
												Else
													lstARCampoCartello.Append(";")
													lstARCampoCartello.Append(docFTVRSchedaARCampoRow.GUID.ToString)
												End If
											End If
									End Select
								Next
							End If
							' Only added and modified rows are sent, in one adapter call; riga is
							' the count that call returns.
							Dim changedrows() As docFTVRSchedaARCampoRow = cmdhelper.Filter(cemfudt.docFTVRSchedaARCampo, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
							If Not changedrows Is Nothing AndAlso changedrows.Length > 0 Then
								Using cemfutad As New docFTVRSchedaARCampoTableAdapter
									riga = cemfutad.Update(changedrows)
								End Using
								lstUpdateCount.AppendFormat("UPDATE.{0}={1};", Table, riga)
							End If
							' --- - aggiorno i dati delle child tables, se necessario -
							If Not lstARCampoCartello Is Nothing Then
								If daoARCampoCartello Is Nothing Then
									daoARCampoCartello = FactoryParent.Create(Of DataSet)("relARCampoCartello", True, False)
								End If
								Dim ccommandARCampoCartello As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoCartello", "relARCampoCartello", lstARCampoCartello.ToString)
								ccommandARCampoCartello.KeyType = enKeyType.ParentList
								Call daoARCampoCartello.Update(ds, ccommandARCampoCartello)
							End If
							If Not lstARCampoNorma Is Nothing Then
								If daoARCampoNorma Is Nothing Then
									daoARCampoNorma = FactoryParent.Create(Of DataSet)("relARCampoNorma", True, False)
								End If
								Dim ccommandARCampoNorma As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoNorma", "relARCampoNorma", lstARCampoNorma.ToString)
								ccommandARCampoNorma.KeyType = enKeyType.ParentList
								Call daoARCampoNorma.Update(ds, ccommandARCampoNorma)
							End If
							If Not lstARCampoPericolo Is Nothing Then
								If daoARCampoPericolo Is Nothing Then
									daoARCampoPericolo = FactoryParent.Create(Of DataSet)("relARCampoPericolo", True, False)
								End If
								Dim ccommandARCampoPericolo As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoPericolo", "relARCampoPericolo", lstARCampoPericolo.ToString)
								ccommandARCampoPericolo.KeyType = enKeyType.ParentList
								Call daoARCampoPericolo.Update(ds, ccommandARCampoPericolo)
							End If
							If Not lstARCampoRequisito Is Nothing Then
								If daoARCampoRequisito Is Nothing Then
									daoARCampoRequisito = FactoryParent.Create(Of DataSet)("relARCampoRequisito", True, False)
								End If
								Dim ccommandARCampoRequisito As DataObjectCommand = command.GetCopy(command.Name & ".relARCampoRequisito", "relARCampoRequisito", lstARCampoRequisito.ToString)
								ccommandARCampoRequisito.KeyType = enKeyType.ParentList
								Call daoARCampoRequisito.Update(ds, ccommandARCampoRequisito)
							End If
						End If
					End If
					' --------------------
					' --- per cancellare devo.... sic transit gloria mundi ;-)
					Dim CanceledRows() As docFTVRSchedaARCampoRow = cemfudt.docFTVRSchedaARCampo.Select(String.Empty, String.Empty, DataViewRowState.Deleted)
					If Not CanceledRows Is Nothing AndAlso CanceledRows.Length > 0 Then
						lstUpdateCount.AppendFormat("TOTAL.{0}={1};", Table, CanceledRows.Length)
						Using cemfutad As New docFTVRSchedaARCampoTableAdapter
							riga = cemfutad.Update(CanceledRows)
						End Using
						lstUpdateCount.AppendFormat("DELETE.{0}={1};", Table, riga)
					End If
				Catch ex As DBConcurrencyException
					lstUpdateCount.Append("!")
					lstUpdateCount.Append(ex.Message)
					command.LastException = ex
					command.CommandState = enDataObjectCommandState.Aborted
				Catch ex As Exception
					lstUpdateCount.Append("!")
					lstUpdateCount.Append(ex.Message)
					command.LastException = ex

					command.CommandState = enDataObjectCommandState.Aborted
				Finally
					' Runs on success and on failure, so the summary is closed and stored whenever
					' the Try block was entered.
					lstUpdateCount.Append("}")
					command.ReturnValue = lstUpdateCount.ToString
				End Try
			End Using
		End If
		AfterUpdate(Me, ds, command)
		Return ds
	End Function

	''' <summary>
	''' Only the command name "fillindex", in any casing, does work; other names just run the Before
	''' and After hooks. The clIndexDataset from FillIndex becomes command.ReturnValue.
	''' </summary>
	Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
		If BeforeExecute(Me, ds, command) Then
			Select Case command.Name.ToLowerInvariant
				Case "fillindex"
					command.ReturnValue = Me.FillIndex(ds, command)
			End Select
		End If ' beforeExecute
		AfterExecute(Me, ds, command)
		Return ds
	End Function

	''' <summary>
	''' Reads this table's rows for the key into an index of old and new GUIDs and queues SQL
	''' deletes for them and their dependants. It also fills the requested child tables for the same
	''' rows.
	''' </summary>
	Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
		Dim cKeyValue As String = String.Empty
		Dim garticolo As Guid = Guid.Empty
		' KeyValue may be a Guid, one GUID string, which is parsed here, or a ';' list kept in
		' cKeyValue; Nothing or empty leaves both unset and falls back to the parent entry in the
		' index.
		If Not command.KeyValue Is Nothing Then
			If TypeOf command.KeyValue Is Guid Then
				garticolo = CType(command.KeyValue, Guid)
			Else
				cKeyValue = command.KeyValue.ToString
				If Not String.IsNullOrEmpty(cKeyValue) Then
					If Not cKeyValue.Contains(";") Then
						garticolo = New Guid(cKeyValue)
						cKeyValue = String.Empty
					End If
				End If
			End If
		End If
		' --- faccio il controllo che sia un Idx ---
		Dim cdsIdx As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
		If cdsIdx Is Nothing Then
			cdsIdx = New clIndexDataset
		End If

		' --- faccio la query di index, ritornando i valori GUID, GUIDP_AR ---
		' NB: per poter rispettare le FK di SQLServer / OleDB non devo rimappare adesso le GUID;
		' lo farò dopo (se necessario), così come farò le Update delle varie GUIDP :-)
		Dim commandtext As New Text.StringBuilder("SELECT GUID, GUIDP_AR")
		Dim fromtext As New Text.StringBuilder(" FROM docFTVRSchedaARCampo")
		Dim hasCampi As Boolean = False
		Dim sKeyList As String = Nothing
		If Not String.IsNullOrEmpty(cKeyValue) Then
			' A ';' list is split on the server by dbo.F_Split and passed as the @KeyList
			' parameter.
			fromtext.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@KeyList, ';') ) ")
			sKeyList = cKeyValue
			hasCampi = True
		ElseIf garticolo = Guid.Empty Then

			' With no key, rows are found by parent: first the ';' list stored under
			' docFTVRSchedaAR by an earlier step, otherwise only the last GUID recorded for that
			' table.
			Dim citem = cdsIdx.Item("docFTVRSchedaAR")
			If Not String.IsNullOrEmpty(citem) Then
				fromtext.Append(" WHERE GUIDP_AR IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@KeyList, ';') ) ")
				sKeyList = CStr(citem)
				hasCampi = True
			Else
				fromtext.AppendFormat(" WHERE GUIDP_AR = '{0}'", cdsIdx.GetLastItemGUID("docFTVRSchedaAR").ToString)
				hasCampi = True
			End If

		Else
			fromtext.AppendFormat(" WHERE GUID = '{0}' ", garticolo.ToString)
			hasCampi = True
		End If
		If Not fromtext Is Nothing Then
			commandtext.Append(fromtext.ToString)
		End If
		' Progress for this step is logged at 0 before the query and at 1 after it, the second
		' time also on command.Progress.
		BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("campi analisi")), 0)
		Dim lstGuidPrev As Text.StringBuilder = Nothing
		Using cnn As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTVRSchedaAR.FillIndex").ConnectionString)
			cnn.Open()
			Using cmd As New SqlCommand(commandtext.ToString, cnn)
				If sKeyList IsNot Nothing Then
					' Size -1 declares the parameter as NVARCHAR(MAX), so a long GUID list is not
					' cut short.
					cmd.Parameters.Add("@KeyList", SqlDbType.NVarChar, -1).Value = sKeyList
				End If
				Dim dtr As SqlClient.SqlDataReader = cmd.ExecuteReader()
				While dtr.Read
					' --- indici rows nel dataset ---
					Dim ArCampoGUID As Guid = CType(dtr.Item("GUID"), Guid)
					Dim NewARCampoGUID As Guid = Guid.NewGuid
					Dim ArticoloGUIDP As Guid = CType(dtr.Item("GUIDP_AR"), Guid)
					Dim NewArticoloGuid As Guid = cdsIdx.FindReplaceGUID(ArticoloGUIDP)
					cdsIdx.AddIndexRow(ArCampoGUID, ArticoloGUIDP, NewARCampoGUID, NewArticoloGuid, "GUIDP_AR", "docFTVRSchedaARCampo")
					cdsIdx.AppendReplaceGUID(ArCampoGUID, NewARCampoGUID)
					' Old GUIDs are joined with ';', so three rows give "g1;g2;g3"; if no row is
					' read the builder stays Nothing and no children or deletes are handled.
					If lstGuidPrev Is Nothing Then
						lstGuidPrev = New Text.StringBuilder(1024)
					Else
						lstGuidPrev.Append(";")
					End If
					lstGuidPrev.Append(ArCampoGUID.ToString)
				End While
				dtr.Close()
			End Using
			cnn.Close()
		End Using
		BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("campi analisi")), 1)
		command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("campi analisi")), 1)
		If Not lstGuidPrev Is Nothing Then
			' --- trovate delle rows: devo istruire tutte le table dipendenti ---
			Dim lstguid As String = lstGuidPrev.ToString
			cdsIdx.Item("docFTVRSchedaARCampo") = lstguid
			' For each requested child table a DELETE by GUIDP_ARCampo over the list is queued,
			' then its rows are filled into ds with ClearBeforeFill off, so they are added to rows
			' already loaded.
			If command.ChildTables.Contains("relARCampoCartello") Then
				' --- child tables collegate ---
				cdsIdx.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relARCampoCartello", "GUIDP_ARCampo", lstguid, ";"), BaseApp.GetString("relazioni campi/cartelli"))
				' If the factory returns Nothing, the delete is still queued but no child rows are
				' filled.
				Dim daoARCampoCartello As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("relARCampoCartello")
				If Not daoARCampoCartello Is Nothing Then
					Using commandARCampoCartello As New DataObjectCommand("FillForIndex", lstguid, {"relARCampoCartello"})
						commandARCampoCartello.LoadParameters.ClearBeforeFill = False
						commandARCampoCartello.KeyType = enKeyType.ParentList
						Call daoARCampoCartello.Fill(ds, commandARCampoCartello)
					End Using
					BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni campi/cartelli")), 1)
				End If
			End If
			If command.ChildTables.Contains("relARCampoNorma") Then
				' --- child tables collegate ---
				cdsIdx.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relARCampoNorma", "GUIDP_ARCampo", lstguid, ";"), BaseApp.GetString("relazioni campi/norme"))
				Dim daoARCampoNorma As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("relARCampoNorma")
				If Not daoARCampoNorma Is Nothing Then
					Using commandARCampoNorma As New DataObjectCommand("FillForIndex", lstguid, {"relARCampoNorma"})
						commandARCampoNorma.LoadParameters.ClearBeforeFill = False
						commandARCampoNorma.KeyType = enKeyType.ParentList
						Call daoARCampoNorma.Fill(ds, commandARCampoNorma)
					End Using
					BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni campi/norme")), 1)
				End If
			End If
			If command.ChildTables.Contains("relARCampoPericolo") Then
				' --- child tables collegate ---
				cdsIdx.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relARCampoPericolo", "GUIDP_ARCampo", lstguid, ";"), BaseApp.GetString("relazioni campi/pericoli"))
				Dim daoARCampoPericolo As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("relARCampoPericolo")
				If Not daoARCampoPericolo Is Nothing Then
					Using commandARCampoPericolo As New DataObjectCommand("FillForIndex", lstguid, {"relARCampoPericolo"})
						commandARCampoPericolo.LoadParameters.ClearBeforeFill = False
						commandARCampoPericolo.KeyType = enKeyType.ParentList
						Call daoARCampoPericolo.Fill(ds, commandARCampoPericolo)
					End Using
					BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni campi/pericoli")), 1)
				End If
			End If
			If command.ChildTables.Contains("relARCampoRequisito") Then
				' --- child tables collegate ---
				cdsIdx.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relARCampoRequisito", "GUIDP_ARCampo", lstguid, ";"), BaseApp.GetString("relazioni campi/requisiti"))
				Dim daoARCampoRequisito As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("relARCampoRequisito")
				If Not daoARCampoRequisito Is Nothing Then
					Using commandARCampoRequisito As New DataObjectCommand("FillForIndex", lstguid, {"relARCampoRequisito"})
						commandARCampoRequisito.LoadParameters.ClearBeforeFill = False
						commandARCampoRequisito.KeyType = enKeyType.ParentList
						Call daoARCampoRequisito.Fill(ds, commandARCampoRequisito)
					End Using
					BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni campi/requisiti")), 1)
				End If
			End If
			' Each key branch above sets hasCampi, so these three deletes are queued whenever rows
			' were read. This table's own delete follows the child deletes, and the relRTFAllegato
			' and Statistiche deletes get the two largest Integer values as their first argument.
			If hasCampi Then
				' --- child tables non collegate, ma che dipendono dalla gestione delle FK dello Schema ---
				cdsIdx.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTVRSchedaARCampo", "GUID", lstguid, ";"), BaseApp.GetString("campi analisi"))
				cdsIdx.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", lstguid, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("campi analisi")))
				cdsIdx.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", lstguid, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("campi analisi")))
			End If
		End If
		' --- ritorno l'index del dataset come "ReturnValue" del command ---
		Return cdsIdx
	End Function

End Class
