' Loads, saves and indexes Norma rows of the typed cemfuDataSet through its generated table
' adapters, acting as the data object registered for the Norma table. Fill, Update and Execute
' each run between the matching DataObjectHelper Before and After hooks. The body runs only when
' the Before hook returns True, but the After hook runs either way. A DataObjectCommandHelper
' reads the command's key type and key values and calls back into cmdhelper_Filter to pick the
' matching Norma rows in memory. Requisito work goes to a data object created through
' FactoryParent, so FactoryParent must be set before a Requisito child is reached. Each child call
' uses the same DataSet and a copy of the command.
Imports System.Data.SqlClient
Imports System.Text

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters


<DataObject("cemfu.sqlclient", "Norma") _
> Partial Public Class doNorma
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Stays Nothing until the Companions property is first read.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' While this is empty, the Table property reports "Norma".
    ''' </summary>
    Private sDataObjectTable As String = String.Empty

#Region "IDataObject Implementation"

    ''' <summary>
    ''' Only Item, ItemList and the default key load Norma rows. Child tables are
    ''' read only when that load returned at least one row.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

        ' When BeforeFill returns False, nothing is loaded, but AfterFill still runs below.
        If DataObjectHelper.BeforeFill(Me, ds, command) Then

            ' The helper resolves the command's key values and routes its Filter calls to
            ' cmdhelper_Filter. It is disposed when the Using block ends.
            Using DareCommand As New DataObjectCommandHelper(Of cemfuDataSet.NormaRow, cemfuDataSet.NormaDataTable)(command, AddressOf cmdhelper_Filter)

                ' Typed access to the tables, so the caller must pass a cemfuDataSet.
                Dim dsT As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim nRecs As Integer = 0

                '----------------------------------------------------------------------
                Using daT1 As New cemfuDataSetTableAdapters.NormaTableAdapter
                    ' Load options for the main table are stored under the empty key. Without
                    ' them, the adapter keeps its own defaults.
                    If command.LoadParameters(String.Empty) IsNot Nothing Then
                        daT1.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        daT1.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    End If

                    ' nRecs counts only rows returned by this Norma query, and it alone decides
                    ' whether any child tables are read.
                    Select Case DareCommand.KeyType

                        Case enKeyType.Item
                            nRecs = daT1.FillByNormaGUID(dsT.Norma, DareCommand.SingleRecord)

                        Case enKeyType.ItemList
                            nRecs = daT1.FillByItemList(dsT.Norma, DareCommand.MultipleRecords, ";")

                        ' Parent and ParentList load no Norma rows here, so nRecs stays 0 and no
                        ' child table is filled for these keys.
                        Case enKeyType.Parent, enKeyType.ParentList
                            Exit Select

                        Case Else
                            ' Any other key type loads the whole Norma table.
                            nRecs = daT1.Fill(dsT.Norma)

                    End Select

                End Using
                '----------------------------------------------------------------------
                If nRecs > 0 Then

                    If command.ChildTables.Contains("Requisito") Then

                        ' Parents are found again in memory through the filter, not taken from the
                        ' query result. With ClearBeforeFill off, rows already in the table that
                        ' match the key are included too.
                        Dim rFather() As cemfuDataSet.NormaRow = DareCommand.Filter(dsT.Norma)
                        If rFather IsNot Nothing AndAlso rFather.Length > 0 Then
                            ' One parent is passed as Parent. Several are joined into one
                            ' ParentList key, for example "g1;g2;g3", so Requisito is
                            ' filled in a single call.
                            If rFather.Length = 1 Then
                                ' A single parent reuses the plain Parent key with its GUID.
                                Dim rTemp As cemfuDataSet.NormaRow = rFather(0)
                                Dim dataObj As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", rTemp.GUID)
                                cmdChild.KeyType = enKeyType.Parent
                                ' The same ds is passed, so Requisito rows land in the same
                                ' dataset as their Norma rows.
                                dataObj.Fill(ds, cmdChild)
                            Else
                                Dim sTemp As StringBuilder = Nothing
                                For Each rR As cemfuDataSet.NormaRow In rFather
                                    If sTemp Is Nothing Then
                                        ' The first GUID starts the list and later ones are
                                        ' prefixed with ";", which gives for example "g1;g2".
                                        sTemp = New StringBuilder(rR.GUID.ToString)
                                    Else
                                        sTemp.Append(";")
                                        sTemp.Append(rR.GUID.ToString)
                                    End If
                                Next
                                If sTemp IsNot Nothing Then
                                    Dim dataObj As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                    Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", sTemp.ToString)
                                    cmdChild.KeyType = enKeyType.ParentList
                                    dataObj.Fill(ds, cmdChild)
                                End If
                            End If
                        End If
                    End If

                    '----------------------------------------------------------------------
                    If command.ChildTables.Contains("relRTFAllegato") Then
                        Using daT1 As New cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter
                            ' Child load options are looked up by table name, unlike the empty key
                            ' used for Norma.
                            If command.LoadParameters("relRTFAllegato") IsNot Nothing Then
                                daT1.ClearBeforeFill = command.LoadParameters("relRTFAllegato").ClearBeforeFill
                                daT1.GetAdapter.FillLoadOption = command.LoadParameters("relRTFAllegato").FillLoadOption
                            End If
                            ' Attachments are read only for a single record or the default
                            ' key. An ItemList load gets no relRTFAllegato rows.
                            Select Case DareCommand.KeyType

                                Case enKeyType.Item
                                    daT1.FillByNormaGUID(dsT.relRTFAllegato, DareCommand.SingleRecord)

                                Case enKeyType.ItemList, enKeyType.Parent, enKeyType.ParentList
                                    Exit Select

                                Case Else 'KeyValue, ComplexValue
                                    daT1.Fill(dsT.relRTFAllegato)

                            End Select

                        End Using
                    End If

                    '----------------------------------------------------------------------

                    '----------------------------------------------------------------------
                    If command.ChildTables.Contains("fraBLOB") Then
                        ' fraBLOB follows the same key rules as relRTFAllegato: FillByNormaGUID
                        ' for Item, nothing for list or parent keys, and the whole table
                        ' otherwise.
                        Using daT1 As New cemfuDataSetTableAdapters.fraBLOBTableAdapter
                            If command.LoadParameters("fraBLOB") IsNot Nothing Then
                                daT1.ClearBeforeFill = command.LoadParameters("fraBLOB").ClearBeforeFill
                                daT1.GetAdapter.FillLoadOption = command.LoadParameters("fraBLOB").FillLoadOption
                            End If
                            Select Case DareCommand.KeyType

                                Case enKeyType.Item
                                    daT1.FillByNormaGUID(dsT.fraBLOB, DareCommand.SingleRecord)

                                Case enKeyType.ItemList, enKeyType.Parent, enKeyType.ParentList
                                    Exit Select

                                Case Else 'KeyValue, ComplexValue
                                    daT1.Fill(dsT.fraBLOB)

                            End Select

                        End Using
                    End If

                    '----------------------------------------------------------------------

                End If

            End Using
        End If

        ' Runs whether or not BeforeFill allowed the load.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

        ' When BeforeUpdate returns False, nothing is written and ReturnValue is left untouched,
        ' while AfterUpdate still runs.
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then

            Using DareCommand As New DataObjectCommandHelper(Of cemfuDataSet.NormaRow, cemfuDataSet.NormaDataTable)(command, AddressOf cmdhelper_Filter)

                Dim dsT As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim nRet As Integer = 0
                ' Collects a summary that becomes ReturnValue. For example, two matched rows that
                ' were both changed and saved give "{TOTAL.Norma=2;UPDATE.Norma=2;}", and a
                ' failure adds "!" followed by the exception message before the closing brace.
                Dim sResult As New StringBuilder("{")
                Try

                    '----------------------------------------------------------------------
                    Dim rTemp() As cemfuDataSet.NormaRow = DareCommand.Filter(dsT.Norma)
                    ' This filter passes no row state, so it uses current rows only and skips
                    ' deleted ones. Deleted rows are handled in their own step further down.
                    If rTemp IsNot Nothing AndAlso rTemp.Length > 0 Then

                        Dim isRequisitoChild As Boolean = command.ChildTables.Contains("Requisito")
                        Dim daChild As IDataObject(Of DataSet) = Nothing
                        ' The tag uses the Table property, so setting a different Table name
                        ' changes the keys in the summary.
                        sResult.AppendFormat("TOTAL.{0}={1};", Table, rTemp.Length)
                        If rTemp.Length = 1 Then
                            Dim rT As cemfuDataSet.NormaRow = rTemp(0)

                            ' An unchanged row needs no database call, but its Requisito child
                            ' update below still runs.
                            If rT.RowState <> DataRowState.Unchanged Then
                                Using daT1 As New cemfuDataSetTableAdapters.NormaTableAdapter
                                    nRet = daT1.Update(rT)
                                End Using
                                sResult.AppendFormat("UPDATE.{0}={1};", Table, nRet)
                            End If

                            ' The child update runs after the parent row is written, so an added
                            ' Norma row is sent before its Requisito changes.
                            If isRequisitoChild Then
                                If daChild Is Nothing Then daChild = FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", rT.GUID)
                                cmdChild.KeyType = enKeyType.Parent
                                daChild.Update(ds, cmdChild)

                            End If

                        Else
                            '----------------------------------------------------------------------
                            Dim sTemp As StringBuilder = Nothing
                            ' The GUID list covers every matched row, unchanged ones included, so
                            ' Requisito rows under unchanged parents are still passed on for
                            ' update.
                            If isRequisitoChild Then
                                For Each rR As cemfuDataSet.NormaRow In rTemp
                                    If sTemp Is Nothing Then
                                        sTemp = New StringBuilder(rR.GUID.ToString)
                                    Else
                                        sTemp.Append(";")
                                        sTemp.Append(rR.GUID.ToString)
                                    End If
                                Next
                            End If

                            '---------------------- Update Added Parent Tables
                            Dim rUpd() As cemfuDataSet.NormaRow = DareCommand.Filter(dsT.Norma, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            ' Only added or modified rows among the key matches are sent to the
                            ' adapter. nRet is the row count that the adapter's Update returns.
                            If rUpd IsNot Nothing AndAlso rUpd.Length > 0 Then
                                Using daT1 As New cemfuDataSetTableAdapters.NormaTableAdapter
                                    nRet = daT1.Update(rUpd)
                                End Using
                                sResult.AppendFormat("UPDATE.{0}={1};", Table, nRet)
                            End If

                            ' sTemp is set only when Requisito was requested, so this is the only
                            ' path to a ParentList child update.
                            If sTemp IsNot Nothing Then
                                If daChild Is Nothing Then daChild = FactoryParent.Create(Of DataSet)("Requisito", True, False)
                                Dim cmdChild As DataObjectCommand = command.GetCopy(command.Name & ".Requisito", "Requisito", sTemp.ToString)
                                cmdChild.KeyType = enKeyType.ParentList
                                daChild.Update(ds, cmdChild)
                            End If
                        End If

                    End If

                    '----------------------------------------------------------------------
                    Dim rExec() As cemfuDataSet.NormaRow = CType(dsT.Norma.Select(String.Empty, String.Empty, DataViewRowState.Deleted), cemfuDataSet.NormaRow())
                    ' Deleted rows are taken from the whole Norma table, whatever the key. They
                    ' are sent after the inserts, updates and Requisito updates above, and add a
                    ' second TOTAL tag to the summary.
                    If rExec IsNot Nothing AndAlso rExec.Length > 0 Then
                        sResult.AppendFormat("TOTAL.{0}={1};", Table, rExec.Length)
                        Using daT1 As New cemfuDataSetTableAdapters.NormaTableAdapter
                            nRet = daT1.Update(rExec)
                        End Using
                        sResult.AppendFormat("DELETE.{0}={1};", Table, nRet)
                    End If

                Catch dbx As DBConcurrencyException

                    ' Both catch blocks record the same way: the message goes into the summary,
                    ' the exception is stored and the command is marked Aborted. Adapter calls
                    ' that finished earlier in this method are not undone here.
                    sResult.Append("!")
                    sResult.Append(dbx.Message)
                    command.LastException = dbx
                    command.CommandState = enDataObjectCommandState.Aborted

                Catch ex As Exception

                    sResult.Append("!")
                    sResult.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted

                Finally

                    ' Runs on success and on failure, so ReturnValue always receives the closed
                    ' summary string.
                    sResult.Append("}")
                    command.ReturnValue = sResult.ToString

                End Try

            End Using

        End If

        ' Runs even when BeforeUpdate returned False.
        DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function

    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

        If DataObjectHelper.BeforeExecute(Me, ds, command) Then

            ' The name is matched without regard to case. Any name other than fillindex does
            ' nothing between the two hooks.
            Select Case command.Name.ToLowerInvariant

                Case "fillindex"
                    ' FillIndex first reads ReturnValue, so an index dataset passed in by the
                    ' caller is extended and then handed back here.
                    command.ReturnValue = FillIndex(ds, command)
            End Select


        End If

        DataObjectHelper.AfterExecute(Me, ds, command)

        Return ds

    End Function

    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            ' Created on first read with an initial capacity of 10, so callers never get Nothing.
            If lisCompanions Is Nothing Then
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
    Public Property Table As String Implements IDataObject(Of DataSet).Table
        Get
            ' A null or empty name falls back to "Norma" and is stored, so setting an empty value
            ' also reverts to "Norma" on the next read.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "Norma"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Item matches GUID and Parent matches GUIDP_Societa. The multiple keys match
    ''' a row when its GUID, converted to string, occurs inside the semicolon list, so the list
    ''' must use Guid.ToString format. Any other key type selects all rows.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of cemfuDataSet.NormaRow, cemfuDataSet.NormaDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.NormaRow, cemfuDataSet.NormaDataTable))
        Dim sFilter As String = String.Empty

        Select Case sender.KeyType

            Case enKeyType.Item
                ' The key value is embedded as a quoted literal in a DataTable.Select expression.
                sFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)

            Case enKeyType.Parent
                sFilter = String.Format(" GUIDP_Societa = '{0}'", sender.SingleRecord)

            Case enKeyType.ItemList
                ' Builds a substring test on the whole list. For example, with MultipleRecords
                ' "a;b" the expression is " 'a;b' LIKE '%' + CONVERT(GUID,'System.String') + '%'
                ' ", which is true for a row whose GUID text is a.
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)

            Case enKeyType.ParentList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Societa,'System.String') + '%' ", sender.MultipleRecords)

            Case Else
                ' An empty filter expression makes Select return every row in the chosen state.
                sFilter = String.Empty

        End Select

        ' State None means the caller gave no row state, and Select without a state returns
        ' current rows. Otherwise the given state is applied, such as Added Or ModifiedCurrent
        ' from Update.
        If e.State = DataViewRowState.None Then
            e.Rows = CType(e.Table.Select(sFilter, e.Order), cemfuDataSet.NormaRow())
        Else
            e.Rows = CType(e.Table.Select(sFilter, e.Order, e.State), cemfuDataSet.NormaRow())
        End If

    End Sub

