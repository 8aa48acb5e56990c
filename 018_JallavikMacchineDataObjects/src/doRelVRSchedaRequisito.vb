' Loads and saves rows of the relVRSchedaRequisito table of a typed cemfuDataSet through its table
' adapter, and can cascade to the "Requisito" and "docFTVRScheda" data objects, which it creates
' through FactoryParent. Fill picks an adapter query from the command's key type and its "Parent"
' load parameter. If any rows were read, it collects child keys from the rows that match the
' command's key and fills each requested child into the same DataSet. Update saves the requested
' children first, then writes added or modified rows, then deleted rows, and reports counts and
' errors in command.ReturnValue. Both methods go through cmdhelper_Filter to turn the command's
' key into a DataTable.Select expression.
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events

''' <summary>
''' DataObject wrapper per la classe <see cref="cemfuDataSet.relVRSchedaRequisitoDataTable"/>
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "relVRSchedaRequisito")>
Public Class doRelVRSchedaRequisito
	Implements IDataObject(Of DataSet)

#Region "Required in all DataObject"

	''' <summary>
	''' Created on first read of Companions, with an initial capacity of 10.
	''' </summary>
	Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
	''' <summary>
	''' Fill and Update dereference this without a check whenever a child table is requested, so it
	''' must be set before such a command arrives.
	''' </summary>
	Private cFactoryParent As DataObjectFactory = Nothing

	''' <summary>
	''' The body runs only when BeforeFill returns True, but AfterFill runs either way and the same
	''' ds is always returned.
	''' </summary>
	Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

		If (DataObjectHelper.BeforeFill(Me, ds, command)) Then

			' The helper carries the command's key type, SingleRecord and MultipleRecords, and its
			' Filter method calls back into cmdhelper_Filter.
			Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.relVRSchedaRequisitoRow, cemfuDataSet.relVRSchedaRequisitoDataTable)(command,
																		AddressOf cmdhelper_Filter)

				Dim dts As cemfuDataSet = TryCast(ds, cemfuDataSet)
				' The adapter's row count, which decides whether child tables are looked at.
				Dim nRecords As Integer = 0

				Using da As New cemfuDataSetTableAdapters.relVRSchedaRequisitoTableAdapter

					' Kept when the command has no load parameters or no "Parent" entry.
					Dim strParent As String = "Parent1"    ' default

					If command.LoadParameters(String.Empty) IsNot Nothing Then
						Dim objParent As Object = command.LoadParameters(String.Empty).Configuration("Parent")

						da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
						da.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

						If (objParent IsNot Nothing) Then
							' Read the parent to use based on CommandName
							' Es. relVRSchedaRequisito.Fill([Parent]=Parent1)
							strParent = objParent.ToString
						End If
					End If

					' Parent and Item query by one key, ItemList and ParentList by a ";"-separated
					' list, and anything else reads the whole table. For example, Item with Parent
					' "Parent2" calls FillByParent2 with SingleRecord. "Parent1;Parent2" and any
					' unknown Parent value also read the whole table.
					Select Case cmdhelper.KeyType

						Case enKeyType.Parent, enKeyType.Item

							If (strParent = "Parent1") Then             ' Parent1
								' Select by parent 1
								nRecords = da.FillByParent1(dts.relVRSchedaRequisito, cmdhelper.SingleRecord)

							ElseIf (strParent = "Parent2") Then         ' Parent2
								' Select by parent 2
								nRecords = da.FillByParent2(dts.relVRSchedaRequisito, cmdhelper.SingleRecord)

							ElseIf (strParent = "Parent1;Parent2") Then        ' Parent1 & Parent2
								nRecords = da.Fill(dts.relVRSchedaRequisito)

							Else
								nRecords = da.Fill(dts.relVRSchedaRequisito)
							End If

						' The list queries receive MultipleRecords together with ";" as the
						' separator, for example "A;B".
						Case enKeyType.ItemList, enKeyType.ParentList

							If (strParent = "Parent1") Then
								' Select by parent 1
								nRecords = da.FillByParent1List(dts.relVRSchedaRequisito, cmdhelper.MultipleRecords, ";")

							ElseIf (strParent = "Parent2") Then
								' Select by parent 2
								nRecords = da.FillByParent2List(dts.relVRSchedaRequisito, cmdhelper.MultipleRecords, ";")

							ElseIf (strParent = "Parent1;Parent2") Then        ' Parent1 & Parent2
								nRecords = da.Fill(dts.relVRSchedaRequisito)

							Else
								nRecords = da.Fill(dts.relVRSchedaRequisito)

							End If

						Case Else
							nRecords = da.Fill(dts.relVRSchedaRequisito)

					End Select
				End Using

				'
				' Cerco se richiesto di caricare relazioni child (tabelle)
				'
				If nRecords > 0 Then

					'
					' Cerco se le tabelle child devono essere caricate
					'
					Dim bLoadDiritto As Boolean = command.ChildTables.Contains("docFTVRScheda")
					' docFTVRScheda children are keyed by GUIDP_VRScheda and Requisito children by
					' GUID_Requisito.
					Dim bLoadRequisito As Boolean = command.ChildTables.Contains("Requisito")

					If (bLoadDiritto Or bLoadRequisito) Then

						' Only rows that match the command's key are used here. When
						' ClearBeforeFill is False, the table can still hold rows from earlier
						' fills, and those are left out.
						Dim arrDataRows As cemfuDataSet.relVRSchedaRequisitoRow() = cmdhelper.Filter(dts.relVRSchedaRequisito)

						If (arrDataRows IsNot Nothing AndAlso arrDataRows.Length > 0) Then

							' With one row the Guid itself is the child key (Item). With
							' more rows the keys are joined into one string
							' (ItemList). For example, rows with keys A, B and C give
							' "A;B;C".
							If (arrDataRows.Length = 1) Then

								Dim rowT As cemfuDataSet.relVRSchedaRequisitoRow = arrDataRows(0)

								' Requisito
								If (bLoadRequisito) Then
									Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Requisito", True, False)
									' The child command is named after this one plus the child
									' table, for example "X.Requisito", and its key is this row's
									' GUID_Requisito.
									Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", rowT.GUID_Requisito)
									cmdChild.KeyType = enKeyType.Item 'abbiamo solo l'identificativo
									doChild.Fill(ds, cmdChild)
								End If

								' Verifica Richiesta
								If (bLoadDiritto) Then
									Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
									' The key is the row's GUIDP_VRScheda, not its GUID_Requisito.
									Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", rowT.GUIDP_VRScheda)
									cmdChild.KeyType = enKeyType.Item 'abbiamo solo l'identificativo
									doChild.Fill(ds, cmdChild)
								End If

							Else

								' Each buffer stays Nothing unless its child table was requested,
								' and a Nothing buffer skips that child below. Repeated keys are
								' not removed, so two rows with the same GUIDP_VRScheda G give
								' "G;G".
								Dim bufferDiritto As Text.StringBuilder = Nothing, bufferRequisito As Text.StringBuilder = Nothing

								For Each rowT In arrDataRows

									If (bLoadDiritto) Then
										If (bufferDiritto Is Nothing) Then
											bufferDiritto = New Text.StringBuilder(rowT.GUIDP_VRScheda.ToString)
										Else
											bufferDiritto.Append(";")
											bufferDiritto.Append(rowT.GUIDP_VRScheda.ToString)
										End If
									End If

									If (bLoadRequisito) Then
										If (bufferRequisito Is Nothing) Then
											bufferRequisito = New Text.StringBuilder(rowT.GUID_Requisito.ToString)
										Else
											bufferRequisito.Append(";")
											bufferRequisito.Append(rowT.GUID_Requisito.ToString)
										End If
									End If
								Next

								' With several rows, Requisito is filled before docFTVRScheda.
								If (bufferRequisito IsNot Nothing) Then
									Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Requisito", True, False)
									Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", bufferRequisito.ToString)
									cmdChild.KeyType = enKeyType.ItemList 'abbiamo solo l'identificativo
									doChild.Fill(ds, cmdChild)
								End If

								If (bufferDiritto IsNot Nothing) Then
									Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
									Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", bufferDiritto.ToString)
									cmdChild.KeyType = enKeyType.ItemList 'abbiamo solo l'identificativo
									doChild.Fill(ds, cmdChild)
								End If
							End If
						End If
					End If
				End If
			End Using
		End If

		' This runs even when BeforeFill returned False.
		DataObjectHelper.AfterFill(Me, ds, command)

		Return ds
	End Function ' Fill

	Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

		' As in Fill, the body depends on BeforeUpdate, while AfterUpdate and the return of ds
		' happen regardless.
		If (DataObjectHelper.BeforeUpdate(Me, ds, command)) Then

			Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.relVRSchedaRequisitoRow, cemfuDataSet.relVRSchedaRequisitoDataTable)(command,
																		AddressOf cmdhelper_Filter)
				Dim dts As cemfuDataSet = TryCast(ds, cemfuDataSet)
				Dim nRecords As Integer = 0
				' Collects the report that ends up in command.ReturnValue. For one modified row
				' the report is "{TOTAL.relVRSchedaRequisito=1;UPDATE.relVRSchedaRequisito=1;}",
				' using the Table name.
				Dim bufferMessage As New Text.StringBuilder("{")

				Try
					' With no row state given, the filter selects current rows only, so deleted
					' rows never appear here. They are handled in the DELETE step below.
					Dim arrDataRows As cemfuDataSet.relVRSchedaRequisitoRow() = cmdhelper.Filter(dts.relVRSchedaRequisito)

					If (arrDataRows IsNot Nothing AndAlso arrDataRows.Length > 0) Then

						' Cerco se le tabelle child devono essere salvate
						Dim bSaveDiritto As Boolean = command.ChildTables.Contains("docFTVRScheda")
						Dim bSaveRequisito As Boolean = command.ChildTables.Contains("Requisito")

						' Each child data object is created at most once per call, and only when
						' its table is requested.
						Dim doChildDiritto As IDataObject(Of DataSet) = Nothing, doChildRequisito As IDataObject(Of DataSet) = Nothing

						' TOTAL counts the matched rows, whether or not they changed.
						bufferMessage.AppendFormat("TOTAL.{0}={1};", Me.Table, arrDataRows.Length)

						If (arrDataRows.Length = 1) Then

							' se richiesto il salvataggio di tabelle child lo facciamo prima della parent
							' in questo caso una riga e una chiave

							Dim rowT As cemfuDataSet.relVRSchedaRequisitoRow = arrDataRows(0)

							If (bSaveRequisito) Then
								If (doChildRequisito Is Nothing) Then
									doChildRequisito = FactoryParent.Create(Of DataSet)("Requisito", True, False)
								End If
								Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", rowT.GUID_Requisito)
								cmdChild.KeyType = enKeyType.Item 'abbiamo solo l'identificativo
								doChildRequisito.Update(ds, cmdChild)
							End If

							If (bSaveDiritto) Then
								If (doChildDiritto Is Nothing) Then
									doChildDiritto = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
								End If
								Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", rowT.GUIDP_VRScheda)
								cmdChild.KeyType = enKeyType.Item 'abbiamo solo l'identificativo
								doChildDiritto.Update(ds, cmdChild)
							End If

							' Deleted rows are excluded by the filter, so this writes only an
							' Added or Modified row.
							If (rowT.RowState <> DataRowState.Unchanged) Then

								Using daT As New cemfuDataSetTableAdapters.relVRSchedaRequisitoTableAdapter
									nRecords = daT.Update(rowT)
								End Using

								bufferMessage.AppendFormat("UPDATE.{0}={1};", Me.Table, nRecords)

							End If
						Else
							' The key lists are built as in Fill, and children are saved before
							' the parent rows.
							Dim bufferDiritto As Text.StringBuilder = Nothing
							Dim bufferRequisito As Text.StringBuilder = Nothing

							' se richiesto il salvataggio di tabelle child lo facciamo prima delle parent
							' in questo caso piu righe e piu chiavi
							If (bSaveRequisito Or bSaveDiritto) Then

								For Each rowT As cemfuDataSet.relVRSchedaRequisitoRow In arrDataRows

									If (bSaveDiritto) Then
										If (bufferDiritto Is Nothing) Then
											bufferDiritto = New Text.StringBuilder(rowT.GUIDP_VRScheda.ToString)
										Else
											bufferDiritto.Append(";")
											bufferDiritto.Append(rowT.GUIDP_VRScheda.ToString)
										End If
									End If

									If (bSaveRequisito) Then
										If (bufferRequisito Is Nothing) Then
											bufferRequisito = New Text.StringBuilder(rowT.GUID_Requisito.ToString)
										Else
											bufferRequisito.Append(";")
											bufferRequisito.Append(rowT.GUID_Requisito.ToString)
										End If
									End If
								Next
							End If

							If (Not bufferRequisito Is Nothing) Then
								If (doChildRequisito Is Nothing) Then
									doChildRequisito = FactoryParent.Create(Of DataSet)("Requisito", True, False)
								End If
								Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", bufferRequisito.ToString)
								cmdChild.KeyType = enKeyType.ItemList   'abbiamo solo l'identificativo
								doChildRequisito.Update(ds, cmdChild)
							End If

							If (bufferDiritto IsNot Nothing) Then
								If (doChildDiritto Is Nothing) Then
									doChildDiritto = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
								End If
								Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", bufferDiritto.ToString)
								cmdChild.KeyType = enKeyType.ItemList   'abbiamo solo l'identificativo
								doChildDiritto.Update(ds, cmdChild)
							End If

							' Parent
							' UPDATE
							Dim arrDataChanged As cemfuDataSet.relVRSchedaRequisitoRow() = cmdhelper.Filter(dts.relVRSchedaRequisito, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
							If (arrDataChanged IsNot Nothing AndAlso arrDataChanged.Length > 0) Then
								Using daT As New cemfuDataSetTableAdapters.relVRSchedaRequisitoTableAdapter
									nRecords = daT.Update(arrDataChanged)
								End Using

								bufferMessage.AppendFormat("UPDATE.{0}={1};", Me.Table, nRecords)
							End If
						End If
					End If

					' DELETE
					Dim arrDataDeleted As cemfuDataSet.relVRSchedaRequisitoRow() = dts.relVRSchedaRequisito.Select(String.Empty, String.Empty, DataViewRowState.Deleted)
					If (arrDataDeleted IsNot Nothing AndAlso arrDataDeleted.Length > 0) Then

						' A second TOTAL entry, which counts the deleted rows.
						bufferMessage.AppendFormat("TOTAL.{0}={1};", Me.Table, arrDataDeleted.Length)

						Using daT As New cemfuDataSetTableAdapters.relVRSchedaRequisitoTableAdapter
							nRecords = daT.Update(arrDataDeleted)
						End Using

						bufferMessage.AppendFormat("DELETE.{0}={1};", Me.Table, nRecords)

					End If

				Catch ex As DBConcurrencyException
					' A concurrency failure is reported the same way as any other exception: "!"
					' and the message are appended to the report, LastException is set, and the
					' state is set to Aborted.
					bufferMessage.Append("!")
					bufferMessage.Append(ex.Message)
					command.LastException = ex
					command.CommandState = enDataObjectCommandState.Aborted
				Catch ex As Exception
					bufferMessage.Append("!")
					bufferMessage.Append(ex.Message)
					command.LastException = ex
					command.CommandState = enDataObjectCommandState.Aborted
				Finally
					' The brace is closed even after an exception, giving for example
					' "{TOTAL.relVRSchedaRequisito=2;!message}".
					bufferMessage.Append("}")
					command.ReturnValue = bufferMessage.ToString
				End Try
			End Using
		End If

		DataObjectHelper.AfterUpdate(Me, ds, command)

		Return ds
	End Function ' Update

	''' <summary>
	''' Returns Nothing and does not touch ds or command.
	''' </summary>
	Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

		Return Nothing

	End Function

	Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
		Get
			If (lisCompanions Is Nothing) Then
				lisCompanions = New List(Of IDataObjectCompanion)(10)
			End If

			Return lisCompanions
		End Get
	End Property

	Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
		Get
			Return cFactoryParent
		End Get
		Set(value As DataObjectFactory)
			cFactoryParent = value
		End Set
	End Property

	Private sDataObjectTable As String = String.Empty
	Public Property Table As String Implements IDataObject(Of DataSet).Table
		Get
			' Nothing or an empty string falls back to "relVRSchedaRequisito", which is also the
			' prefix used in Update's report entries.
			If String.IsNullOrEmpty(sDataObjectTable) Then
				sDataObjectTable = "relVRSchedaRequisito"
			End If

			Return sDataObjectTable
		End Get
		Set(value As String)
			sDataObjectTable = value
		End Set
	End Property

