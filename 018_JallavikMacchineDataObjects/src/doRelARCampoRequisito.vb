' Loads and saves rows of the relARCampoRequisito table through its generated table adapter, and
' on request passes the same operation on to the Requisito and docFTVRSchedaARCampo data objects
' obtained from the factory. Fill and Update each build a DataObjectCommandHelper whose filter
' callback, cmdhelper_Filter, turns the command's key type and key values into a DataTable.Select
' expression, so the rows used for child loading or saving are the ones that match the command
' key. Child commands are copies of the incoming command with a dotted name, the child table name
' and a key taken from the selected rows: a single key for one row, a semicolon-joined list
' otherwise. Both methods run between the DataObjectHelper before and after hooks.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets
Imports System.Data
Imports System.ComponentModel
Imports System.Linq

<Jallavik.DataObjects.Library.DataObjectAttribute("cemfu.sqlclient", "relARCampoRequisito")> _
Public Class doRelARCampoRequisito
    Implements Interfaces.IDataObject(Of DataSet)
    'IDataObject INTERFACE
    Private lisCompanions As List(Of Interfaces.IDataObjectCompanion) = Nothing
    ''' <summary>
    ''' Set through FactoryParent. Fill and Update dereference it whenever child tables are
    ''' requested, so it must be assigned before such a command arrives.
    ''' </summary>
    Private cFactoryParent As DataObjectFactory = Nothing
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Fill
        ' When BeforeFill returns False the load and child loading are skipped, but AfterFill
        ' still runs and the dataset is returned as passed.
        If DataObjectHelper.BeforeFill(Me, ds, command) Then
            ' cmdhelper_Filter is passed as the filter callback, so every later cmdhelper.Filter
            ' call selects rows by the key rules defined there. The helper is disposed when the
            ' Using block ends.
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.relARCampoRequisitoRow, cemfuDataSet.relARCampoRequisitoDataTable)(command, AddressOf cmdhelper_Filter)
                ' TryCast yields Nothing for any dataset that is not a cemfuDataSet, and every
                ' later access to cDs.relARCampoRequisito relies on the cast having succeeded.
                Dim cDs As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)
                Dim lCount As Integer = 0

                Using cAdapter As New cemfuDataSetTableAdapters.relARCampoRequisitoTableAdapter
                    ' Chooses the adapter query for key-based loads. It defaults to Parent1 and is
                    ' replaced by the Parent entry of the default load parameters; for example,
                    ' Configuration("Parent") = "Parent2" sends an Item or Parent key to
                    ' FillByParent2.
                    Dim sWichParent As String = "Parent1"
                    If (Not command.LoadParameters(String.Empty) Is Nothing) Then
                        Dim oConf As Object = command.LoadParameters(String.Empty).Configuration("Parent")
                        ' These load parameters decide whether existing rows are cleared before
                        ' the fill and how incoming rows are merged with rows already in the
                        ' table.
                        cAdapter.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        cAdapter.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                        If oConf IsNot Nothing Then sWichParent = oConf.ToString()
                    End If
                    ' Item and Parent pass the single key to the chosen ByParent query, and the
                    ' two list key types pass the semicolon-separated key list. "Parent1;Parent2",
                    ' any other configured value and any other key type all load the whole table.
                    Select Case cmdhelper.KeyType
                        Case enKeyType.Item, enKeyType.Parent
                            If sWichParent = "Parent1" Then
                                lCount = cAdapter.FillByParent1(cDs.relARCampoRequisito, cmdhelper.SingleRecord)
                            ElseIf sWichParent = "Parent2" Then
                                lCount = cAdapter.FillByParent2(cDs.relARCampoRequisito, cmdhelper.SingleRecord)
                            ElseIf sWichParent = "Parent1;Parent2" Then
                                lCount = cAdapter.Fill(cDs.relARCampoRequisito)
                            Else
                                lCount = cAdapter.Fill(cDs.relARCampoRequisito)
                            End If
                        Case enKeyType.ParentList, enKeyType.ItemList
                            If sWichParent = "Parent1" Then
                                lCount = cAdapter.FillByParent1List(cDs.relARCampoRequisito, cmdhelper.MultipleRecords, ";")
                            ElseIf sWichParent = "Parent2" Then
                                lCount = cAdapter.FillByParent2List(cDs.relARCampoRequisito, cmdhelper.MultipleRecords, ";")
                            ElseIf sWichParent = "Parent1;Parent2" Then
                                lCount = cAdapter.Fill(cDs.relARCampoRequisito)
                            Else
                                lCount = cAdapter.Fill(cDs.relARCampoRequisito)
                            End If
                        Case Else
                            lCount = cAdapter.Fill(cDs.relARCampoRequisito)
                    End Select
                End Using

                ' Child tables are considered only when this fill returned at least one row. A
                ' fill that returns zero rows skips child loading, even if matching rows were
                ' already in the table.
                If lCount > 0 Then
                    Dim bRequestRequisito As Boolean = command.ChildTables.Contains("Requisito")
                    Dim bRequestdocFTVRSchedaARCampo As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                    If bRequestRequisito Or bRequestdocFTVRSchedaARCampo Then
                        ' Rows are reselected from the in-memory table through cmdhelper_Filter
                        ' rather than taken from the adapter result. When ClearBeforeFill is off,
                        ' matching rows loaded by earlier fills also contribute child keys.
                        Dim relARCampoRequisitoRows As cemfuDataSet.relARCampoRequisitoRow() = cmdhelper.Filter(cDs.relARCampoRequisito)
                        If Not relARCampoRequisitoRows Is Nothing AndAlso relARCampoRequisitoRows.Length > 0 Then
                            'Fill Singole.
                            If relARCampoRequisitoRows.Length = 1 Then
                                'Gestione ottimizzata per i riempimenti con una sola riga. Normalmente è quello che succede se fatta la ricerca per chiave.
                                Dim drtable1 As cemfuDataSet.relARCampoRequisitoRow = relARCampoRequisitoRows(0)
                                ' With one row, each requested child gets an Item command keyed by
                                ' that row's value and fills the same dataset, so child rows end
                                ' up next to this table's rows.
                                If bRequestRequisito Then
                                    Dim cBo1 As Interfaces.IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                    Dim sRequest1 As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".Requisito"), "Requisito", drtable1.GUID_Requisito)
                                    sRequest1.KeyType = enKeyType.Item
                                    cBo1.Fill(ds, sRequest1)
                                End If
                                If bRequestdocFTVRSchedaARCampo Then
                                    Dim cBo2 As Interfaces.IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    ' docFTVRSchedaARCampo is keyed by the row's GUIDP_ARCampo,
                                    ' while Requisito above uses GUID_Requisito.
                                    Dim sRequest2 As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", drtable1.GUIDP_ARCampo)
                                    sRequest2.KeyType = enKeyType.Item
                                    cBo2.Fill(ds, sRequest2)
                                End If
                            Else
                                'Carica tutti i valori da filtrare in liste separate e crea i comandi di caricamento
                                Dim sV_GUID_RequisitoList As System.Text.StringBuilder = Nothing
                                Dim sV_GUIDP_ARCampoList As System.Text.StringBuilder = Nothing
                                ' Keys are joined in row order with ';' and duplicates are kept.
                                ' Rows whose GUID_Requisito values are A, B, A give the list
                                ' "A;B;A", which is sent as one ItemList command.
                                For Each drtable1 As cemfuDataSet.relARCampoRequisitoRow In relARCampoRequisitoRows
                                    If bRequestdocFTVRSchedaARCampo Then
                                        If sV_GUIDP_ARCampoList Is Nothing Then
                                            sV_GUIDP_ARCampoList = New System.Text.StringBuilder(drtable1.GUIDP_ARCampo.ToString())
                                        Else
                                            sV_GUIDP_ARCampoList.Append(";")
                                            sV_GUIDP_ARCampoList.Append(drtable1.GUIDP_ARCampo)
                                        End If
                                    End If
                                    If bRequestRequisito Then
                                        If sV_GUID_RequisitoList Is Nothing Then
                                            sV_GUID_RequisitoList = New System.Text.StringBuilder(drtable1.GUID_Requisito.ToString())
                                        Else
                                            sV_GUID_RequisitoList.Append(";")
                                            sV_GUID_RequisitoList.Append(drtable1.GUID_Requisito)
                                        End If
                                    End If
                                Next
                                ' Each child object is created once and called once with the whole
                                ' list rather than once per row. A list stays Nothing when its
                                ' child table was not requested, so no command is built for it.
                                If Not sV_GUID_RequisitoList Is Nothing Then
                                    Dim cBo1 As Interfaces.IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                    Dim sRequest1 As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".Requisito"), "Requisito", sV_GUID_RequisitoList.ToString())
                                    sRequest1.KeyType = enKeyType.ItemList
                                    cBo1.Fill(ds, sRequest1)
                                End If
                                If Not sV_GUIDP_ARCampoList Is Nothing Then
                                    Dim cBo2 As Interfaces.IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    Dim sRequest2 As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", sV_GUIDP_ARCampoList.ToString())
                                    sRequest2.KeyType = enKeyType.ItemList
                                    cBo2.Fill(ds, sRequest2)
                                End If
                            End If
                        End If
                    End If

                End If
            End Using

        End If
        ' AfterFill runs whether or not BeforeFill allowed the load.
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Update
        ' When BeforeUpdate returns False nothing is written, no log is stored, and AfterUpdate
        ' still runs.
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.relARCampoRequisitoRow, cemfuDataSet.relARCampoRequisitoDataTable)(command, AddressOf cmdhelper_Filter)
                Dim cDs As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)
                Dim lCount As Integer = 0
                ' Log stored in command.ReturnValue. Two modified rows give
                ' {TOTAL.relARCampoRequisito=2;UPDATE.relARCampoRequisito=2;}, and a failure
                ' appends ! and the exception message before the closing brace.
                Dim sSqlLog As New System.Text.StringBuilder("{")
                Try
                    ' The rows matching the command key decide which child keys are passed on and
                    ' which inserts and updates are sent. When none match, only the delete step
                    ' below runs.
                    Dim rowsRelARCampoRequisito As cemfuDataSet.relARCampoRequisitoRow() = cmdhelper.Filter(cDs.relARCampoRequisito)
                    If Not rowsRelARCampoRequisito Is Nothing AndAlso rowsRelARCampoRequisito.Length > 0 Then
                        Dim bRequestRequisito As Boolean = command.ChildTables.Contains("Requisito")
                        Dim bRequestdocFTVRSchedaARCampo As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                        Dim cBo1 As Interfaces.IDataObject(Of DataSet) = Nothing
                        Dim cBo2 As Interfaces.IDataObject(Of DataSet) = Nothing
                        sSqlLog.AppendFormat("TOTAL.{0}={1};", Me.Table, rowsRelARCampoRequisito.Length)

                        'Gestione Ottimizzata nel caso di singolo update.
                        If rowsRelARCampoRequisito.Length = 1 Then
                            Dim row1 As cemfuDataSet.relARCampoRequisitoRow = rowsRelARCampoRequisito(0)
                            If bRequestRequisito Then
                                If cBo1 Is Nothing Then cBo1 = Me.FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                Dim sSubCommand As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".Requisito"), "Requisito", row1.GUID_Requisito)
                                sSubCommand.KeyType = enKeyType.Item
                                cBo1.Update(ds, sSubCommand)
                            End If
                            If bRequestdocFTVRSchedaARCampo Then
                                If cBo2 Is Nothing Then cBo2 = Me.FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                Dim sSubCommand As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", row1.GUIDP_ARCampo)
                                sSubCommand.KeyType = enKeyType.Item
                                cBo2.Update(ds, sSubCommand)
                            End If
                            ' Any non-Unchanged state, including Added, is sent. The adapter
                            ' chooses insert or update from the row state.
                            If row1.RowState <> DataRowState.Unchanged Then
                                Using cAdapter As New cemfuDataSetTableAdapters.relARCampoRequisitoTableAdapter
                                    lCount = cAdapter.Update(row1)
                                End Using
                                sSqlLog.AppendFormat("UPDATE.{0}={1};", Me.Table, lCount)
                            End If
                        Else
                            Dim sV_GUID_RequisitoList As System.Text.StringBuilder = Nothing
                            Dim sV_GUIDP_ARCampoList As System.Text.StringBuilder = Nothing
                            ' Child key lists are built the same way as in Fill: semicolon-joined
                            ' in row order, duplicates kept, and only for requested child tables.
                            If bRequestRequisito Or bRequestdocFTVRSchedaARCampo Then
                                For Each rOwner As cemfuDataSet.relARCampoRequisitoRow In rowsRelARCampoRequisito
                                    If bRequestdocFTVRSchedaARCampo Then
                                        If sV_GUIDP_ARCampoList Is Nothing Then
                                            sV_GUIDP_ARCampoList = New System.Text.StringBuilder(rOwner.GUIDP_ARCampo.ToString)
                                        Else
                                            sV_GUIDP_ARCampoList.Append(";")
                                            sV_GUIDP_ARCampoList.Append(rOwner.GUIDP_ARCampo.ToString)
                                        End If
                                    End If
                                    If bRequestRequisito Then
                                        If sV_GUID_RequisitoList Is Nothing Then
                                            sV_GUID_RequisitoList = New System.Text.StringBuilder(rOwner.GUID_Requisito.ToString)
                                        Else
                                            sV_GUID_RequisitoList.Append(";")
                                            sV_GUID_RequisitoList.Append(rOwner.GUID_Requisito.ToString)
                                        End If
                                    End If
                                Next
                            End If
                            If sV_GUID_RequisitoList IsNot Nothing Then
                                If cBo1 Is Nothing Then cBo1 = Me.FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                Dim sSubCommand As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".Requisito"), "Requisito", sV_GUID_RequisitoList.ToString)
                                sSubCommand.KeyType = enKeyType.ItemList
                                ' Children are updated before this table's own inserts and
                                ' updates, in the same order as the single-row path.
                                cBo1.Update(ds, sSubCommand)
                            End If
                            If sV_GUIDP_ARCampoList IsNot Nothing Then
                                If cBo2 Is Nothing Then cBo2 = Me.FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                Dim sSubCommand As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaARCampo"), "docFTVRSchedaARCampo", sV_GUIDP_ARCampoList.ToString)
                                sSubCommand.KeyType = enKeyType.ItemList
                                cBo2.Update(ds, sSubCommand)
                            End If

                            'Gestione Ottimizzata degli Update su più righe (Schedule Record)
                            Dim rowsInsertUpdate As cemfuDataSet.relARCampoRequisitoRow() = cmdhelper.Filter(cDs.relARCampoRequisito, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If Not rowsInsertUpdate Is Nothing AndAlso rowsInsertUpdate.Length > 0 Then
                                Using cAdapter As New cemfuDataSetTableAdapters.relARCampoRequisitoTableAdapter
                                    lCount = cAdapter.Update(rowsInsertUpdate)
                                End Using
                                ' lCount is the number of rows the adapter reports as affected,
                                ' which can differ from the TOTAL figure logged earlier.
                                sSqlLog.AppendFormat("UPDATE.{0}={1};", Me.Table, lCount)
                            End If
                        End If
                    End If

                    'GESTIONE DELETE
                    Dim rowsDelete As cemfuDataSet.relARCampoRequisitoRow() = DirectCast(cDs.relARCampoRequisito.Select(String.Empty, String.Empty, DataViewRowState.Deleted), cemfuDataSet.relARCampoRequisitoRow())
                    If Not rowsDelete Is Nothing AndAlso rowsDelete.Length > 0 Then
                        ' The log gets a second TOTAL entry with the delete count, followed by the
                        ' DELETE count the adapter reports.
                        sSqlLog.AppendFormat("TOTAL.{0}={1};", Me.Table, rowsDelete.Length)
                        Using cAdapter As New cemfuDataSetTableAdapters.relARCampoRequisitoTableAdapter
                            lCount = cAdapter.Update(rowsDelete)
                        End Using
                        sSqlLog.AppendFormat("DELETE.{0}={1};", Me.Table, lCount)
                    End If
                Catch dbex As DBConcurrencyException
                    sSqlLog.Append("!")
                    sSqlLog.Append(dbex.Message)
                    command.LastException = dbex
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As Exception
                    sSqlLog.Append("!")
                    sSqlLog.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' The Finally block closes the log and stores it, so ReturnValue is set on
                    ' both success and failure.
                    sSqlLog.Append("}")
                    command.ReturnValue = sSqlLog.ToString
                End Try
            End Using
        End If
        ' AfterUpdate runs whether or not BeforeUpdate allowed the update.
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function

    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute

        ' Execute calls none of the DataObjectHelper hooks and returns Nothing instead of a
        ' dataset.
        Return Nothing
    End Function
    Public ReadOnly Property Companions As List(Of Interfaces.IDataObjectCompanion) Implements Interfaces.IDataObject(Of DataSet).Companions
        Get
            If lisCompanions Is Nothing Then lisCompanions = New List(Of Interfaces.IDataObjectCompanion)(10)
            Return lisCompanions
        End Get
    End Property
    Public Property FactoryParent As DataObjectFactory Implements Interfaces.IDataObject(Of DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property
    Private sDataObjectTable As String = String.Empty
    Public Property Table As String Implements Interfaces.IDataObject(Of DataSet).Table
        Get
            ' Assigning Nothing or an empty string makes the next read fall back to the default
            ' name. This value also forms the keys in the Update log.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "relARCampoRequisito"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property
    'METODI PRIVATI
    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.relARCampoRequisitoRow, cemfuDataSet.relARCampoRequisitoDataTable), ByVal e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.relARCampoRequisitoRow, cemfuDataSet.relARCampoRequisitoDataTable))
        Dim sFilter As String = String.Empty
        Select Case sender.KeyType
            Case enKeyType.Item
                ' Item matches on GUID_Requisito and Parent matches on GUIDP_ARCampo. The
                ' same key value therefore selects different rows depending on the key type.
                sFilter = String.Format(" GUID_Requisito = '{0}' ", sender.SingleRecord)
            Case enKeyType.Parent
                sFilter = String.Format(" GUIDP_ARCampo = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                ' List keys match by substring containment. With MultipleRecords "A;B", a row
                ' whose GUID_Requisito string is A produces 'A;B' LIKE '%A%', which is true.
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID_Requisito,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_ARCampo,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                ' Any other key type uses an empty filter, which selects every row.
                sFilter = String.Empty
        End Select
        ' None means no state restriction was given, so the default Select overload is used.
        ' Otherwise the state mask in e.State limits the rows returned.
        If e.State = DataViewRowState.None Then
            e.Rows = DirectCast(e.Table.Select(sFilter, e.Order), cemfuDataSet.relARCampoRequisitoRow())
        Else
            e.Rows = DirectCast(e.Table.Select(sFilter, e.Order, e.State), cemfuDataSet.relARCampoRequisitoRow())
        End If
    End Sub

End Class
