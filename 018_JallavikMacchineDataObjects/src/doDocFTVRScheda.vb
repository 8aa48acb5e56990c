' Loads, saves and indexes rows of the docFTVRScheda table inside a typed cemfuDataSet. Requested
' child tables (docFTVRSchedaAR, relVRSchedaPericolo, relVRSchedaRequisito) are handled by child
' data objects obtained from FactoryParent. Fill and Update choose rows through a
' DataObjectCommandHelper, whose Filter calls back into cmdhelper_Filter. The GUIDs of the chosen
' rows are then passed down in copied commands, as a single Parent key or as a semicolon-joined
' ParentList. Execute sends only the "fillindex" command to FillIndex, which reads GUID pairs
' straight from SQL Server. FillIndex gives each row a new GUID in a shared clIndexDataset, queues
' delete statements and descends into the same children, so FactoryParent must be set before any
' cascading call.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets

Imports System.Data.SqlClient
Imports Jallavik.Framework.App
Imports System.Text
<DataObject("cemfu.sqlclient", "docFTVRScheda")> _
Public Class doDocFTVRScheda
    Implements Interfaces.IDataObject(Of DataSet)

#Region "Public Methods"

    ''' <summary>
    ''' The work runs only when BeforeFill returns True, but AfterFill runs in every case, and the
    ''' same ds instance is returned. ds must actually be a cemfuDataSet, because the TryCast below
    ''' yields Nothing otherwise and the typed table is read through it.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Fill
        If DataObjectHelper.BeforeFill(Me, ds, command) Then
            ' The helper turns the command key into KeyType, SingleRecord and MultipleRecords. Its
            ' Filter method uses cmdhelper_Filter to pick matching rows from the in-memory table.
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.docFTVRSchedaRow, cemfuDataSet.docFTVRSchedaDataTable)(command, AddressOf cmdhelper_Filter)
                Dim cds As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim rows As Integer = 0
                Using ta As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter()
                    ' Adapter defaults are changed only when the command carries load parameters.
                    ' FillIndex sets ClearBeforeFill to False on the child commands it builds, so
                    ' their rows add to what is already loaded instead of replacing it.
                    If command.LoadParameters() IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters().ClearBeforeFill
                        ta.GetAdapter().FillLoadOption = command.LoadParameters().FillLoadOption
                    End If
                    ' The key type picks the adapter query. The list variants receive the joined
                    ' key string with ";" as separator, and any other key type loads the whole
                    ' table.
                    Select Case cmdhelper.KeyType
                        Case enKeyType.Item
                            rows = ta.FillByItem(cds.docFTVRScheda, cmdhelper.SingleRecord)
                        Case enKeyType.Parent
                            rows = ta.FillByParent(cds.docFTVRScheda, cmdhelper.SingleRecord)
                        Case enKeyType.ItemList
                            rows = ta.FillByItemList(cds.docFTVRScheda, cmdhelper.MultipleRecords, ";")
                        Case enKeyType.ParentList
                            rows = ta.FillByParentList(cds.docFTVRScheda, cmdhelper.MultipleRecords, ";")
                        Case Else
                            rows = ta.Fill(cds.docFTVRScheda)
                    End Select
                End Using

                ' rows is the count the adapter returned, so when the query matched nothing no
                ' child data object is created at all.
                If rows > 0 Then
                    'lettura tabelle collegate
                    Dim haveArt16 As Boolean = command.ChildTables.Contains("docFTVRSchedaAR")
                    Dim haveRelPericolo As Boolean = command.ChildTables.Contains("relVRSchedaPericolo")
                    Dim haveRelRequisito As Boolean = command.ChildTables.Contains("relVRSchedaRequisito")

                    ' Each flag comes from the requested child tables and drives exactly one child
                    ' data object. A table not named in ChildTables is never touched.
                    If (haveArt16 Or haveRelPericolo Or haveRelRequisito) Then
                        ' Filter reselects, from the in-memory table, the rows matching the same
                        ' key. Rows left over from an earlier non-clearing fill that do not match
                        ' the key are therefore not cascaded. With no key the filter is empty and
                        ' every row is selected.
                        Dim rowsselected() As cemfuDataSet.docFTVRSchedaRow = cmdhelper.Filter(cds.docFTVRScheda)
                        If rowsselected IsNot Nothing AndAlso rowsselected.Length > 0 Then
                            ' One sheet gives a single Parent command. Several sheets give one
                            ' ParentList command with the joined list.
                            If rowsselected.Length = 1 Then
                                'record singolo
                                Dim row As cemfuDataSet.docFTVRSchedaRow = rowsselected(0)
                                If haveArt16 Then
                                    Dim childCmd As DataObjectCommand
                                    ' A new child data object is created by table name through the
                                    ' factory for each requested child.
                                    Dim doChild As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaAR", True, False)
                                    ' The copy is named after the parent command plus the child
                                    ' table, for example "Load.docFTVRSchedaAR" when the parent
                                    ' command is "Load". It is keyed on this row's GUID and
                                    ' limited to the one child table.
                                    childCmd = command.GetCopy(command.Name & ".docFTVRSchedaAR", "docFTVRSchedaAR", row.GUID)
                                    ' Parent key type makes the child match its rows on their
                                    ' parent column instead of their own GUID.
                                    childCmd.KeyType = enKeyType.Parent
                                    doChild.Fill(ds, childCmd)
                                End If
                                If haveRelPericolo Then
                                    Dim childCmd As DataObjectCommand
                                    Dim doChild As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relVRSchedaPericolo", True, False)
                                    childCmd = command.GetCopy(command.Name & ".relVRSchedaPericolo", "relVRSchedaPericolo", row.GUID)
                                    childCmd.KeyType = enKeyType.Parent
                                    doChild.Fill(ds, childCmd)
                                End If
                                If haveRelRequisito Then
                                    Dim childCmd As DataObjectCommand
                                    Dim doChild As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relVRSchedaRequisito", True, False)
                                    childCmd = command.GetCopy(command.Name & ".relVRSchedaRequisito", "relVRSchedaRequisito", row.GUID)
                                    childCmd.KeyType = enKeyType.Parent
                                    doChild.Fill(ds, childCmd)
                                End If
                            Else
                                '2019.08.28: gestione di letture root a gruppi: nella versione precedente il comando figlio veniva ripetuto n volte
                                '      Adesso faccio la sola join dei parent ID e poi filtro per ottenere il cmd da passare al figlio
                                Dim sbParents As StringBuilder = Nothing
                                ' The separator is appended only before the second and later
                                ' GUIDs. Three selected rows A, B and C yield "A;B;C", which the
                                ' child splits on ";".
                                For Each row As cemfuDataSet.docFTVRSchedaRow In rowsselected
                                    If sbParents Is Nothing Then
                                        sbParents = New StringBuilder(row.GUID.ToString)
                                    Else
                                        sbParents.Append(";")
                                        sbParents.Append(row.GUID.ToString)
                                    End If
                                Next

                                If sbParents IsNot Nothing Then
                                    If haveArt16 Then
                                        Dim childCmd As DataObjectCommand
                                        Dim doChild As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaAR", True, False)
                                        childCmd = command.GetCopy(command.Name & ".docFTVRSchedaAR", "docFTVRSchedaAR", sbParents.ToString)
                                        ' ParentList lets the child load the rows of every
                                        ' selected sheet in one call instead of one call per
                                        ' sheet.
                                        childCmd.KeyType = enKeyType.ParentList
                                        doChild.Fill(ds, childCmd)
                                    End If
                                    If haveRelPericolo Then
                                        Dim childCmd As DataObjectCommand
                                        Dim doChild As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relVRSchedaPericolo", True, False)
                                        childCmd = command.GetCopy(command.Name & ".relVRSchedaPericolo", "relVRSchedaPericolo", sbParents.ToString)
                                        childCmd.KeyType = enKeyType.ParentList
                                        doChild.Fill(ds, childCmd)
                                    End If
                                    If haveRelRequisito Then
                                        Dim childCmd As DataObjectCommand
                                        Dim doChild As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relVRSchedaRequisito", True, False)
                                        childCmd = command.GetCopy(command.Name & ".relVRSchedaRequisito", "relVRSchedaRequisito", sbParents.ToString)
                                        childCmd.KeyType = enKeyType.ParentList
                                        doChild.Fill(ds, childCmd)
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
                'fine lettura tabelle collegate

            End Using
        End If
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function
    ''' <summary>
    ''' The selected rows of this table are saved first, then their children, and deleted rows of
    ''' this table are pushed last. Like Fill, the work is gated by BeforeUpdate, while AfterUpdate
    ''' always runs.
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.docFTVRSchedaRow, cemfuDataSet.docFTVRSchedaDataTable)(command, AddressOf cmdhelper_Filter)
                Dim cds As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim rows As Integer = 0
                ' sb builds the summary stored in command.ReturnValue. Two modified sheets give
                ' "{TOTAL.docFTVRScheda=2;UPDATE.docFTVRScheda=2;}", and an error adds "!" plus
                ' the message before the closing brace.
                Dim sb As New StringBuilder("{")
                Try
                    'Gestione degli aggiornamenti/inserimenti
                    Dim updatedrows() As cemfuDataSet.docFTVRSchedaRow = cmdhelper.Filter(cds.docFTVRScheda)
                    If updatedrows IsNot Nothing AndAlso updatedrows.Length > 0 Then
                        Dim haveArt16 As Boolean = command.ChildTables.Contains("docFTVRSchedaAR")
                        Dim haveRelPericolo As Boolean = command.ChildTables.Contains("relVRSchedaPericolo")
                        Dim haveRelRequisito As Boolean = command.ChildTables.Contains("relVRSchedaRequisito")
                        ' Child data objects are created lazily on first use and reused for the
                        ' rest of this call.
                        Dim doArt16 As Interfaces.IDataObject(Of DataSet) = Nothing
                        Dim doRelPericolo As Interfaces.IDataObject(Of DataSet) = Nothing
                        Dim doRelRequisito As Interfaces.IDataObject(Of DataSet) = Nothing

                        ' Table normally yields "docFTVRScheda", so summary keys read like
                        ' TOTAL.docFTVRScheda.
                        sb.AppendFormat("TOTAL.{0}={1};", Table, updatedrows.Length)
                        If updatedrows.Length = 1 Then
                            'record singolo
                            Dim row As cemfuDataSet.docFTVRSchedaRow = updatedrows(0)
                            ' An unchanged single row is not sent and gets no UPDATE entry. Its
                            ' children are still processed, since their own rows may have changed.
                            If row.RowState <> DataRowState.Unchanged Then
                                Using ta As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter()
                                    rows = ta.Update(row)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, rows)
                            End If

                            ' Children are updated only after the parent row has been written, so
                            ' a newly added sheet is already stored when its child rows are sent.
                            If haveRelPericolo Then
                                If doRelPericolo Is Nothing Then doRelPericolo = FactoryParent.Create(Of DataSet)("relVRSchedaPericolo", True, False)
                                Dim cmdChild As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".relVRSchedaPericolo"), "relVRSchedaPericolo", row.GUID)
                                cmdChild.KeyType = enKeyType.Parent
                                doRelPericolo.Update(ds, cmdChild)
                            End If
                            If haveRelRequisito Then
                                If doRelRequisito Is Nothing Then doRelRequisito = FactoryParent.Create(Of DataSet)("relVRSchedaRequisito", True, False)
                                Dim cmdChild As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".relVRSchedaRequisito"), "relVRSchedaRequisito", row.GUID)
                                cmdChild.KeyType = enKeyType.Parent
                                doRelRequisito.Update(ds, cmdChild)
                            End If

                            If haveArt16 Then
                                If doArt16 Is Nothing Then doArt16 = FactoryParent.Create(Of DataSet)("docFTVRSchedaAR", True, False)
                                Dim cmdChild As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaAR"), "docFTVRSchedaAR", row.GUID)
                                cmdChild.KeyType = enKeyType.Parent
                                doArt16.Update(ds, cmdChild)
                            End If
                        Else
                            Dim sbParents As StringBuilder = Nothing
                            ' The GUID list is built only when at least one child table was
                            ' requested; otherwise sbParents stays Nothing and no child is called.
                            If haveArt16 Or haveRelPericolo Or haveRelRequisito Then
                                For Each row As cemfuDataSet.docFTVRSchedaRow In updatedrows
                                    If sbParents Is Nothing Then
                                        sbParents = New StringBuilder(row.GUID.ToString)
                                    Else
                                        sbParents.Append(";")
                                        sbParents.Append(row.GUID.ToString)
                                    End If
                                Next
                            End If
                            ' The second filter narrows the selected rows to Added or
                            ' ModifiedCurrent ones. For example, five selected rows with two edits
                            ' send only those two, and UPDATE records the count the adapter
                            ' reports.
                            Dim updchangedrow() As cemfuDataSet.docFTVRSchedaRow = cmdhelper.Filter(cds.docFTVRScheda, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If updchangedrow IsNot Nothing AndAlso updchangedrow.Length > 0 Then
                                Using ta As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter()
                                    rows = ta.Update(updchangedrow)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, rows)
                            End If

                            '2019.08.28: gestione di letture root a gruppi: nella versione precedente il comando figlio veniva ripetuto n volte
                            '      Adesso faccio la sola join dei parent ID e poi filtro per ottenere il cmd da passare al figlio
                            If sbParents IsNot Nothing Then
                                ' Each child gets one ParentList command covering all selected
                                ' sheets, mirroring the grouped path in Fill.
                                If haveRelPericolo Then
                                    If doRelPericolo Is Nothing Then doRelPericolo = FactoryParent.Create(Of DataSet)("relVRSchedaPericolo", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".relVRSchedaPericolo"), "relVRSchedaPericolo", sbParents.ToString)
                                    cmdChild.KeyType = enKeyType.ParentList
                                    doRelPericolo.Update(ds, cmdChild)
                                End If
                                If haveRelRequisito Then
                                    If doRelRequisito Is Nothing Then doRelRequisito = FactoryParent.Create(Of DataSet)("relVRSchedaRequisito", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".relVRSchedaRequisito"), "relVRSchedaRequisito", sbParents.ToString)
                                    cmdChild.KeyType = enKeyType.ParentList
                                    doRelRequisito.Update(ds, cmdChild)
                                End If
                                If haveArt16 Then
                                    If doArt16 Is Nothing Then doArt16 = FactoryParent.Create(Of DataSet)("docFTVRSchedaAR", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVRSchedaAR"), "docFTVRSchedaAR", sbParents.ToString)
                                    cmdChild.KeyType = enKeyType.ParentList
                                    doArt16.Update(ds, cmdChild)
                                End If
                            End If

                        End If
                    End If
                    'Gestione delle cancellazioni
                    Dim deletedrows() As cemfuDataSet.docFTVRSchedaRow = cds.docFTVRScheda.Select(String.Empty, String.Empty, DataViewRowState.Deleted)
                    ' Deleted rows are taken from the whole table, not narrowed by the command
                    ' key, so any pending deletion in it is sent. A second TOTAL entry is written
                    ' for them.
                    If deletedrows IsNot Nothing AndAlso deletedrows.Length > 0 Then
                        sb.AppendFormat("TOTAL.{0}={1};", Table, deletedrows.Length)
                        Using ta As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter()
                            rows = ta.Update(deletedrows)
                        End Using
                        sb.AppendFormat("DELETE.{0}={1};", Table, rows)
                    End If
                Catch exc As DBConcurrencyException
                    sb.Append("!")
                    sb.Append(exc.Message)
                    command.LastException = exc
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch exc As Exception
                    sb.Append("!")
                    sb.Append(exc.Message)
                    command.LastException = exc
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' The closing brace and ReturnValue are set on every path, whether the update
                    ' succeeds or fails.
                    sb.Append("}")
                    command.ReturnValue = sb.ToString()
                End Try
            End Using
        End If
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function
    ''' <summary>
    ''' The command name is matched case-insensitively. Only "fillindex" does work, and any other
    ''' name simply passes through BeforeExecute and AfterExecute.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute
        If DataObjectHelper.BeforeExecute(Me, ds, command) Then
            Select Case command.Name.ToLowerInvariant()
                Case "fillindex"
                    command.ReturnValue = FillIndex(ds, command)
            End Select
        End If
        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds
    End Function


    ''' <summary>
    ''' The list is created on first access with an initial capacity of 10. Nothing in this class
    ''' reads or fills it.
    ''' </summary>
    Private lisCompanions As List(Of Interfaces.IDataObjectCompanion) = Nothing
    Public ReadOnly Property Companions As List(Of Interfaces.IDataObjectCompanion) Implements Interfaces.IDataObject(Of DataSet).Companions
        Get
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of Interfaces.IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property
    ''' <summary>
    ''' Every child data object in Fill, Update and FillIndex comes from this factory, so it has to
    ''' be assigned before any cascading call.
    ''' </summary>
    Private cFactoryParent As DataObjectFactory = Nothing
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
            ' Assigning Nothing or an empty string resets the name to "docFTVRScheda" on the next
            ' read.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTVRScheda"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds a DataTable.Select expression from the helper's key type. For the list types, the
    ''' LIKE test checks whether the joined key string contains the row's GUID text: with list "a;b"
    ''' and GUID "b", '%b%' matches "a;b".
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of cemfuDataSet.docFTVRSchedaRow, cemfuDataSet.docFTVRSchedaDataTable), e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.docFTVRSchedaRow, cemfuDataSet.docFTVRSchedaDataTable))
        Dim rowfilter As String = String.Empty
        '1 = Item
        '2 = ItemList
        '16 = Parent
        '17 = ParentList
        Select Case sender.KeyType
            Case enKeyType.Item
                rowfilter = String.Format(" GUID = '{0}' ", sender.SingleRecord)
            Case enKeyType.Parent
                rowfilter = String.Format(" GUIDP_DOC = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                rowfilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                rowfilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_DOC,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                ' An empty expression selects every row.
                rowfilter = String.Empty
        End Select
        ' State 0 means no row state was requested, so the overload without a state is used and
        ' returns the current rows. Otherwise the given state, such as Added Or ModifiedCurrent
        ' from Update, restricts the selection.
        If e.State = 0 Then
            e.Rows = e.Table.Select(rowfilter, e.Order)
        Else
            e.Rows = e.Table.Select(rowfilter, e.Order, e.State)
        End If
    End Sub


#Region "Specific Methods"
    ''' <summary>
    ''' Adds an entry to the clIndexDataset for each matching sheet: its old GUID, a fresh new GUID
    ''' and its parent's replacement GUID. It queues the DELETE statements for the sheet and its
    ''' relations, then lets the requested children add their own entries. A Guid KeyValue selects
    ''' one sheet. A string without ";" is parsed as one GUID, and a malformed one throws
    ''' FormatException. A string with ";" is treated as a list of sheet GUIDs.
    ''' </summary>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
        Dim singleID As String = String.Empty
        Dim keyGUID As Guid = Guid.Empty
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                keyGUID = CType(command.KeyValue, Guid)
            Else
                singleID = command.KeyValue.ToString
                ' An empty string leaves both singleID and keyGUID empty, which sends the query to
                ' the parent-based branch below.
                If Not String.IsNullOrEmpty(singleID) AndAlso Not singleID.Contains(";") Then
                    keyGUID = New Guid(singleID)
                    singleID = String.Empty
                End If
            End If
        End If
        ' When the caller passes an index in ReturnValue it is extended, so one index gathers a
        ' whole tree. Otherwise a new one is started.
        Dim rv As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If rv Is Nothing Then
            rv = New clIndexDataset
        End If

        Dim sb As New StringBuilder("SELECT GUID, GUIDP_DOC")
        Dim sbFrom As New StringBuilder(" FROM docFTVRScheda")
        Dim sbOrderBy As String = String.Empty
        Dim sqlRecordsFound As Boolean = False
        Dim sqlParamIDs As String = Nothing

        If Not String.IsNullOrEmpty(singleID) Then
            ' The joined IDs go in as the @ids parameter, and dbo.F_Split breaks them on ";" on
            ' the server.
            sbFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@ids, ';') ) ")
            sqlParamIDs = singleID
            sqlRecordsFound = True
        Else
            If keyGUID = Guid.Empty Then
                'potrebbero essere già stati aggiunti dei rootid dalla COMPANION
                Dim ids As Object = rv("docFTVR")
                If Not String.IsNullOrEmpty(CType(ids, String)) Then
                    sbFrom.Append(" WHERE GUIDP_DOC IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@ids, ';') ) ")
                    sqlParamIDs = CType(ids, String)
                    sbOrderBy = " ORDER BY GUIDP_DOC "
                    sqlRecordsFound = True
                Else
                    ' With no stored list, the sheets of the last item recorded for "docFTVR" in
                    ' the index are read.
                    sbFrom.AppendFormat(" WHERE GUIDP_DOC = '{0}' ", rv.GetLastItemGUID("docFTVR").ToString)
                    sqlRecordsFound = True
                End If
            Else
                sbFrom.AppendFormat(" WHERE GUID = '{0}' ", keyGUID.ToString)
                sqlRecordsFound = True
            End If
        End If
        If sbFrom IsNot Nothing Then
            sb.Append(sbFrom.ToString)
            If Not String.IsNullOrEmpty(sbOrderBy) Then
                sb.Append(sbOrderBy)
            End If
        End If
        ' The progress entry is logged at 0 before the query and at 1 after the reader is done.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("schede valutazioni")), 0)
        Dim sbID As StringBuilder = Nothing
        Using sqlConn As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTVRScheda.FillIndex").ConnectionString)
            sqlConn.Open()
            Using sqlComm As New SqlCommand(sb.ToString, sqlConn)
                If sqlParamIDs IsNot Nothing Then
                    sqlComm.Parameters.AddWithValue("@ids", sqlParamIDs)
                End If
                ' For each row a new GUID is generated, and the parent's new GUID is looked up
                ' from mappings already in the index. The old-to-new pair is then appended, so
                ' children indexed later can resolve this sheet's new GUID the same way.
                Dim sqlDR As SqlDataReader = sqlComm.ExecuteReader
                Do While sqlDR.Read
                    Dim oldGUID As Guid = CType(sqlDR("GUID"), Guid)
                    Dim newGUID As Guid = System.Guid.NewGuid
                    Dim oldDOCGUID As Guid = CType(sqlDR("GUIDP_DOC"), Guid)
                    Dim newDOCGUID As Guid = rv.FindReplaceGUID(oldDOCGUID)
                    rv.AddIndexRow(oldGUID, oldDOCGUID, newGUID, newDOCGUID, "GUIDP_DOC", "docFTVRScheda")
                    rv.AppendReplaceGUID(oldGUID, newGUID)
                    ' sbID is created on the first row without a separator, so it stays Nothing
                    ' when no row is found. In that case every child and delete step below is
                    ' skipped.
                    If sbID Is Nothing Then
                        sbID = New StringBuilder(1024)
                    Else
                        sbID.Append(";")
                    End If
                    sbID.Append(oldGUID.ToString)
                Loop
                sqlDR.Close()
            End Using
            sqlConn.Close()
        End Using
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("schede valutazioni")), 1)
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("schede valutazioni")), 1)
        If sbID IsNot Nothing Then
            Dim lstID As String = sbID.ToString
            ' The found sheet GUIDs are stored under this table's name in the index, in the same
            ' form this method reads from rv("docFTVR").
            rv("docFTVRScheda") = lstID
            '''''index rules per lettura (root + figli)
            If command.ChildTables.Contains("relVRSchedaPericolo") Then
                ' The relation's DELETE is queued before this table's own DELETE, and its rows are
                ' then loaded as a ParentList without clearing, so they add to ds.
                rv.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relVRSchedaPericolo", "GUIDP_VRScheda", lstID, ";"), BaseApp.GetString("relazioni schede/pericoli"))
                Dim doRelVRSchedaPericolo As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relVRSchedaPericolo")
                If doRelVRSchedaPericolo IsNot Nothing Then
                    Using doFillChildCmdRelVRSchedaPericolo As New DataObjectCommand("FillForIndex", lstID, {"relVRSchedaPericolo"})
                        doFillChildCmdRelVRSchedaPericolo.LoadParameters().ClearBeforeFill = False
                        doFillChildCmdRelVRSchedaPericolo.KeyType = enKeyType.ParentList
                        doRelVRSchedaPericolo.Fill(ds, doFillChildCmdRelVRSchedaPericolo)
                    End Using
                    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni schede/pericoli")), 1)
                End If
            End If

            ' Same handling as the hazard relation, for the requirement relation table.
            If command.ChildTables.Contains("relVRSchedaRequisito") Then
                rv.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relVRSchedaRequisito", "GUIDP_VRScheda", lstID, ";"), BaseApp.GetString("relazioni schede/requisiti"))
                Dim doRelVRSchedaRequisito As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("relVRSchedaRequisito")
                If doRelVRSchedaRequisito IsNot Nothing Then
                    Using doFillChildCmdRelVRSchedaRequisito As New DataObjectCommand("FillForIndex", lstID, {"relVRSchedaRequisito"})
                        doFillChildCmdRelVRSchedaRequisito.LoadParameters().ClearBeforeFill = False
                        doFillChildCmdRelVRSchedaRequisito.KeyType = enKeyType.ParentList
                        doRelVRSchedaRequisito.Fill(ds, doFillChildCmdRelVRSchedaRequisito)
                    End Using
                    BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("relazioni schede/requisiti")), 1)
                End If
            End If
            If command.ChildTables.Contains("docFTVRSchedaAR") Then
                ' This child is run through Execute with the same index, so it adds its own rows,
                ' mappings and deletes in one pass over all found sheets.
                Dim doArt16 As Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaAR")
                If doArt16 IsNot Nothing Then
                    'MACCHINE: 2019.04.14 chiamo l'Execute e non Fill per passare l'indice e non chiamare il figlio una volta per id trovato
                    Using doFillChildCmdArt16 As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                        doFillChildCmdArt16.ReturnValue = rv
                        doArt16.Execute(ds, doFillChildCmdArt16)
                    End Using
                End If
            End If

            ' Every branch above sets sqlRecordsFound to True, so in practice this block depends
            ' only on at least one sheet having been found.
            If sqlRecordsFound Then
                '''''sezione cancellazioni
                '--> il comando di cancellazione dipende dalla profondità delle tabelle figlie, per cui li
                '    aggiungo sotto alla discesa dell'albero
                rv.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTVRScheda", "GUID", lstID, ";"), BaseApp.GetString("schede valutazioni"))
                ' Attachments linked through GUIDP_RTFField and statistics rows keyed by GUID are
                ' removed for the same sheet GUIDs, using the overload that takes an explicit
                ' integer first.
                rv.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", lstID, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("schede valutazioni")))
                rv.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", lstID, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("schede valutazioni")))
            End If
        End If
        ' The index is returned even when nothing was found, and Execute stores it in
        ' command.ReturnValue.
        Return rv
    End Function
#End Region

End Class
