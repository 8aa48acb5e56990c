' Loads, saves and indexes rows of the docFTVRSchedaAR table in the typed cemfuDataSet, and passes
' each operation on to the docFTVRSchedaARCampo data object when the command lists that child
' table. Fill and Update each build a DataObjectCommandHelper whose callback, cmdhelper_Filter,
' turns the command's key type into a DataTable.Select expression. The rows it selects decide
' which parent GUIDs are handed to the child. Each public operation sits between the matching
' DataObjectHelper Before/After pair, and its body runs only when the Before call returns True.
' FillIndex, reached through Execute, reads GUID pairs from SQL Server, records new replacement
' GUIDs in a clIndexDataset shared with the child, and queues delete statements. FactoryParent
' must be set before any child call, because children are created from it.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events
Imports System.Text
Imports System.Data.SqlClient
Imports System.Array
Imports System.Convert
Imports System.Enum
Imports System.Exception
Imports Jallavik.Framework.Constants
Imports Jallavik.Framework.App
Imports System.Data

''' <summary>
''' The attribute pairs this class with "cemfu.sqlclient" and the docFTVRSchedaAR table; the Table
''' property falls back to the same name when it is unset.
''' </summary>
<DataObject("cemfu.sqlclient", "docFTVRSchedaAR")>
Public Class doDocFTVRSchedaAR
    Implements IDataObject(Of DataSet)

