' Loads and saves rows of the relVRSchedaPericolo table in a typed cemfuDataSet, and passes the
' same operation on to the norPericolo and docFTVRScheda data objects when the command lists them
' as child tables. Fill picks a table-adapter query from the command's key type and its "Parent"
' configuration value. It then narrows the loaded rows through cmdhelper_Filter and uses each
' row's GUID_norPericolo and GUIDP_VRScheda values as keys for the child fills. Update handles the
' children first, then writes added and modified rows, then deleted rows, and reports counts or an
' error in the command's ReturnValue. Fill and Update do their work only when DataObjectHelper's
' Before hook returns True, and they call its After hook in either case.
Imports System.Text

Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events

Imports dsCEMFU=Jallavik.Macchine.Datasets.cemfuDataSet
Imports dsCEMFUTableAdapters=Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

'''<summary>
'''DataObject per la gestione della tabella relVRSchedaPericolo. 
'''</summary>
<DataObject("cemfu.sqlclient", "relVRSchedaPericolo")> _
Public Class doRelVRSchedaPericolo
    '---------------------------------------------
    '------------ IDataObject Iterface
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Created on first read of Companions, so it stays Nothing until some caller asks for the
    ''' list.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
#Region "IDataObject"

    ''' <summary>
    ''' Fills the relVRSchedaPericolo table of ds and returns the same ds instance. ds must be a
    ''' cemfuDataSet, because the typed table is reached through the TryCast result.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        If DataObjectHelper.BeforeFill(Me, ds, command) Then
            ' The helper takes the command's key type and key values and is given cmdhelper_Filter
            ' as the routine that selects matching rows from the table.
            Using cmdHelper As New DataObjectCommandHelper(Of dsCEMFU.relVRSchedaPericoloRow, dsCEMFU.relVRSchedaPericoloDataTable)(command, AddressOf cmdhelper_Filter)
                Dim dsForFill As dsCEMFU = TryCast(ds, dsCEMFU)
                Dim rowCount As Integer = 0
                Using taAdapter As New dsCEMFUTableAdapters.relVRSchedaPericoloTableAdapter
                    ' Default query choice. It stays "Parent1" when the command has no load
                    ' parameters or no "Parent" configuration entry.
                    Dim sFillType As String = "Parent1"
                    If command.LoadParameters() IsNot Nothing Then
                        Dim fillTypeValue As Object = command.LoadParameters.Configuration("Parent")
                        ' ClearBeforeFill and FillLoadOption are copied only when load parameters
                        ' exist. Without them the adapter keeps its own settings.
                        taAdapter.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
                        taAdapter.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
                        If fillTypeValue IsNot Nothing Then sFillType = fillTypeValue.ToString
                    End If
                    Select Case cmdHelper.KeyType
                        Case enKeyType.Parent, enKeyType.Item
                            Select Case sFillType
                                Case "Parent1"
                                    ' Parent and Item keys both pass the single key value.
                                    ' The "Parent" setting decides which fill method receives
                                    ' it.
                                    rowCount = taAdapter.FillByParent1(dsForFill.relVRSchedaPericolo, cmdHelper.SingleRecord)
                                Case "Parent2"
                                    rowCount = taAdapter.FillByParent2(dsForFill.relVRSchedaPericolo, cmdHelper.SingleRecord)
                                ' "Parent1;Parent2", and any other unknown value such as
                                ' "Parent3", ignore the key and load the whole table.
                                Case "Parent1;Parent2"
                                    rowCount = taAdapter.Fill(dsForFill.relVRSchedaPericolo)
                                Case Else
                                    rowCount = taAdapter.Fill(dsForFill.relVRSchedaPericolo)
                            End Select

                        ' List keys pass the joined key string with ";" as the separator, so a
                        ' value such as "g1;g2" loads the rows for both keys in one query.
                        Case enKeyType.ItemList, enKeyType.ParentList
                            Select Case sFillType
                                Case "Parent1"
                                    rowCount = taAdapter.FillByParent1List(dsForFill.relVRSchedaPericolo, cmdHelper.MultipleRecords, ";")
                                Case "Parent2"
                                    rowCount = taAdapter.FillByParent2List(dsForFill.relVRSchedaPericolo, cmdHelper.MultipleRecords, ";")
                                Case "Parent1;Parent2"
                                    rowCount = taAdapter.Fill(dsForFill.relVRSchedaPericolo)
                                Case Else
                                    rowCount = taAdapter.Fill(dsForFill.relVRSchedaPericolo)
                            End Select

                        ' Any other key type loads every row of the table.
                        Case Else
                            rowCount = taAdapter.Fill(dsForFill.relVRSchedaPericolo)
                    End Select
                End Using

                ' Children are looked for only when the adapter reported at least one loaded row.
                If rowCount > 0 Then
                    '----------------------------------------------------------------------------------------------
                    Dim bHasChilds As Boolean =
                         command.ChildTables.Contains("docFTVRScheda") Or
                         command.ChildTables.Contains("norPericolo")

                    If bHasChilds Then
                        ' The rows are reselected from the whole DataTable by the command's key.
                        ' Rows left in the table by earlier fills can also be picked up when they
                        ' match.
                        Dim rowElements As dsCEMFU.relVRSchedaPericoloRow() = cmdHelper.Filter(dsForFill.relVRSchedaPericolo)
                        If rowElements IsNot Nothing AndAlso rowElements.Length > 0 Then
                            ' With one row, each child is loaded by its Item key. With
                            ' several rows, the keys are joined with ";" and loaded as an
                            ' ItemList in a single call.
                            If rowElements.Length = 1 Then
                                '----------------------------------------------------------------------------------------------
                                Dim currentParentRow As dsCEMFU.relVRSchedaPericoloRow = rowElements(0)
                                If command.ChildTables.Contains("norPericolo") Then
                                    ' The child data object comes from FactoryParent, so
                                    ' FactoryParent must be set before a fill that asks for child
                                    ' tables.
                                    Dim cFactory As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                    ' The child command is named after the parent with a suffix.
                                    ' For example, "Load" becomes "Load.norPericolo", and its key
                                    ' is this row's GUID_norPericolo.
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(
                                        command.Name & ".norPericolo", "norPericolo", currentParentRow.GUID_norPericolo)
                                    ' The copy's key type is set to Item explicitly,
                                    ' whatever key type the incoming command used.
                                    cmdChild.KeyType = enKeyType.Item
                                    ' The child fills the same ds, so parent and related rows end
                                    ' up in one dataset.
                                    cFactory.Fill(ds, cmdChild)
                                End If

                                If command.ChildTables.Contains("docFTVRScheda") Then
                                    ' docFTVRScheda is keyed by the row's GUIDP_VRScheda, not by
                                    ' GUID_norPericolo.
                                    Dim cFactory As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(
                                        command.Name & ".docFTVRScheda", "docFTVRScheda", currentParentRow.GUIDP_VRScheda)
                                    cmdChild.KeyType = enKeyType.Item
                                    cFactory.Fill(ds, cmdChild)
                                End If

                            Else
                                '----------------------------------------------------------------------------------------------
                                Dim varValues_docFTVRScheda As StringBuilder = Nothing
                                Dim varValues_norPericolo As StringBuilder = Nothing

                                ' Builds one ";"-joined key string per requested child. Rows with
                                ' keys g1, g2 and g1 give "g1;g2;g1", because repeated keys are
                                ' not removed.
                                For Each currentParentRow As dsCEMFU.relVRSchedaPericoloRow In rowElements
                                    If command.ChildTables.Contains("docFTVRScheda") Then
                                        If varValues_docFTVRScheda Is Nothing Then
                                            varValues_docFTVRScheda = New StringBuilder(currentParentRow.GUIDP_VRScheda.ToString)
                                        Else
                                            varValues_docFTVRScheda.Append(";")
                                            varValues_docFTVRScheda.Append(currentParentRow.GUIDP_VRScheda.ToString)
                                        End If
                                    End If
                                    If command.ChildTables.Contains("norPericolo") Then
                                        If varValues_norPericolo Is Nothing Then
                                            varValues_norPericolo = New StringBuilder(currentParentRow.GUID_norPericolo.ToString)
                                        Else
                                            varValues_norPericolo.Append(";")
                                            varValues_norPericolo.Append(currentParentRow.GUID_norPericolo.ToString)
                                        End If
                                    End If

                                Next

                                '----------------------------------------------------------------------------------------------
                                If varValues_norPericolo IsNot Nothing Then
                                    ' This runs only when norPericolo was requested, because the
                                    ' builder is created only inside that branch of the loop.
                                    Dim cFactory As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(
                                        command.Name & ".norPericolo", "norPericolo", varValues_norPericolo.ToString)
                                    ' ItemList tells the child object that its key value is
                                    ' a semicolon-joined list, not a single key.
                                    cmdChild.KeyType = enKeyType.ItemList
                                    cFactory.Fill(ds, cmdChild)
                                End If
                                '----------------------------------------------------------------------------------------------
                                If varValues_docFTVRScheda IsNot Nothing Then
                                    ' One ItemList call loads the docFTVRScheda rows for every
                                    ' collected GUIDP_VRScheda value.
                                    Dim cFactory As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(
                                        command.Name & ".docFTVRScheda", "docFTVRScheda", varValues_docFTVRScheda.ToString)
                                    cmdChild.KeyType = enKeyType.ItemList
                                    cFactory.Fill(ds, cmdChild)
                                End If
                                '----------------------------------------------------------------------------------------------
                            End If
                        End If
                    End If
                End If
            End Using
        End If

        ' Runs whether or not BeforeFill allowed the fill.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Saves pending changes for the command's rows. Child tables are updated before this table's
    ''' own rows, and deleted rows are written last.
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdHelper As New DataObjectCommandHelper(Of dsCEMFU.relVRSchedaPericoloRow, dsCEMFU.relVRSchedaPericoloDataTable)(command, AddressOf cmdhelper_Filter)
                ' As in Fill, ds must be a cemfuDataSet for the typed table access to work.
                Dim dsForUpdate As dsCEMFU = TryCast(ds, dsCEMFU)
                Dim returnTotal As Integer = 0
                ' Collects a result string. One modified row gives
                ' "{TOTAL.relVRSchedaPericolo=1;UPDATE.relVRSchedaPericolo=1;}". On failure, "!"
                ' and the exception message are appended before the closing brace.
                Dim returnValue As New StringBuilder("{")

                Try
                    ' These are the rows matched by the command's key. They decide which child
                    ' keys are sent and which rows count toward TOTAL.
                    Dim rowsInsertUpdate As dsCEMFU.relVRSchedaPericoloRow() = cmdHelper.Filter(dsForUpdate.relVRSchedaPericolo)
                    If rowsInsertUpdate IsNot Nothing AndAlso rowsInsertUpdate.Length > 0 Then
                        Dim bHasChilds As Boolean =
                             command.ChildTables.Contains("docFTVRScheda") Or
                             command.ChildTables.Contains("norPericolo")

                        ' Each child data object is created at most once per Update call and
                        ' reused if it is needed again.
                        Dim cFactoryDocFTVRScheda As IDataObject(Of DataSet) = Nothing
                        Dim cFactoryNorPericolo As IDataObject(Of DataSet) = Nothing
                        ' TOTAL counts every selected row, including rows with no changes, so it
                        ' can be larger than the later UPDATE count.
                        returnValue.AppendFormat("TOTAL.{0}={1};", Table, rowsInsertUpdate.Length)
                        '----------------------------------------------------------------------------------------------
                        If rowsInsertUpdate.Length = 1 Then
                            Dim currentParentRow As dsCEMFU.relVRSchedaPericoloRow = rowsInsertUpdate(0)

                            If bHasChilds Then
                                ' The child update runs before this row is written, with an Item
                                ' key equal to the row's GUID_norPericolo.
                                If command.ChildTables.Contains("norPericolo") Then
                                    If cFactoryNorPericolo Is Nothing Then
                                        cFactoryNorPericolo = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                    End If
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(
                                        command.Name & ".norPericolo", "norPericolo", currentParentRow.GUID_norPericolo)
                                    cmdChild.KeyType = enKeyType.Item
                                    cFactoryNorPericolo.Update(ds, cmdChild)
                                End If
                                ' The docFTVRScheda child is keyed by the row's GUIDP_VRScheda.
                                If command.ChildTables.Contains("docFTVRScheda") Then
                                    If cFactoryDocFTVRScheda Is Nothing Then
                                        cFactoryDocFTVRScheda = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                    End If
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(
                                        command.Name & ".docFTVRScheda", "docFTVRScheda", currentParentRow.GUIDP_VRScheda)
                                    cmdChild.KeyType = enKeyType.Item
                                    cFactoryDocFTVRScheda.Update(ds, cmdChild)
                                End If
                            End If

                            ' An unchanged row is not sent to the database, and no UPDATE entry is
                            ' added to the result.
                            If currentParentRow.RowState <> DataRowState.Unchanged Then
                                Using taAdapter As New dsCEMFUTableAdapters.relVRSchedaPericoloTableAdapter
                                    ' The adapter returns the number of rows it affected. That
                                    ' number becomes the UPDATE count.
                                    returnTotal = taAdapter.Update(currentParentRow)
                                End Using
                                returnValue.AppendFormat("UPDATE.{0}={1};", Table, returnTotal)
                            End If
                            '----------------------------------------------------------------------------------------------
                        Else
                            '----------------------------------------------------------------------------------------------
                            Dim varValues_docFTVRScheda As StringBuilder = Nothing
                            Dim varValues_norPericolo As StringBuilder = Nothing

                            ' Keys are gathered only when some child table was requested.
                            ' Otherwise both builders stay Nothing and no child update happens.
                            If bHasChilds Then
                                For Each currentParentRow As dsCEMFU.relVRSchedaPericoloRow In rowsInsertUpdate
                                    If command.ChildTables.Contains("docFTVRScheda") Then
                                        If varValues_docFTVRScheda Is Nothing Then
                                            varValues_docFTVRScheda = New StringBuilder(currentParentRow.GUIDP_VRScheda.ToString)
                                        Else
                                            varValues_docFTVRScheda.Append(";")
                                            varValues_docFTVRScheda.Append(currentParentRow.GUIDP_VRScheda.ToString)
                                        End If
                                    End If
                                    If command.ChildTables.Contains("norPericolo") Then
                                        If varValues_norPericolo Is Nothing Then
                                            varValues_norPericolo = New StringBuilder(currentParentRow.GUID_norPericolo.ToString)
                                        Else
                                            varValues_norPericolo.Append(";")
                                            varValues_norPericolo.Append(currentParentRow.GUID_norPericolo.ToString)
                                        End If
                                    End If
                                Next
                            End If
                            '----------------------------------------------------------------------------------------------
                            If varValues_norPericolo IsNot Nothing Then
                                If cFactoryNorPericolo Is Nothing Then
                                    cFactoryNorPericolo = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                End If
                                Dim cmdChild As DataObjectCommand = command.GetCopy(
                                    command.Name & ".norPericolo", "norPericolo", varValues_norPericolo.ToString)
                                cmdChild.KeyType = enKeyType.ItemList
                                cFactoryNorPericolo.Update(ds, cmdChild)
                            End If
                            '----------------------------------------------------------------------------------------------
                            If varValues_docFTVRScheda IsNot Nothing Then
                                If cFactoryDocFTVRScheda Is Nothing Then
                                    cFactoryDocFTVRScheda = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                End If
                                Dim cmdChild As DataObjectCommand = command.GetCopy(
                                    command.Name & ".docFTVRScheda", "docFTVRScheda", varValues_docFTVRScheda.ToString)
                                cmdChild.KeyType = enKeyType.ItemList
                                cFactoryDocFTVRScheda.Update(ds, cmdChild)
                            End If

                            '----------------------------------------------------------------------------------------------
                            Dim currentRows As dsCEMFU.relVRSchedaPericoloRow() = cmdHelper.Filter(dsForUpdate.relVRSchedaPericolo, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
                            If currentRows IsNot Nothing AndAlso currentRows.Length > 0 Then
                                Using taAdapter As New dsCEMFUTableAdapters.relVRSchedaPericoloTableAdapter
                                    returnTotal = taAdapter.Update(currentRows)
                                End Using
                                returnValue.AppendFormat("UPDATE.{0}={1};", Table, returnTotal)
                            End If

                        End If
                    End If
                    '----------------------------------------------------------------------------------------------
                    Dim currentDeleted() As dsCEMFU.relVRSchedaPericoloRow =
                        dsForUpdate.relVRSchedaPericolo.Select(String.Empty, String.Empty, DataViewRowState.Deleted)
                    ' Deleted rows are taken from the whole table with no key filter and no sort.
                    ' They are written even when the keyed selection above found no rows.
                    If currentDeleted IsNot Nothing AndAlso currentDeleted.Length > 0 Then
                        ' A second TOTAL entry is added for deletions, followed by a DELETE entry
                        ' with the count the adapter reports.
                        returnValue.AppendFormat("TOTAL.{0}={1};", Table, currentDeleted.Length)
                        Using currentAdapter As New dsCEMFUTableAdapters.relVRSchedaPericoloTableAdapter
                            returnTotal = currentAdapter.Update(currentDeleted)
                        End Using
                        returnValue.AppendFormat("DELETE.{0}={1};", Table, returnTotal)
                    End If

                Catch ex As DBConcurrencyException
                    ' The exception is not rethrown. The caller learns of the failure through
                    ' LastException, the Aborted state and the "!" text in ReturnValue, and ds is
                    ' still returned.
                    returnValue.Append("!")
                    returnValue.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As Exception
                    ' Any other exception is handled the same way as a concurrency failure.
                    returnValue.Append("!")
                    returnValue.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' Closing the brace in Finally makes ReturnValue well-formed after both
                    ' success and failure.
                    returnValue.Append("}")
                    command.ReturnValue = returnValue.ToString
                End Try
            End Using
        End If

        ' Runs whether or not BeforeUpdate allowed the update, and also after an aborted update.
        DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function

    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        Return Nothing
    End Function


#End Region

    ''' <summary>
    ''' Returns the same list on every read. It is created on the first read with an initial
    ''' capacity of 10.
    ''' </summary>
    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' Holds the factory used to create the norPericolo and docFTVRScheda data objects during Fill
    ''' and Update.
    ''' </summary>
    Public Property FactoryParent As DataObjectFactory Implements IDataObject.FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    '----------------------------------------------------- Properties
#Region "Properties"
    Private sDataObjectTable As String = String.Empty
    ''' <summary>
    ''' Name used in the ReturnValue entries. A null or empty value reads back as
    ''' "relVRSchedaPericolo", so setting it to empty restores the default.
    ''' </summary>
    Public Overloads Property Table As String Implements IDataObject.Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then sDataObjectTable = "relVRSchedaPericolo"
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property
#End Region

#Region "Command helper"
    ''' <summary>
    ''' Builds a DataTable.Select filter from the helper's key type and stores the matching rows in
    ''' e.Rows.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of dsCEMFU.relVRSchedaPericoloRow, dsCEMFU.relVRSchedaPericoloDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of dsCEMFU.relVRSchedaPericoloRow, dsCEMFU.relVRSchedaPericoloDataTable))
        Dim sWhere As String = String.Empty
        Select Case sender.KeyType
            Case enKeyType.Item
                ' An Item key selects by GUID_norPericolo and a Parent key selects by
                ' GUIDP_VRScheda. The list cases use the same two columns.
                sWhere = String.Format(" GUID_norPericolo = '{0}' ", sender.SingleRecord)
            Case enKeyType.Parent
                sWhere = String.Format(" GUIDP_VRScheda = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                ' A row matches when its GUID text appears anywhere inside the joined key string.
                ' For example, "g1;g2" selects rows whose GUID_norPericolo is g1 or g2.
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUID_norPericolo,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                ' Same substring test as ItemList, applied to GUIDP_VRScheda.
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_VRScheda,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                ' An empty filter makes Select return every row in the requested state.
                sWhere = String.Empty
        End Select

        ' A State of 0 means no row state was requested. Select without a state argument then
        ' returns current rows, so deleted rows are left out.
        If e.State = 0 Then
            e.Rows = DirectCast(e.Table.Select(sWhere, e.Order), dsCEMFU.relVRSchedaPericoloRow())
        Else
            ' An explicit state, such as ModifiedCurrent Or Added in Update, restricts the result
            ' to rows in those states.
            e.Rows = DirectCast(e.Table.Select(sWhere, e.Order, e.State), dsCEMFU.relVRSchedaPericoloRow())
        End If
    End Sub

#End Region

End Class
