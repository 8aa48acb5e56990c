' Loads, saves and indexes the project rows of cemfuDataSet for the data-object framework, under
' the "Progetto" name. Fill chooses a Progetto table adapter query from the key type that the
' command helper works out. When the command lists them as child tables, Fill then loads the
' Macchina table and the ProgettoLineaView view. Update writes new and changed projects, then the
' requested child tables, and deletes projects last. Execute sends a "FillIndex" command to
' FillIndex, which reads project and Azienda GUIDs from SQL Server into a clIndexDataset, gives
' each project a new GUID, passes the same index to the Macchina data object and queues delete
' statements.
Imports System.Data.SqlClient
Imports System.Text
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library.Enums

''' <summary>
''' DataObject che si occupa del caricamento del dataset.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "Progetto")> _
Public Class doProgetto
    Implements IDataObject(Of DataSet)

#Region "Protected Members"
    ''' <summary>
    ''' Helpers di caricamento dati.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing

    ''' <summary>
    ''' Factory padre.
    ''' </summary>
    Private cFactoryParent As DataObjectFactory = Nothing

    ''' <summary>
    ''' Tabella di caricamento.
    ''' </summary>
    Private sDataObjectTable As String = String.Empty

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Load.
    ''' </summary>
    Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Fill

        ' Loading happens only when BeforeFill returns True. AfterFill still runs and the same ds
        ' is returned, so a vetoed fill hands back the dataset untouched.
        If DataObjectHelper.BeforeFill(Me, ds, command) = True Then
            ' The helper is built from the command and works out KeyType, SingleRecord and
            ' MultipleRecords. cmdhelper_Filter is passed in so the helper can select rows from
            ' the in-memory Progetto table by the same key rules that the adapter queries use.
            Using cmdHelper As New DataObjectCommandHelper(Of cemfuDataSet.ProgettoRow, cemfuDataSet.ProgettoDataTable)(command, AddressOf cmdhelper_Filter)
                ' ds must be a cemfuDataSet: any other type leaves theDatadet Nothing, and the
                ' first table access below then throws.
                Dim theDatadet As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim nRecords As Integer = 0

                Using theAdapter As New cemfuDataSetTableAdapters.ProgettoTableAdapter
                    ' Load parameters keyed by String.Empty belong to the main Progetto table,
                    ' while child tables are looked up by their own names. Without parameters the
                    ' adapter keeps its own ClearBeforeFill and FillLoadOption settings.
                    If command.LoadParameters(String.Empty) IsNot Nothing Then
                        theAdapter.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        theAdapter.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    End If
                    ' Item loads one project, Parent loads all projects of one Azienda,
                    ' and ItemList and ParentList take ";"-separated lists of project or
                    ' Azienda GUIDs. Any other key type loads the whole table.
                    Select Case cmdHelper.KeyType
                        Case Enums.enKeyType.Item
                            nRecords = theAdapter.FillByProgettoGUID(theDatadet.Progetto, cmdHelper.SingleRecord)
                        Case Enums.enKeyType.Parent
                            nRecords = theAdapter.FillByAziendaGUID(theDatadet.Progetto, cmdHelper.SingleRecord)
                        Case Enums.enKeyType.ItemList
                            nRecords = theAdapter.FillByItemList(theDatadet.Progetto, cmdHelper.MultipleRecords, ";")
                        Case Enums.enKeyType.ParentList
                            nRecords = theAdapter.FillByParentList(theDatadet.Progetto, cmdHelper.MultipleRecords, ";")
                        Case Else
                            nRecords = theAdapter.Fill(theDatadet.Progetto)
                    End Select
                End Using

                ' Child tables load only when the command names them. They load after the projects
                ' and reuse the same key from cmdHelper.
                If command.ChildTables.Contains("Macchina") Then
                    Using theAdapter As New cemfuDataSetTableAdapters.MacchinaTableAdapter
                        If command.LoadParameters("Macchina") IsNot Nothing Then
                            theAdapter.ClearBeforeFill = command.LoadParameters("Macchina").ClearBeforeFill
                            theAdapter.GetAdapter.FillLoadOption = command.LoadParameters("Macchina").FillLoadOption
                        End If
                        ' For both Item and Parent, machines are filtered by project GUID
                        ' using SingleRecord.
                        Select Case cmdHelper.KeyType
                            Case Enums.enKeyType.Item
                                theAdapter.FillByProgettoGUID(theDatadet.Macchina, cmdHelper.SingleRecord)
                            Case Enums.enKeyType.Parent
                                theAdapter.FillByProgettoGUID(theDatadet.Macchina, cmdHelper.SingleRecord)
                            Case Enums.enKeyType.ItemList
                                ' For ItemList, the project GUID list is passed to the Macchina
                                ' parent-list query, because the project is the parent key of a
                                ' machine. The ParentList case that follows loads no machines at
                                ' all.
                                theAdapter.FillByParentList(theDatadet.Macchina, cmdHelper.MultipleRecords, ";")
                            Case Enums.enKeyType.ParentList
                            Case Else
                                theAdapter.Fill(theDatadet.Macchina)
                        End Select
                    End Using
                End If

                If command.ChildTables.Contains("ProgettoLineaView") Then
                    ' A failure while loading the view is appended to the global logger and
                    ' swallowed, so Fill still returns the projects and machines already loaded.
                    Try
                        Using theAdapter As New cemfuDataSetTableAdapters.ProgettoLineaViewTableAdapter
                            If command.LoadParameters("ProgettoLineaView") IsNot Nothing Then
                                theAdapter.ClearBeforeFill = command.LoadParameters("ProgettoLineaView").ClearBeforeFill
                                theAdapter.GetAdapter.FillLoadOption = command.LoadParameters("ProgettoLineaView").FillLoadOption
                            End If
                            ' Only the Item key and unrecognised key types fill this view. The
                            ' other key types leave the table as it was.
                            Select Case cmdHelper.KeyType
                                Case Enums.enKeyType.Item
                                    theAdapter.FillByProgettoGUID(theDatadet.ProgettoLineaView, cmdHelper.SingleRecord)
                                Case Enums.enKeyType.Parent
                                Case Enums.enKeyType.ItemList
                                Case Enums.enKeyType.ParentList

                                Case Else
                                    theAdapter.Fill(theDatadet.ProgettoLineaView)
                            End Select
                        End Using
                    Catch ex As Exception
                        App.BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If

            End Using
        End If

        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function


    ''' <summary>
    ''' Update.
    ''' </summary>
    Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Update

        Dim theDatadet As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' As in Fill, nothing is written unless BeforeUpdate returns True, while AfterUpdate still
        ' runs afterwards.
        If DataObjectHelper.BeforeUpdate(Me, theDatadet, command) = True Then

            Dim nRecords As Integer = 0
            ' Gathers a row count for each adapter call. For example, two inserted projects, no
            ' child tables and one deleted project give " returns  Progetto=2 Progetto=1".
            Dim msg As String = " returns "

            Try
                Using theAdapter As New cemfuDataSetTableAdapters.ProgettoTableAdapter
                    ' Only Added and ModifiedCurrent rows are sent here. Deleted projects are held
                    ' back until the child tables have been written, so child rows are saved
                    ' between the project inserts and the project deletes.
                    nRecords = theAdapter.Update(theDatadet.Progetto.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    msg = String.Concat(msg, " Progetto=", nRecords)
                    If command.ChildTables.Contains("Macchina") Then
                        Using theMacchinaAdapter As New cemfuDataSetTableAdapters.MacchinaTableAdapter
                            ' The whole Macchina table is passed, so its inserts, updates and
                            ' deletes all go out in this one call.
                            nRecords = theMacchinaAdapter.Update(theDatadet.Macchina)
                            msg = String.Concat(msg, " Maccbina=", nRecords)
                        End Using
                    End If
                    If command.ChildTables.Contains("UtenteAutorizzazione") Then
                        Using theUtAutorizzazioneAdapter As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                            ' Only added and modified authorisation rows are sent; this method
                            ' writes no deleted rows of this table.
                            nRecords = theUtAutorizzazioneAdapter.Update(theDatadet.UtenteAutorizzazione.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            msg = String.Concat(msg, " UtenteAutorizzazione=", nRecords)
                        End Using
                    End If
                    ' alla fine dell'update
                    nRecords = theAdapter.Update(theDatadet.Progetto.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    msg = String.Concat(msg, " Progetto=", nRecords)
                End Using
            Catch ex As DBConcurrencyException
                ' Both catch blocks record the error on the command and set Aborted
                ' instead of rethrowing. Rows already written by earlier adapter calls are not
                ' rolled back here.
                msg = String.Concat(msg, " ", ex.Message)
                command.LastException = ex
                command.CommandState = Enums.enDataObjectCommandState.Aborted
            Catch ex As Exception
                msg = String.Concat(msg, " ", ex.Message)
                command.LastException = ex
                command.CommandState = Enums.enDataObjectCommandState.Aborted
            Finally
                ' Runs on success and on failure alike, so ReturnValue always holds the counts
                ' gathered up to any error, followed by its message.
                command.ReturnValue = msg
            End Try
        End If

        DataObjectHelper.AfterUpdate(Me, theDatadet, command)

        Return ds
    End Function

    ''' <summary>
    ''' Execute.
    ''' </summary>
    Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of DataSet).Execute

        If DataObjectHelper.BeforeExecute(Me, ds, command) = True Then

            ' Command names match without regard to case. "FillIndex" is the only name handled;
            ' any other name leaves ReturnValue as it was.
            Select Case command.Name.ToLowerInvariant
                Case "fillindex"
                    ' FillIndex reuses a clIndexDataset already held in ReturnValue and returns
                    ' it, so this assignment keeps one index object flowing through chained calls.
                    command.ReturnValue = FillIndex(ds, command)
            End Select

        End If

        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds

    End Function

    ''' <summary>
    ''' Companions list.
    ''' </summary>
    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    ''' <summary>
    ''' Factory parent.
    ''' </summary>
    Public Property FactoryParent() As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Tabella di riferimento.
    ''' </summary>
    Public Property Table() As String Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
        Get
            ' A Nothing or empty value, including one set on purpose, reads back as "Progetto",
            ' which is then stored.
            If String.IsNullOrEmpty(sDataObjectTable) = True Then
                sDataObjectTable = "Progetto"
            End If
            Return sDataObjectTable
        End Get
        Set(ByVal value As String)
            sDataObjectTable = value
        End Set
    End Property


    ''' <summary>
    ''' CmdHelper_Filter().
    ''' </summary>
    ''' <remarks>
    ''' Permette di specificare i filtri per ciascuna tabella.
    ''' </remarks>
    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.ProgettoRow, cemfuDataSet.ProgettoDataTable), _
                                ByVal e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.ProgettoRow, cemfuDataSet.ProgettoDataTable))

        Dim sFilter As String = String.Empty

        ' Builds a DataTable.Select expression that mirrors the adapter queries in Fill. Item and
        ' Parent compare GUID or GUIDP_Azienda with SingleRecord. The list cases test whether the
        ' text of the row key occurs anywhere inside the ";"-separated list.
        Select Case sender.KeyType
            Case enKeyType.Item
                sFilter = String.Format(" GUID = '{0}'", sender.SingleRecord)
            Case enKeyType.Parent
                sFilter = String.Format(" GUIDP_Azienda = '{0}' ", sender.SingleRecord)
            Case enKeyType.ItemList
                ' For example, with MultipleRecords "a;b" the expression becomes " 'a;b' LIKE '%'
                ' + CONVERT(GUID,'System.String') + '%' ", which is true for a row whose GUID text
                ' is a or b.
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                sFilter = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Azienda,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                ' An empty filter makes Select return every current row.
                sFilter = String.Empty
        End Select

        ' DataViewRowState.None is read as "no state requested", so the one-argument Select is
        ' used. Any other state is passed through with no sort order.
        If e.State = DataViewRowState.None Then
            e.Rows = e.Table.Select(sFilter)
        Else
            e.Rows = e.Table.Select(sFilter, String.Empty, e.State)
        End If

    End Sub


    ''' <summary>
    ''' FillIndex.
    ''' </summary>
    ''' <remarks>
    ''' Non usiamo doDataLoaderIndexDS e QueryDataTable in quanto il FillIndex è troppo anomalo
    ''' rispetto agli Altri.
    ''' </remarks>
    Public Function FillIndex(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As clIndexDataset
        ' KeyValue sets the scope. A Guid selects one project, and a string containing ";" is a
        ' list of projects. A string without ";" is parsed as one GUID, and the Guid constructor
        ' throws on bad text. Nothing or an empty string selects projects by Azienda instead.
        Dim filterkeyList As String = String.Empty
        Dim filterKeyGUID As Guid = Guid.Empty
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                filterKeyGUID = CType(command.KeyValue, Guid)
            Else
                filterkeyList = command.KeyValue.ToString
                If String.IsNullOrEmpty(filterkeyList) = False AndAlso filterkeyList.Contains(";") = False Then
                    filterKeyGUID = New Guid(filterkeyList)
                    filterkeyList = String.Empty
                End If
            End If
        End If

        ' Reuses an index dataset passed in through ReturnValue, so entries from earlier steps
        ' build up in one clIndexDataset. A new one is made only when none is there.
        Dim dsIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If dsIndex Is Nothing Then
            dsIndex = New clIndexDataset
        End If

        Dim sb As New StringBuilder("SELECT GUID, GUIDP_Azienda")
        Dim sbFrom As New StringBuilder(" FROM Progetto")
        Dim sbOrderby As String = String.Empty
        Dim hasWhere As Boolean = False
        Dim sqlListValue As String = Nothing

        If String.IsNullOrEmpty(filterkeyList) = False Then
            ' The list goes in as the @list parameter. dbo.F_Split is called with ";" as the
            ' separator, and each Value it returns is cast to uniqueidentifier for the IN test.
            sbFrom.AppendFormat(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, '{0}') ) ", ";")
            sqlListValue = filterkeyList
            hasWhere = True
        ElseIf filterKeyGUID = Guid.Empty Then
            ' prima volta 
            Dim previousValue = dsIndex("Azienda")
            ' With no key, the index's "Azienda" entry decides. A stored list of Azienda GUIDs
            ' selects all their projects, ordered by Azienda. Otherwise only the projects of the
            ' GUID returned by GetLastItemGUID("Azienda") are read.
            If String.IsNullOrEmpty(previousValue) = False Then
                ' abbiamo utilizzi multipli
                sbFrom.AppendFormat(" WHERE GUIDP_Azienda IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, '{0}') ) ", ";")
                sqlListValue = CStr(previousValue)
                sbOrderby = " ORDER BY GUIDP_Azienda ASC "
                hasWhere = True
            Else
                sbFrom.AppendFormat(" WHERE GUIDP_Azienda = '{0}' ", dsIndex.GetLastItemGUID("Azienda").ToString())
                hasWhere = True
            End If
        Else
            sbFrom.AppendFormat(" WHERE GUID = '{0}' ", filterKeyGUID.ToString)
            hasWhere = True
        End If

        If sbFrom IsNot Nothing Then
            sb.Append(sbFrom.ToString)
            If String.IsNullOrEmpty(sbOrderby) = False Then
                sb.Append(sbOrderby)
            End If
        End If

        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("progetti")), 0)

        Dim sLista As StringBuilder = Nothing

        ' The connection string is fetched under the "doProgetto.FillIndex" name, and the
        ' connection and command are disposed when their blocks end.
        Using cn As New SqlConnection(Jallavik.Framework.App.BaseApp.Current.ConnectionMan.MyConnection("doProgetto.FillIndex").ConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(sb.ToString(), cn)
                If sqlListValue IsNot Nothing Then
                    cmd.Parameters.AddWithValue("@list", sqlListValue)
                End If
                Dim dr As SqlDataReader = cmd.ExecuteReader
                Dim itemGUID As Guid = Nothing
                Dim newGUID As Guid = Nothing
                Dim parentGUID As Guid = Nothing
                Dim parentNewGUID As Guid = Nothing
                ' Each row gets a new random GUID. The Azienda's replacement GUID is looked up
                ' with FindReplaceGUID, and the project's own old-to-new pair is recorded with
                ' AppendReplaceGUID for later lookups.
                While dr.Read
                    itemGUID = dr("GUID")
                    newGUID = Guid.NewGuid()
                    parentGUID = dr("GUIDP_Azienda")
                    parentNewGUID = dsIndex.FindReplaceGUID(parentGUID)

                    ' tutte le volte
                    dsIndex.AddIndexRow(itemGUID, parentGUID, newGUID, parentNewGUID, "GUIDP_Azienda", "Progetto")
                    ' solo questo
                    dsIndex.AppendReplaceGUID(itemGUID, newGUID)
                    ' Builds the ";"-separated list of the original project GUIDs. The first row
                    ' creates the builder, and each later row adds a separator first, so rows g1
                    ' and g2 give "g1;g2". With no rows, sLista stays Nothing.
                    If sLista Is Nothing Then
                        sLista = New StringBuilder(1024)
                    Else
                        sLista.Append(";")
                    End If
                    sLista.Append(itemGUID.ToString)

                End While
                dr.Close()
            End Using
            cn.Close()
        End Using

        ' Progress for this step is logged at 0 before the query and at 1 after it, and the
        ' command's progress bar is also set to 1.
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("progetti")), 1)
        command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, App.BaseApp.GetString("progetti")), 1)

        ' When the query returned no projects, nothing is stored under "Progetto", the Macchina
        ' object is not called and no delete commands are queued.
        If sLista IsNot Nothing Then
            Dim idList As String = sLista.ToString
            ' Stored under "Progetto" so a later step can read these GUIDs from the index, in the
            ' same way this method reads the "Azienda" entry.
            dsIndex("Progetto") = idList

            If command.ChildTables.Contains("Macchina") Then

                ' FactoryParent must already be set here. The Macchina data object gets a copy of
                ' the command named "FillIndex", with the same progress and this index in
                ' ReturnValue, so it works on the same clIndexDataset.
                Dim childDO As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Macchina")

                If childDO IsNot Nothing Then
                    Dim cmd As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmd.ReturnValue = dsIndex
                    childDO.Execute(ds, cmd)
                End If

            End If

            If hasWhere = True Then
                ' Queues three deletes: the projects just read, by GUID; relRTFAllegato rows whose
                ' GUIDP_RTFField is in the list; and Statistiche rows, by GUID. idList is written
                ' into each statement's text and split on ";" by dbo.F_Split. The relRTFAllegato
                ' and Statistiche calls pass Integer.MaxValue - 1 and Integer.MaxValue as their
                ' first argument.
                dsIndex.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Progetto", "GUID", idList, ";"), _
                                            Jallavik.Framework.App.BaseApp.GetString("progetti"))
                dsIndex.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", idList, ";"), _
                                                            String.Format(RELSFORATTACH_MASK, Jallavik.Framework.App.BaseApp.GetString("progetti")))
                dsIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", idList, ";"), _
                                            String.Format(STATSFOR_MASK, Jallavik.Framework.App.BaseApp.GetString("progetti")))
            End If
        End If

        Return dsIndex

    End Function

#End Region

End Class