#Region "Fields"
    ''' <summary>
    ''' Stays Nothing until Companions is first read, which then creates it with capacity 10.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' Empty until assigned; the Table getter replaces a null or empty value with
    ''' "docFTVRSchedaAR".
    ''' </summary>
    Private sDataObjectTable As String = String.Empty
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Loads docFTVRSchedaAR rows with the adapter query that matches the key type, then fills
    ''' child rows into the same DataSet for the rows that match. ds must be a cemfuDataSet, because
    ''' the TryCast result is used without a Nothing check.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

        If DataObjectHelper.BeforeFill(Me, ds, command) Then

            ' The helper exposes KeyType, SingleRecord and MultipleRecords from the command; its
            ' Filter calls back into cmdhelper_Filter.
            Using cmdhelper As New DataObjectCommandHelper(Of Datasets.cemfuDataSet.docFTVRSchedaARRow, Datasets.cemfuDataSet.docFTVRSchedaARDataTable)(command, AddressOf cmdhelper_Filter)
                Dim dsOggetto As Datasets.cemfuDataSet = TryCast(ds, Datasets.cemfuDataSet)

                Dim iRetCode As Integer = 0

                Using da As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                    ' When load parameters exist, the caller decides whether the adapter clears
                    ' the table first and how incoming values merge with existing rows through
                    ' LoadOption.
                    If (command.LoadParameters(String.Empty) IsNot Nothing) Then
                        da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        da.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    End If

                    ' The list queries receive ";" as separator, the same form the child key
                    ' string is built in below; any other key type loads the whole table with
                    ' plain Fill.
                    Select Case cmdhelper.KeyType
                        Case enKeyType.Item
                            iRetCode = da.FillByItem(dsOggetto.docFTVRSchedaAR, cmdhelper.SingleRecord)
                        Case enKeyType.Parent
                            iRetCode = da.FillByParent(dsOggetto.docFTVRSchedaAR, cmdhelper.SingleRecord)
                        Case enKeyType.ItemList
                            iRetCode = da.FillByItemList(dsOggetto.docFTVRSchedaAR, cmdhelper.MultipleRecords, ";")
                        Case enKeyType.ParentList
                            iRetCode = da.FillByParentList(dsOggetto.docFTVRSchedaAR, cmdhelper.MultipleRecords, ";")
                        Case Else
                            iRetCode = da.Fill(dsOggetto.docFTVRSchedaAR)
                    End Select
                End Using

                ' iRetCode is the row count the adapter reports, so an empty load skips the child
                ' cascade.
                If iRetCode > 0 Then
                    If command.ChildTables.Contains("docFTVRSchedaARCampo") Then
                        ' The selection runs against the whole in-memory table, so rows already
                        ' present that match the key are included with the ones just loaded.
                        Dim rows As Datasets.cemfuDataSet.docFTVRSchedaARRow() = cmdhelper.Filter(dsOggetto.docFTVRSchedaAR)
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            ' One parent is passed as a Parent key holding its GUID. Several
                            ' parents are joined as "g1;g2;…" and passed as ParentList.
                            If rows.Length = 1 Then
                                Dim row As Datasets.cemfuDataSet.docFTVRSchedaARRow = CType(rows(0), Datasets.cemfuDataSet.docFTVRSchedaARRow)
                                ' The child data object comes from the factory by table name. The
                                ' copied command, named command.Name + ".docFTVRSchedaARCampo",
                                ' carries this row's GUID as its key.
                                Dim dao = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                Dim coco As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", CType(row.GUID, Object))
                                coco.KeyType = enKeyType.Parent
                                ' The child fills into the same ds, so parent and child tables end
                                ' up in one DataSet.
                                dao.Fill(ds, coco)
                            Else
                                ' Starting the builder with the first GUID avoids a leading
                                ' separator; three rows a, b, c give "a;b;c".
                                Dim sb As StringBuilder = Nothing
                                For Each row As Datasets.cemfuDataSet.docFTVRSchedaARRow In rows
                                    If sb Is Nothing Then
                                        sb = New StringBuilder(row.GUID.ToString)
                                    Else
                                        sb.Append(";")
                                        sb.Append(row.GUID.ToString)
                                    End If
                                Next

                                If sb IsNot Nothing Then
                                    Dim dao = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                    Dim coco As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", CType(sb.ToString, Object))
                                    coco.KeyType = enKeyType.ParentList
                                    dao.Fill(ds, coco)
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
        End If

        ' AfterFill runs even when BeforeFill returned False and nothing was loaded.
        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function

    ''' <summary>
    ''' Saves inserts and updates, passes the save on to the child, then applies deletions. A
    ''' summary is written to command.ReturnValue; two edited rows give
    ''' "{TOTAL.docFTVRSchedaAR=2;UPDATE.docFTVRSchedaAR=2;}", using the current Table value.
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of Datasets.cemfuDataSet.docFTVRSchedaARRow, Datasets.cemfuDataSet.docFTVRSchedaARDataTable)(command, AddressOf cmdhelper_Filter)
                Dim dsOggetto As Datasets.cemfuDataSet = TryCast(ds, Datasets.cemfuDataSet)
                Dim iRetCode As Integer = 0
                Dim sb As New StringBuilder("{")

                Try

                    ' These are the rows matching the command key; they set the TOTAL count and
                    ' supply the child keys.
                    Dim rows As Datasets.cemfuDataSet.docFTVRSchedaARRow() = cmdhelper.Filter(dsOggetto.docFTVRSchedaAR)

                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        Dim addchild As Boolean = command.ChildTables.Contains("docFTVRSchedaARCampo")
                        Dim childhelper As IDataObject(Of DataSet) = Nothing
                        ' TOTAL counts every matching row, unchanged ones included, while UPDATE
                        ' reports what the adapter actually wrote.
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        If rows.Length = 1 Then
                            Dim row As Datasets.cemfuDataSet.docFTVRSchedaARRow = CType(rows(0), Datasets.cemfuDataSet.docFTVRSchedaARRow)
                            ' An unchanged single row is not sent to the adapter, so the summary
                            ' then has no UPDATE entry.
                            If (row.RowState <> DataRowState.Unchanged) Then
                                Using da As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                                    iRetCode = da.Update(row)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, iRetCode)
                            End If

                            ' The child update runs whatever the parent row's state, so edited
                            ' child rows under an unchanged parent are still saved.
                            If (addchild) Then
                                If childhelper Is Nothing Then childhelper = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                Dim coco As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", CType(row.GUID, Object))
                                coco.KeyType = enKeyType.Parent
                                childhelper.Update(ds, coco)
                            End If
                        Else
                            Dim sbguid As StringBuilder = Nothing
                            ' GUIDs come from every matching row before the state filter below, so
                            ' children of unchanged parents are included too.
                            If (addchild) Then
                                For Each row As Datasets.cemfuDataSet.docFTVRSchedaARRow In rows
                                    If sbguid Is Nothing Then
                                        sbguid = New StringBuilder(row.GUID.ToString)
                                    Else
                                        sbguid.Append(";")
                                        sbguid.Append(row.GUID.ToString)
                                    End If
                                Next

                            End If

                            ' The second filter keeps only Added and ModifiedCurrent rows, so this
                            ' adapter call does inserts and updates only. Parents are written
                            ' before the child cascade, and deletions are left to the final step.
                            rows = cmdhelper.Filter(dsOggetto.docFTVRSchedaAR, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                Using da As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                                    iRetCode = da.Update(rows)
                                End Using
                                sb.AppendFormat("UPDATE.{0}={1};", Table, iRetCode)
                            End If

                            If sbguid IsNot Nothing Then
                                If childhelper Is Nothing Then childhelper = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo", True, False)
                                Dim coco As DataObjectCommand = command.GetCopy(command.Name + ".docFTVRSchedaARCampo", "docFTVRSchedaARCampo", CType(sbguid.ToString, Object))
                                coco.KeyType = enKeyType.ParentList
                                childhelper.Update(ds, coco)
                            End If
                        End If
                    End If

                    ' (deleted)
                    rows = CType(CType(dsOggetto.docFTVRSchedaAR, DataTable).Select(String.Empty, String.Empty, DataViewRowState.Deleted), Datasets.cemfuDataSet.docFTVRSchedaARRow())
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        Using da As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                            iRetCode = da.Update(rows)
                        End Using
                        sb.AppendFormat("DELETE.{0}={1};", Table, iRetCode)
                    End If
                Catch dbex As DBConcurrencyException
                    sb.Append("!")
                    sb.Append(dbex.Message)
                    command.LastException = dbex
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch ex As Exception
                    sb.Append("!")
                    sb.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' The closing brace and the ReturnValue assignment happen on success and on
                    ' failure alike.
                    sb.Append("}")
                    command.ReturnValue = sb.ToString
                End Try
            End Using
        End If
        ' AfterUpdate also runs after an aborted update.
        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function


    ''' <summary>
    ''' Only the name "fillindex", in any letter case, does work; any other name just passes through
    ''' the Before/After calls. Its ReturnValue becomes the clIndexDataset.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

        If DataObjectHelper.BeforeExecute(Me, ds, command) Then
            ' Switch on the command name
            Select Case command.Name.ToLowerInvariant
                Case "fillindex"
                    command.ReturnValue = FillIndex(ds, command)
            End Select
        End If

        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds
    End Function

#End Region

#Region "Properties"

    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObjectLinked.Companions
        Get
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent As DataObjectFactory Implements IDataObjectLinked.FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing or an empty string brings back the default name on the next read.
    ''' </summary>
    Public Property Table As String Implements IDataObject(Of DataSet).Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then sDataObjectTable = "docFTVRSchedaAR"
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Builds the Select expression for the helper's key type. ItemList matches a row when its GUID
    ''' text occurs anywhere in the joined list; with "a;b", a row whose GUID is b matches.
    ''' </summary>
    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of Datasets.cemfuDataSet.docFTVRSchedaARRow, Datasets.cemfuDataSet.docFTVRSchedaARDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of Datasets.cemfuDataSet.docFTVRSchedaARRow, Datasets.cemfuDataSet.docFTVRSchedaARDataTable))
        Dim sFilter As String = String.Empty
        Select Case sender.KeyType
            Case enKeyType.Item
                sFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
            Case enKeyType.Parent
                sFilter = String.Format(" GUIDP_VRScheda = '{0}'", sender.SingleRecord)
            Case enKeyType.ItemList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                ' This is the same substring match as the ItemList case, tested against the
                ' parent column instead of GUID.
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_VRScheda,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                ' With no key type the expression is empty, so every row in the requested state is
                ' returned.
                sFilter = String.Empty
        End Select
        ' With State None, the two-argument Select returns current rows; otherwise the caller's
        ' state is applied, such as Update's Added Or ModifiedCurrent.
        If e.State = DataViewRowState.None Then
            e.Rows = CType(e.Table.Select(sFilter, e.Order), Datasets.cemfuDataSet.docFTVRSchedaARRow())
        Else
            e.Rows = CType(e.Table.Select(sFilter, e.Order, e.State), Datasets.cemfuDataSet.docFTVRSchedaARRow())
        End If
    End Sub