#Region "FillIndex Implementatio"
    ''' <summary>
    ''' Reads the GUIDs of the Norma rows that match the key and gives each one a fresh GUID in a
    ''' clIndexDataset. It then hands that dataset to the Requisito data object and queues DELETE
    ''' statements for the ids found.
    ''' </summary>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset

        Dim sIndex As String = String.Empty
        Dim sFather As Guid = Guid.Empty

        ' With no KeyValue, both sIndex and sFather stay empty, which selects the current
        ' company's rows below.
        If command.KeyValue IsNot Nothing Then
            'A GUID creates a where condition for the dataset load by specifing parent
            If TypeOf command.KeyValue Is Guid Then
                sFather = DirectCast(command.KeyValue, Guid)
            Else
                sIndex = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(sIndex) Then
                    ' A single value without ";" must be Guid text, because New Guid throws
                    ' FormatException for any other format. A value such as "g1;g2" is kept as an
                    ' id list.
                    If Not sIndex.Contains(";") Then
                        sFather = New Guid(sIndex)
                        sIndex = String.Empty
                    End If
                End If
            End If

        End If

        ' An index dataset already in ReturnValue is reused, so rows from earlier calls are kept.
        Dim RetDS As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If RetDS Is Nothing Then RetDS = New clIndexDataset()

        Dim sSelect As New StringBuilder("SELECT GUID")
        Dim sFrom As New StringBuilder(" FROM Norma")
        Dim bIsForDeleted As Boolean = False

        If Not String.IsNullOrEmpty(sIndex) Then

            ' The id list is passed as the @sIndex parameter and split on the server by
            ' dbo.F_Split.
            sFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@sIndex, ';') ) ")
            bIsForDeleted = True

        ElseIf sFather = Guid.Empty Then

            ' With no key, the query selects the rows whose GUIDP_Societa equals the application's
            ' global Societa GUID.
            sFrom.AppendFormat(" WHERE GUIDP_Societa = '{0}' ", BaseApp.Current.GlobalGUID("Societa").ToString)
            bIsForDeleted = True

        Else
            sFrom.AppendFormat(" WHERE GUID = '{0}' ", sFather.ToString)
            bIsForDeleted = True

        End If

        If sFrom IsNot Nothing Then sSelect.Append(sFrom.ToString)

        ' Logs progress 0 before the query runs and progress 1 once reading is finished.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("norme")), 0)

        Dim sChildIDs As StringBuilder = Nothing

        Using cnT As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doNorma.FillIndex").ConnectionString)
            cnT.Open()
            Using cmd As New SqlCommand(sSelect.ToString, cnT)
                If Not String.IsNullOrEmpty(sIndex) Then cmd.Parameters.AddWithValue("@sIndex", sIndex)
                Dim rdr As SqlDataReader = cmd.ExecuteReader
                While rdr.Read
                    Dim oValue As Object
                    oValue = rdr("GUID")
                    Dim GUIDParent As Guid = If(oValue Is Nothing, Nothing, CType(oValue, Guid))
                    ' Each row found gets a new GUID. AppendReplaceGUID pairs the existing GUID
                    ' with it, and AddIndexRow records both under the global Societa GUID.
                    Dim GUIDIndex As Guid = Guid.NewGuid

                    RetDS.AddIndexRow(GUIDParent, BaseApp.Current.GlobalGUID("Societa"), GUIDIndex, "GUIDP_Societa", "Norma")
                    RetDS.AppendReplaceGUID(GUIDParent, GUIDIndex)

                    ' The ids are joined with ";", for example "g1;g2;g3", the same format used in
                    ' the delete statements.
                    If sChildIDs Is Nothing Then
                        sChildIDs = New StringBuilder(1024)
                    Else
                        sChildIDs.Append(";")
                    End If

                    sChildIDs.Append(GUIDParent.ToString)

                End While

                rdr.Close()
            End Using
            cnT.Close()
        End Using

        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("norme")), 1)
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("norme")), 1)
        Dim sIDs As String
        ' When no rows are found, there is no "Norma" entry, no Requisito call and no delete
        ' command.
        If sChildIDs IsNot Nothing Then
            sIDs = sChildIDs.ToString
            RetDS("Norma") = sIDs

            If command.ChildTables.Contains("Requisito") Then
                Dim daChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Requisito")
                If daChild IsNot Nothing Then
                    ' The child command is named "FillIndex" and has no key. It carries the same
                    ' progress object, and RetDS as its ReturnValue, so Requisito adds to the same
                    ' index dataset.
                    Dim cmdChild As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdChild.ReturnValue = RetDS
                    daChild.Execute(ds, cmdChild)
                End If
            End If

            ' bIsForDeleted is set in all three query branches, so the deletes are queued whenever
            ' any row was found.
            If bIsForDeleted Then
                ' Queues three deletes with the id list written into the SQL text: Norma by GUID,
                ' relRTFAllegato by GUIDP_RTFField and Statistiche by GUID. The last two pass
                ' Integer.MaxValue - 1 and Integer.MaxValue as their first argument.
                RetDS.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Norma", "GUID", sIDs, ";"), BaseApp.GetString("norme"))
                RetDS.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sIDs, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("norme")))
                RetDS.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sIDs, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("norme")))
            End If

        End If

        ' Execute stores this dataset back into the command's ReturnValue.
        Return RetDS
    End Function

#End Region


End Class
