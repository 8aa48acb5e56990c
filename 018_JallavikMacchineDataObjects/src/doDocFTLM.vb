' Reads and writes the docFTLM table of cemfuDataSet for a command object. Fill, Update and
' Execute each do their work only when the matching DataObjectHelper Before call returns True,
' then always run the After call and return the same dataset. Fill and Update build a
' DataObjectCommandHelper from the command and pass it cmdhelper_Filter as its filter callback,
' which turns the command's key into a DataTable.Select expression. Execute dispatches by command
' name, and "fillindex" reads matching GUIDs straight from SQL Server into a clIndexDataset. It
' records those GUIDs under the docFTLM key and queues delete commands for this table and two
' related ones.
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.App


<DataObjectAttribute("cemfu.sqlclient", "docFTLM")> _
Public Class doDocFTLM
    Implements IDataObject(Of DataSet)

#Region " Members "

    ''' <summary>
    ''' Stays Nothing until Companions is first read, which then creates it with capacity 10.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' An empty value stands for the default name, because the Table getter replaces it with
    ''' "docFTLM" on first read.
    ''' </summary>
    Private sDataObjectTable As String = String.Empty
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Filla un dataset
    ''' </summary>
    Public Function Fill(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        If DataObjectHelper.BeforeFill(Me, ds, command) Then
            ' The helper's KeyType, SingleRecord and MultipleRecords, taken from the command,
            ' decide which adapter query runs below.
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.docFTLMRow, cemfuDataSet.docFTLMDataTable)(command, AddressOf cmdhelper_Filter)
                ' ds must be a cemfuDataSet, because TryCast yields Nothing otherwise and the
                ' mds.docFTLM access below then throws.
                Dim mds As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Using da As New cemfuDataSetTableAdapters.docFTLMTableAdapter
                    ' When load parameters exist for String.Empty, they override the adapter's
                    ' ClearBeforeFill and FillLoadOption; otherwise the adapter defaults stay.
                    If command.LoadParameters(String.Empty) IsNot Nothing Then
                        da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        da.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    End If
                    ' List keys reach the adapter as one ";"-separated string. A KeyType outside
                    ' these four cases loads nothing, but AfterFill still runs.
                    Select Case cmdhelper.KeyType
                        Case enKeyType.Item
                            da.FillByItem(mds.docFTLM, cmdhelper.SingleRecord)
                        Case enKeyType.ItemList
                            da.FillByItemList(mds.docFTLM, cmdhelper.MultipleRecords, ";")
                        Case enKeyType.Parent
                            da.FillByParent(mds.docFTLM, cmdhelper.SingleRecord)
                        Case enKeyType.ParentList
                            da.FillByParentList(mds.docFTLM, cmdhelper.MultipleRecords, ";")
                    End Select
                End Using
            End Using
        End If
        ' Runs even when BeforeFill returned False, so the after hook sees both outcomes.
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function

    Public Function Update(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.docFTLMRow, cemfuDataSet.docFTLMDataTable)(command, AddressOf cmdhelper_Filter)
                Dim mds As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim rows() As cemfuDataSet.docFTLMRow
                Dim affected As Integer = 0
                Dim sb As New Text.StringBuilder("{")
                Try
                    rows = cmdhelper.Filter(mds.docFTLM)
                    If ((rows) IsNot Nothing AndAlso (rows.Length > 0)) Then
                        ' Builds the ReturnValue text. For example, if 3 rows match and the
                        ' adapter reports 2 updated, it becomes
                        ' {TOTAL.docFTLM=3;UPDATE.docFTLM=2;} once Finally closes the brace.
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        'Lo faccio uno per volta perchè altrtirmenti l'adapter mi cancella tutte le tabelle
                        If (rows.Length = 1) Then
                            Dim row As cemfuDataSet.docFTLMRow = rows(0)
                            ' A single unchanged row is skipped, so no UPDATE entry is written for
                            ' it.
                            If (row.RowState <> DataRowState.Unchanged) Then
                                Using da As New cemfuDataSetTableAdapters.docFTLMTableAdapter
                                    affected = da.Update(row)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, affected)
                            End If
                        Else
                            ' With several matches, only added and modified rows are reselected
                            ' and sent in one adapter call; deleted rows wait for the second pass.
                            Dim rowsmod() As cemfuDataSet.docFTLMRow = cmdhelper.Filter(mds.docFTLM, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If (rowsmod IsNot Nothing AndAlso rowsmod.Length > 0) Then
                                Using da As New cemfuDataSetTableAdapters.docFTLMTableAdapter
                                    affected = da.Update(rowsmod)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, affected)
                            End If
                        End If
                    End If
                    'ora processo le cancellazioni
                    rows = cmdhelper.Filter(mds.docFTLM, DataViewRowState.Deleted)
                    ' Deleted rows get their own TOTAL entry, so one Update can report TOTAL twice
                    ' before its DELETE count.
                    If ((rows) IsNot Nothing AndAlso (rows.Length > 0)) Then
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        Using da As New cemfuDataSetTableAdapters.docFTLMTableAdapter
                            affected = da.Update(rows)
                        End Using
                        sb.AppendFormat("DELETE.{0}={1};", Table, affected)
                    End If
                Catch dbex As DBConcurrencyException
                    sb.Append(dbex.Message)
                    command.LastException = dbex
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As Exception
                    sb.Append("!")
                    sb.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' Runs after an exception too, so ReturnValue is always a closed brace string,
                    ' e.g. {TOTAL.docFTLM=1;!message}.
                    sb.Append("}")
                    command.ReturnValue = sb.ToString
                End Try

            End Using
        End If
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function


    Public Function Execute(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        If DataObjectHelper.BeforeExecute(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.docFTLMRow, cemfuDataSet.docFTLMDataTable)(command, AddressOf cmdhelper_Filter)
                ' Names are compared lower-cased, so "FillIndex" and "FILLINDEX" both match.
                ' Unknown names do nothing and leave ReturnValue as it was.
                Dim commandname As String = command.Name.ToLowerInvariant
                Select Case commandname
                    Case "fillindex"
                        ' FillIndex reuses any clIndexDataset already held in ReturnValue, so
                        ' index rows from earlier calls are kept.
                        command.ReturnValue = FillIndex(ds, command)

                End Select
            End Using
        End If
        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds
    End Function

#End Region 'Public Methods

#Region " Properties "

    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of IDataObjectCompanion) Implements IDataObject(Of System.Data.DataSet).Companions
        Get
            If (Me.lisCompanions Is Nothing) Then Me.lisCompanions = New List(Of IDataObjectCompanion)(10)
            Return Me.lisCompanions
        End Get
    End Property

    Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return Me.cFactoryParent
        End Get
        Set(ByVal value As DataObjectFactory)
            Me.cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' The default "docFTLM" name also keys the TOTAL, UPDATE and DELETE entries that Update
    ''' writes.
    ''' </summary>
    Public Property Table() As String Implements IDataObject(Of System.Data.DataSet).Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTLM"
            End If
            Return Me.sDataObjectTable
        End Get
        Set(ByVal value As String)
            Me.sDataObjectTable = value
        End Set
    End Property

#End Region 'Properties

#Region " Private Methods "

    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.docFTLMRow, cemfuDataSet.docFTLMDataTable), ByVal e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.docFTLMRow, cemfuDataSet.docFTLMDataTable))

        ' Item and ItemList keys filter on GUID. Parent, ParentList and any other key type get an
        ' empty expression, so Select returns every row of the table for the requested state.
        Dim criteria As String = String.Empty
        Select Case sender.KeyType
            Case enKeyType.Item
                criteria = String.Format(" GUID = '{0}'", sender.SingleRecord)
            Case enKeyType.Parent
                criteria = String.Empty
            Case enKeyType.ItemList
                ' An ItemList row matches when its GUID text occurs anywhere in the joined key
                ' string, e.g. 'g1;g2' LIKE '%' + GUID + '%'.
                criteria = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                criteria = String.Empty
            Case Else
                criteria = String.Empty
        End Select
        ' With state None, Select is called without a state and returns current rows only, so
        ' deleted rows are left out; Update passes Deleted explicitly to reach them.
        If (e.State = DataViewRowState.None) Then
            e.Rows = CType(e.Table.Select(criteria, e.Order), cemfuDataSet.docFTLMRow())
        Else
            e.Rows = CType(e.Table.Select(criteria, e.Order, e.State), cemfuDataSet.docFTLMRow())
        End If

    End Sub

#End Region 'Private Methods

    ''' <summary>
    ''' Builds a SELECT on docFTLM from the command key, reads the GUIDs into the index dataset, and
    ''' then queues delete statements for the same ids.
    ''' </summary>
    Public Function FillIndex(ByVal ds As DataSet, ByVal command As DataObjectCommand) As clIndexDataset
        Dim scommand As String = String.Empty
        Dim guidKey As Guid = Guid.Empty
        Dim value As Object = command.KeyValue
        ' A Guid key selects one row. A string without ";" is parsed as one Guid, and New Guid
        ' throws on text it cannot parse. A string with ";" is kept as a list. Nothing or an empty
        ' string leaves guidKey as Guid.Empty.
        If (value IsNot Nothing) Then
            If (TypeOf (value) Is Guid) Then
                guidKey = CType(value, Guid)
            Else
                scommand = value.ToString
                If (Not String.IsNullOrEmpty(scommand) AndAlso Not (scommand.Contains(";"))) Then
                    guidKey = New Guid(scommand)
                    scommand = String.Empty
                End If
            End If
        End If
        Dim indexds As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If indexds Is Nothing Then
            indexds = New clIndexDataset
        End If
        ' The query starts as SELECT GUID, GUID_Norma FROM docFTLM, and the branch below appends
        ' one WHERE clause or none.
        Dim sb As New Text.StringBuilder("SELECT GUID, GUID_Norma")
        Dim sbfrom As New Text.StringBuilder(" FROM docFTLM")
        Dim sbwhere As Text.StringBuilder = Nothing
        Dim bfiltered As Boolean = False
        Dim splitList As String = Nothing
        If Not String.IsNullOrEmpty(scommand) Then
            sbfrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, ';') ) ")
            splitList = scommand
            bfiltered = True
        Else
            ' With no key, the list stored under "FascicoloTecnico" in the index dataset is used.
            ' If that is empty as well, no WHERE is added, every row is read and bfiltered stays
            ' False.
            If (guidKey = Guid.Empty) Then
                Dim rootguid As Object = indexds.Item("FascicoloTecnico")
                If Not String.IsNullOrEmpty(CStr(rootguid)) Then
                    sbfrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, ';') ) ")
                    splitList = CStr(rootguid)
                    bfiltered = True
                End If
            Else
                sbfrom.AppendFormat(" WHERE GUID = '{0}' ", guidKey.ToString)
                bfiltered = True
            End If
        End If
        If (sbfrom IsNot Nothing) Then
            sb.Append(sbfrom.ToString)
        End If
        ' Progress is logged at 0 before the query and at 1 after it, both with FILLINDEX_MASK
        ' formatted with the lower-cased "Limiti" resource string.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("Limiti").ToLowerInvariant), 0)
        sbwhere = Nothing
        Using cn As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTLM.FillIndex").ConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(sb.ToString, cn)
                ' List filters bind @list as a parameter, while the single-GUID filter was written
                ' into the SQL text and needs none.
                If splitList IsNot Nothing Then
                    cmd.Parameters.AddWithValue("@list", splitList)
                End If
                Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                Dim id As Guid
                Dim idrep As Guid
                While rd.Read
                    id = CType(rd.Item("GUID"), Guid)
                    ' Each id is indexed with the replacement GUID from FindReplaceGUID and added
                    ' to a ";"-joined list, e.g. two rows give "id1;id2".
                    idrep = indexds.FindReplaceGUID(id)
                    indexds.AddIndexRow(id, id, idrep, idrep, "GUID", "docFTLM")
                    If (sbwhere Is Nothing) Then
                        sbwhere = New Text.StringBuilder(1024)
                    Else
                        sbwhere.Append(";")
                    End If
                    sbwhere.Append(id.ToString)
                End While
                rd.Close()
            End Using
            cn.Close()
        End Using
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("Limiti").ToLowerInvariant), 1)
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("Limiti").ToLowerInvariant), 1)
        ' When no rows were read, no docFTLM entry is stored and no deletes are queued.
        If (sbwhere IsNot Nothing) Then
            Dim value1 As String = sbwhere.ToString
            indexds.Item("docFTLM") = value1
            ' Deletes are queued only when the read was filtered. An unfiltered read still stores
            ' the id list.
            If bfiltered Then
                ' The same id list feeds three deletes: docFTLM by GUID without an explicit rank,
                ' relRTFAllegato by GUIDP_RTFField at rank Int32.MaxValue - 1, and Statistiche by
                ' GUID at rank Int32.MaxValue.
                indexds.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTLM", "GUID", value1, ";"), BaseApp.GetString("Limiti").ToLowerInvariant)
                indexds.AppendDeleteCommand(Int32.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", value1, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("Limiti").ToLowerInvariant))
                indexds.AppendDeleteCommand(Int32.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", value1, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("Limiti").ToLowerInvariant))
            End If
        End If
        Return indexds
    End Function
End Class 'doDocFTLM