#End Region

#Region "Index Dataset"
    ''' <summary>
    ''' Selects GUID and parent GUID for the keyed rows and gives each one a new GUID in the index,
    ''' mapping its parent through earlier replacements. It stores the old GUID list under this
    ''' table's name, repeats the process for the child, and queues delete statements for those
    ''' GUIDs.
    ''' </summary>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
#Region "Var Declaration"

        Dim sMultipleKey As String = String.Empty
        Dim uSingleKey As Guid = Guid.Empty
        Dim oCurrIndex As clIndexDataset = Nothing
        Dim sKeysParam As String = Nothing

#End Region

#Region "Initialize Fields"

        ' A Guid key is a single key. A string with ";" stays a list. A string without ";" is
        ' parsed as a Guid, and New Guid throws if it is not one. Nothing or an empty string
        ' leaves both keys empty.
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                uSingleKey = CType(command.KeyValue, Guid)
            Else
                sMultipleKey = command.KeyValue.ToString
                If Not (String.IsNullOrEmpty(sMultipleKey)) AndAlso Not (sMultipleKey.Contains(";")) Then
                    uSingleKey = New Guid(sMultipleKey)
                    sMultipleKey = String.Empty
                End If
            End If
        End If
#End Region


        ' Reusing the index already in ReturnValue lets the caller pass its GUID mappings in, so
        ' FindReplaceGUID below can resolve parent GUIDs.
        oCurrIndex = TryCast(command.ReturnValue, clIndexDataset)
        If oCurrIndex Is Nothing Then
            oCurrIndex = New clIndexDataset
        End If