#End Region

	''' <summary>
	''' Builds the Select expression for the helper and puts the matching rows into e.Rows.
	''' </summary>
	Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.relVRSchedaRequisitoRow, cemfuDataSet.relVRSchedaRequisitoDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.relVRSchedaRequisitoRow, cemfuDataSet.relVRSchedaRequisitoDataTable))
		Dim strFilter As String = String.Empty
		Select Case sender.KeyType

			Case enKeyType.Item
				' Item matches GUID_Requisito, while Parent matches GUIDP_VRScheda.
				strFilter = String.Format(" GUID_Requisito = '{0}' ", sender.SingleRecord)

			Case enKeyType.Parent
				strFilter = String.Format(" GUIDP_VRScheda = '{0}' ", sender.SingleRecord)

			Case enKeyType.ItemList
				' The list form tests whether the row's Guid, converted to text, appears anywhere
				' in the list string. For example, "A;B" matches a row whose GUID_Requisito text
				' is "A".
				strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID_Requisito,'System.String') + '%' ", sender.MultipleRecords)

			Case enKeyType.ParentList
				strFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_VRScheda,'System.String') + '%' ", sender.MultipleRecords)

			Case Else
				' An empty expression selects every row in the requested state.
				strFilter = String.Empty
		End Select

		' None means no state was asked for, so Select uses its default of current rows. Otherwise
		' the given state is used, such as Update's ModifiedCurrent Or Added.
		If e.State = DataViewRowState.None Then
			e.Rows = e.Table.Select(strFilter, e.Order)

		Else
			e.Rows = e.Table.Select(strFilter, e.Order, e.State)

		End If
	End Sub

End Class