#Region "Predisposizione SQL"
        Dim sql As New StringBuilder("SELECT GUID, GUIDP_VRScheda")

        Dim sqlfrom As New StringBuilder
        sqlfrom.Append(" FROM docFTVRSchedaAR")

        Dim bfirst As Boolean = False
        ' List keys go through the @keys parameter. With no key, the parent list stored in the
        ' index under "docFTVRScheda" is used, or else that entry's last item GUID. A single GUID
        ' is written into the SQL text.
        If Not String.IsNullOrEmpty(sMultipleKey) Then

            sqlfrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@keys, ';') ) ")
            sKeysParam = sMultipleKey
            bfirst = True
        Else
            If uSingleKey = Guid.Empty Then
                ' This entry is read in the same ";"-joined form this method writes for its own
                ' table further down.
                Dim oGuidPar = oCurrIndex("docFTVRScheda")
                If Not String.IsNullOrEmpty(CStr(oGuidPar)) Then
                    sqlfrom.Append(" WHERE GUIDP_VRScheda IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@keys, ';') ) ")
                    sKeysParam = CStr(oGuidPar)
                    bfirst = True
                Else
                    sqlfrom.AppendFormat(" WHERE GUIDP_VRScheda = '{0}'", oCurrIndex.GetLastItemGUID("docFTVRScheda").ToString)
                    bfirst = True
                End If

            Else
                sqlfrom.AppendFormat(" WHERE GUID = '{0}' ", uSingleKey.ToString)
                bfirst = True
            End If
        End If

        If sqlfrom IsNot Nothing Then
            sql.Append(sqlfrom.ToString)
        End If

#End Region

        ' The same progress label is logged at 0 before the query and at 1 after it.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, Framework.App.BaseApp.GetString("analisi")), 0)

        Dim eGUIDs As StringBuilder = Nothing

        ' The query runs on its own SqlConnection, built from the connection string registered as
        ' "doDocFTVRSchedaAR.FillIndex", not through the table adapters.
        Using local_connection As New System.Data.SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTVRSchedaAR.FillIndex").ConnectionString)
            local_connection.Open()
            Using local_command As New System.Data.SqlClient.SqlCommand(sql.ToString, local_connection)
                ' The parameter exists only when a list branch wrote @keys into the WHERE clause.
                If sKeysParam IsNot Nothing Then
                    local_command.Parameters.AddWithValue("@keys", sKeysParam)
                End If

                Dim local_reader As SqlDataReader = local_command.ExecuteReader
                Dim local_lastProg As Integer = 0
                While local_reader.Read

                    ' Each source row gets a fresh GUID, and its parent is mapped through
                    ' replacements already in the index. The new pair is then appended, so later
                    ' FindReplaceGUID calls on this shared index can map this row.
                    Dim gOldGUID As Guid = local_reader("GUID")
                    Dim gNewGUID As Guid = Guid.NewGuid

                    Dim gOldFather As Guid = local_reader("GUIDP_VRScheda")
                    Dim gNewFather As Guid = oCurrIndex.FindReplaceGUID(gOldFather)

                    oCurrIndex.AddIndexRow(gOldGUID, gOldFather, gNewGUID, gNewFather, "GUIDP_VRScheda", "docFTVRSchedaAR")
                    oCurrIndex.AppendReplaceGUID(gOldGUID, gNewGUID)

                    ' The first GUID is written without a separator, giving "g1;g2;…". If the
                    ' query returns no rows, eGUIDs stays Nothing and everything below is skipped.
                    If eGUIDs Is Nothing Then
                        eGUIDs = New StringBuilder(1024)
                    Else
                        eGUIDs.Append(";")
                    End If
                    eGUIDs.Append(gOldGUID.ToString)

                End While
                local_reader.Close()
            End Using
            local_connection.Close()
        End Using

        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, Framework.App.BaseApp.GetString("analisi")), 1)
        command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, Framework.App.BaseApp.GetString("analisi")), 1)

        If eGUIDs IsNot Nothing Then
            Dim sGUIDs As String = eGUIDs.ToString
            ' The list is stored under this table's name, in the same form that is read for
            ' "docFTVRScheda" above.
            oCurrIndex("docFTVRSchedaAR") = sGUIDs

            If command.ChildTables.Contains("docFTVRSchedaARCampo") Then
                Dim helper As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRSchedaARCampo")
                If helper IsNot Nothing Then
                    ' The child gets a "FillIndex" command with no key, and ReturnValue is set to
                    ' this same index, so the child's mappings are added to it.
                    Dim comm As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    comm.ReturnValue = oCurrIndex
                    helper.Execute(ds, comm)
                End If

            End If

            '' delete physically
            If bfirst Then
                ' The GUID list goes into each statement as a literal split on ";". This call uses
                ' the overload without a number, while the relRTFAllegato and Statistiche deletes
                ' pass Integer.MaxValue - 1 and Integer.MaxValue.
                oCurrIndex.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                             "docFTVRSchedaAR",
                                                             "GUID",
                                                             sGUIDs, ";"),
                                               Framework.App.BaseApp.GetString("analisi"))

                oCurrIndex.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                                "relRTFAllegato",
                                                                "GUIDP_RTFField",
                                                                sGUIDs, ";"), String.Format(RELSFORATTACH_MASK, Framework.App.BaseApp.GetString("analisi")))


                oCurrIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                             "Statistiche",
                                                             "GUID",
                                                             sGUIDs, ";"), String.Format(STATSFOR_MASK, Framework.App.BaseApp.GetString("analisi")))


            End If
        End If

        ' This is the same index instance that was received or created, and Execute stores it in
        ' ReturnValue.
        Return oCurrIndex
    End Function

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Public constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Must be present in order to use the command design pattern
    End Sub

#End Region

End Class
