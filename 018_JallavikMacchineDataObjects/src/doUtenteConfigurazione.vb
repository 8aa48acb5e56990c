' Loads, saves and runs named operations on the UtenteConfigurazione table of the typed
' cemfuDataSet. Fill first tries three named fills in priFillLegacy, and otherwise picks a
' table-adapter fill by the command's key type, adding global rows when the table's load
' parameters carry a "Global" entry. Update picks rows through the same filter callback, then
' writes every pending delete, and reports counts as a brace-wrapped string in ReturnValue.
' Execute dispatches by lower-cased command name to helpers that move data between
' UtenteConfigurazione rows and an object the caller puts in ReturnValue: text models as XML,
' file-sharing profiles as encrypted XML, logger settings as JSON, and a demo-date setting. Those
' helpers load through Fill and save through Update or priUpdate. Each public entry point calls a
' DataObjectHelper Before method that gates the work and an After method that runs even when the
' Before call returned False.
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework


''' <summary>
''' The attribute pairs the class with "cemfu.sqlclient" and "UtenteConfigurazione"; the second
''' string is also the default that Table falls back to.
''' </summary>
<DataObject("cemfu.sqlclient", "UtenteConfigurazione")>
Public Class doUtenteConfigurazione
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Returns the same ds it was given, loaded in place. When command.Name is FillModelli,
    ''' FillAvatar or FillFileSharing, priFillLegacy does the load and the key-type switch below is
    ''' skipped.
    ''' </summary>
    Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As Library.DataObjectCommand) As System.Data.DataSet Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill

        ' When BeforeFill returns False nothing is loaded, but AfterFill below still runs.
        If DataObjectHelper.BeforeFill(Me, ds, command) = True Then


            Dim dsCEM As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)

            ' priFillLegacy returns False for every command name other than its three, and only
            ' then does the generic key-based load run.
            If Me.priFillLegacy(dsCEM, command) = False Then

                ' The helper supplies KeyType, SingleRecord and MultipleRecords from the command;
                ' cmdhelper_Filter is handed over as its filter callback, which Update uses
                ' through Filter.
                Using fillhelper As New DataObjectCommandHelper(Of Datasets.cemfuDataSet.UtenteConfigurazioneRow, Datasets.cemfuDataSet.UtenteConfigurazioneDataTable)(command, AddressOf cmdhelper_Filter)

                    Dim nRC As Integer = 0

                    Using taFill As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()

                        ' Load parameters under the empty key set adapter-wide options: whether
                        ' the table is emptied before filling and the LoadOption used to merge
                        ' incoming rows into existing ones. Without them the adapter keeps its
                        ' defaults.
                        If Not command.LoadParameters(String.Empty) Is Nothing Then
                            taFill.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                            taFill.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                        End If

                        ' Item with a configuration GUID loads that one row, Parent with a user
                        ' GUID loads all of that user's rows, the two list kinds take
                        ' ';'-separated text, and any other key type loads the whole table.
                        Select Case fillhelper.KeyType

                            Case Enums.enKeyType.Item
                                nRC = taFill.FillByConfigurazioneGUID(dsCEM.UtenteConfigurazione, fillhelper.SingleRecord)

                            Case Enums.enKeyType.Parent
                                nRC = taFill.FillByUtenteGUID(dsCEM.UtenteConfigurazione, fillhelper.SingleRecord)

                            Case Enums.enKeyType.ItemList
                                ' MultipleRecords is a ';'-separated list of configuration
                                ' GUIDs, and ParentList below takes user GUIDs in the same
                                ' form.
                                nRC = taFill.FillByItemList(dsCEM.UtenteConfigurazione, fillhelper.MultipleRecords, ";")

                            Case Enums.enKeyType.ParentList
                                nRC = taFill.FillByParentList(dsCEM.UtenteConfigurazione, fillhelper.MultipleRecords, ";")

                            Case Else
                                nRC = taFill.Fill(dsCEM.UtenteConfigurazione)

                        End Select

                        'AGGIUNTA GLOBAL
                        If Not command.LoadParameters(Me.Table) Is Nothing AndAlso Not command.LoadParameters(Me.Table).Configuration("Global") Is Nothing Then
                            ' Reached only when the table-specific parameters carry a Global
                            ' entry. Their ClearBeforeFill and FillLoadOption replace the ones set
                            ' above, so with ClearBeforeFill True the table is emptied before
                            ' FillByGlobal and the rows loaded by the key-based fill are dropped.
                            taFill.ClearBeforeFill = command.LoadParameters(Me.Table).ClearBeforeFill
                            taFill.GetAdapter.FillLoadOption = command.LoadParameters(Me.Table).FillLoadOption
                            ' The global rows are added to the count; under the same Global flag,
                            ' cmdhelper_Filter ORs GUIDP_Utente IS NULL into its selection.
                            nRC += taFill.FillByGlobal(dsCEM.UtenteConfigurazione)
                        End If

                    End Using

                End Using

            End If

        End If

        ' Runs whether or not BeforeFill allowed the load.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Saves the rows the command's key selects, then every deleted row in the table. ReturnValue
    ''' receives a summary such as "{TOTAL.UtenteConfigurazione=3;UPDATE.UtenteConfigurazione=2;}",
    ''' or on failure "!" and the exception message before the closing brace. Exceptions are not
    ''' rethrown; callers read LastException and CommandState.
    ''' </summary>
    Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As Library.DataObjectCommand) As System.Data.DataSet Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).Update

        If DataObjectHelper.BeforeUpdate(Me, ds, command) = True Then

            Using updatehelper As New DataObjectCommandHelper(Of Datasets.cemfuDataSet.UtenteConfigurazioneRow, Datasets.cemfuDataSet.UtenteConfigurazioneDataTable)(command, AddressOf cmdhelper_Filter)

                Dim dsCEM As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)

                Dim nRC As Integer = 0
                ' Entries are appended as "KIND.Table=count;" and the Finally block adds the
                ' closing brace.
                Dim sbReturnValue As New System.Text.StringBuilder("{")

                Try

                    ' Filter goes through cmdhelper_Filter with no row state, so DataTable.Select
                    ' returns current rows only; deleted rows never appear here and are handled
                    ' separately below.
                    Dim rows As Datasets.cemfuDataSet.UtenteConfigurazioneRow() = updatehelper.Filter(dsCEM.UtenteConfigurazione)

                    If Not rows Is Nothing AndAlso rows.Length > 0 Then
                        sbReturnValue.AppendFormat("TOTAL.{0}={1};", Me.Table, rows.Length)

                        ' Example: the key matches 5 rows and 2 were edited, giving TOTAL=5 and,
                        ' after the second filter restricted to Added or ModifiedCurrent,
                        ' UPDATE=2. For a single row, its own RowState decides instead.
                        If rows.Length = 1 Then

                            Dim updaterow As Datasets.cemfuDataSet.UtenteConfigurazioneRow = rows(0)

                            ' An unchanged single row is not sent, so the summary then holds only
                            ' its TOTAL entry.
                            If Not updaterow.RowState = DataRowState.Unchanged Then
                                Using taUpdate As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                                    nRC = taUpdate.Update(updaterow)
                                End Using
                                sbReturnValue.AppendFormat("UPDATE.{0}={1};", Me.Table, nRC)
                            End If

                        Else

                            ' Passing a state makes cmdhelper_Filter use the Select overload with
                            ' state, so unchanged rows are not sent to the adapter.
                            Dim updaterows As Datasets.cemfuDataSet.UtenteConfigurazioneRow() = updatehelper.Filter(dsCEM.UtenteConfigurazione, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

                            If Not updaterows Is Nothing AndAlso updaterows.Length > 0 Then
                                Using taUpdate As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                                    nRC = taUpdate.Update(updaterows)
                                End Using
                                sbReturnValue.AppendFormat("UPDATE.{0}={1};", Me.Table, nRC)
                            End If

                        End If

                    End If

                    ' Deleted rows are taken from the whole table with no key filter, so every
                    ' pending delete is written, including rows outside the command's key. A
                    ' second TOTAL entry is appended for them, so the summary can hold two TOTAL
                    ' keys.
                    Dim deleterows As Datasets.cemfuDataSet.UtenteConfigurazioneRow() = TryCast(dsCEM.UtenteConfigurazione.Select(String.Empty, String.Empty, DataViewRowState.Deleted), Datasets.cemfuDataSet.UtenteConfigurazioneRow())

                    If Not deleterows Is Nothing AndAlso deleterows.Length > 0 Then
                        sbReturnValue.AppendFormat("TOTAL.{0}={1};", Me.Table, deleterows.Length)
                        Using taUpdate As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                            nRC = taUpdate.Update(deleterows)
                        End Using
                        sbReturnValue.AppendFormat("DELETE.{0}={1};", Me.Table, nRC)
                    End If

                Catch dbexc As DBConcurrencyException
                    ' A concurrency failure and any other exception are reported the same way: "!"
                    ' plus the message in the summary, the exception in LastException and the
                    ' state set to Aborted.
                    sbReturnValue.Append("!")
                    sbReturnValue.Append(dbexc.Message)
                    command.LastException = dbexc
                    command.CommandState = Enums.enDataObjectCommandState.Aborted
                Catch exc As Exception
                    sbReturnValue.Append("!")
                    sbReturnValue.Append(exc.Message)
                    command.LastException = exc
                    command.CommandState = Enums.enDataObjectCommandState.Aborted
                Finally
                    ' Runs on success and failure alike, so ReturnValue always ends with "}", e.g.
                    ' "{TOTAL.UtenteConfigurazione=1;!message}".
                    sbReturnValue.Append("}")
                    command.ReturnValue = sbReturnValue.ToString
                End Try
            End Using
        End If

        ' Runs even when BeforeUpdate returned False and nothing was saved.
        DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Unlike Fill, an empty cemfuDataSet is created when ds is not one, so every helper gets a
    ''' typed dataset; AfterExecute and FillIndex still receive the original ds. Command names are
    ''' compared lower-cased, and an unknown name does nothing between the Before and After calls.
    ''' </summary>
    Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As Library.DataObjectCommand) As System.Data.DataSet Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).Execute

        Dim dsCEM As Jallavik.Macchine.Datasets.cemfuDataSet = TryCast(ds, Jallavik.Macchine.Datasets.cemfuDataSet)

        If dsCEM Is Nothing Then dsCEM = New Jallavik.Macchine.Datasets.cemfuDataSet

        If DataObjectHelper.BeforeExecute(Me, dsCEM, command) = True Then

            Select Case command.Name.ToLower

                Case "fillindex"
                    ' FillIndex reuses a clIndexDataset already in ReturnValue, so repeated calls
                    ' add to the same index, and its result replaces ReturnValue.
                    command.ReturnValue = Me.FillIndex(ds, command)

                Case "getmodelli"
                    Me.priGetModelli(dsCEM, command)

                Case "setmodelli"
                    Me.priSetModelli(dsCEM, command)

                Case "getfilesharing"
                    Me.priGetFileSharing(dsCEM, command)

                Case "setfilesharing"
                    Me.priSetFileSharing(dsCEM, command)

                Case "setgloballogger"
                    ' The logger object the caller placed in ReturnValue is replaced by the
                    ' Boolean success flag.
                    command.ReturnValue = Me.priSetGlobalLogger(dsCEM, command)

                ' Both names share one method, which differs only when no global row exists:
                ' "resetdemodate" then adds one, "setdemodate" saves nothing.
                Case "setdemodate", "resetdemodate"
                    command.ReturnValue = Me.priResetDemoDate(dsCEM, command)

            End Select

        End If

        DataObjectHelper.AfterExecute(Me, ds, command)

        Return ds

    End Function

    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As Library.DataObjectFactory = Nothing

    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of Library.Interfaces.IDataObjectCompanion) Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).Companions
        Get
            ' Created on first read with capacity 10, so callers never get Nothing.
            If Me.lisCompanions Is Nothing Then Me.lisCompanions = New List(Of IDataObjectCompanion)(10)
            Return Me.lisCompanions
        End Get
    End Property

    Public Property FactoryParent() As Library.DataObjectFactory Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return Me.cFactoryParent
        End Get
        Set(ByVal value As Library.DataObjectFactory)
            Me.cFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for Table; Nothing or an empty value makes the getter restore the default.
    ''' Table is the key for the table-specific load parameters and the label in Update's summary.
    ''' </summary>
    Private sDataObjectTable As String = String.Empty
    Public Property Table() As String Implements Interfaces.IDataObject(Of DataSet).Table
        Get
            If String.IsNullOrEmpty(Me.sDataObjectTable) Then
                Me.sDataObjectTable = "UtenteConfigurazione"
            End If
            Return Me.sDataObjectTable
        End Get
        Set(ByVal value As String)
            Me.sDataObjectTable = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a DataTable.Select expression from the key type and stores the selected rows in
    ''' e.Rows. With the Global flag, rows without owner are ORed in; e.g. a Parent key g gives "
    ''' GUIDP_Utente = 'g'  OR GUIDP_Utente IS NULL ".
    ''' </summary>
    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of Datasets.cemfuDataSet.UtenteConfigurazioneRow, Datasets.cemfuDataSet.UtenteConfigurazioneDataTable), ByVal e As Jallavik.DataObjects.Library.Events.DataObjectCommandHelperFilterCancelEventArgs(Of Datasets.cemfuDataSet.UtenteConfigurazioneRow, Datasets.cemfuDataSet.UtenteConfigurazioneDataTable))

        Dim sbFilter As New System.Text.StringBuilder(1024)
        Dim bGetGlobal As Boolean = False

        ' The Global flag comes only from the table-specific load parameters, the same ones Fill
        ' checks before FillByGlobal.
        If Not sender.Parent.LoadParameters(Me.Table) Is Nothing Then
            bGetGlobal = Not (sender.Parent.LoadParameters(Me.Table).Configuration("Global") Is Nothing)
        End If

        Select Case sender.KeyType

            Case Enums.enKeyType.Item
                sbFilter.AppendFormat(" GUID = '{0}' ", sender.SingleRecord)
                'AGGIUNTA GLOBAL
                If bGetGlobal Then
                    sbFilter.Append(" OR GUIDP_Utente IS NULL ")
                End If

            Case Enums.enKeyType.Parent
                sbFilter.AppendFormat(" GUIDP_Utente = '{0}' ", sender.SingleRecord)
                'AGGIUNTA GLOBAL
                If bGetGlobal Then
                    sbFilter.Append(" OR GUIDP_Utente IS NULL ")
                End If

            Case Enums.enKeyType.ItemList
                ' The match is by substring: a row is selected when its GUID text appears anywhere
                ' in the list, e.g. the list "a;b" selects rows whose GUID is a or b.
                sbFilter.AppendFormat(" ( '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ) ", sender.MultipleRecords)
                'AGGIUNTA GLOBAL
                If bGetGlobal Then
                    sbFilter.Append(" OR GUIDP_Utente IS NULL ")
                End If

            Case Enums.enKeyType.ParentList
                ' ISNULL turns a missing owner into '', making the pattern '%%', which matches any
                ' list; rows without owner are therefore selected for every ParentList key, with
                ' or without the Global flag.
                sbFilter.AppendFormat(" ( '{0}' LIKE '%' + CONVERT(ISNULL(GUIDP_Utente,''),'System.String') + '%' ) ", sender.MultipleRecords)
                'AGGIUNTA GLOBAL
                If bGetGlobal Then
                    sbFilter.Append(" OR GUIDP_Utente IS NULL ")
                End If

            ' With no key and no Global flag the expression stays empty and Select returns every
            ' row in the requested state.
            Case Else
                'AGGIUNTA GLOBAL
                If bGetGlobal Then
                    sbFilter.Append(" GUIDP_Utente IS NULL ")
                End If

        End Select

        ' A State of 0 means none was given: the Select overload without state returns current
        ' rows; otherwise the given state is used, as with Update's Added or ModifiedCurrent.
        If e.State = 0 Then
            e.Rows = e.Table.Select(sbFilter.ToString, e.Order)
        Else
            e.Rows = e.Table.Select(sbFilter.ToString, e.Order, e.State)
        End If

    End Sub

    ''' <summary>
    ''' Reads GUID and GUIDP_Utente straight from the database with SqlClient, records for each row
    ''' its GUID, parent GUID, a fresh GUID and the parent's replacement in the index dataset, and
    ''' stores the ';'-joined GUIDs under "UtenteConfigurazione". When rows were found and the query
    ''' was filtered, it also queues delete commands for this table and two related ones.
    ''' </summary>
    Public Function FillIndex(ByVal ds As DataSet, ByVal command As DataObjectCommand) As clIndexDataset

        Dim filterguids As String = String.Empty
        Dim filterguid As Guid = Guid.Empty

        ' KeyValue may be a Guid (one row), a string without ';' (parsed by New Guid, which throws
        ' on bad text) or a string with ';' (a list); e.g. "a;b" becomes filterguids, while "a"
        ' becomes filterguid.
        If Not command.KeyValue Is Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                filterguid = CType(command.KeyValue, Guid)
            Else
                filterguids = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(filterguids) AndAlso Not filterguids.Contains(";") Then
                    filterguid = New Guid(filterguids)
                    filterguids = String.Empty
                End If
            End If
        End If

        Dim idxDS As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If idxDS Is Nothing Then idxDS = New clIndexDataset

        Dim sbSelect As New System.Text.StringBuilder("SELECT GUID, GUIDP_Utente")
        Dim sbFrom As New System.Text.StringBuilder(" FROM UtenteConfigurazione")
        Dim sSplitValues As String = Nothing

        Dim bIsFiltered As Boolean = False

        ' Precedence is a GUID list, then a single GUID, then the users already indexed under
        ' "Utente", then the last indexed Utente item.
        If Not String.IsNullOrEmpty(filterguids) Then
            ' The list is passed as the parameter @SplitValues to dbo.F_Split with ';' and each
            ' value is cast to uniqueidentifier.
            sbFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@SplitValues, ';') ) ")
            sSplitValues = filterguids
            bIsFiltered = True
        Else
            ' With no key, the rows follow the users an earlier index step stored under "Utente";
            ' if that entry is empty, the GUID from GetLastItemGUID("Utente") is used.
            If filterguid = Guid.Empty Then
                'prendo l'ultimo nuovo utente dell'indice remoto...
                Dim sIndexedUtenteGUID As Object = idxDS.Item("Utente")
                If Not String.IsNullOrEmpty(CType(sIndexedUtenteGUID, String)) Then
                    sbFrom.Append(" WHERE GUIDP_Utente IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@SplitValues, ';') ) ")
                    sSplitValues = CType(sIndexedUtenteGUID, String)
                    bIsFiltered = True
                Else
                    sbFrom.AppendFormat(" WHERE GUIDP_Utente = '{0}' ", idxDS.GetLastItemGUID("Utente").ToString)
                    bIsFiltered = True
                End If
            Else
                sbFrom.AppendFormat(" WHERE GUID = '{0}' ", filterguid.ToString)
                bIsFiltered = True
            End If
        End If


        If Not sbFrom Is Nothing Then
            sbSelect.Append(sbFrom.ToString)
        End If

        ' Progress is reported with 0 before the read and 1 after it, under the same caption.
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("configurazioni utente")), 0)
        Dim sbValues As System.Text.StringBuilder = Nothing

        ' The connection string comes from ConnectionMan under the name
        ' "doUtenteConfigurazione.FillIndex".
        Using sqlConn As New System.Data.SqlClient.SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doUtenteConfigurazione.FillIndex").ConnectionString)
            sqlConn.Open()
            Using cmdSql As New System.Data.SqlClient.SqlCommand(sbSelect.ToString, sqlConn)
                If Not sSplitValues Is Nothing Then
                    cmdSql.Parameters.AddWithValue("@SplitValues", sSplitValues)
                End If
                Dim sqlReader As System.Data.SqlClient.SqlDataReader = cmdSql.ExecuteReader()
                While sqlReader.Read
                    ' For a row with GUID X and parent P, a new GUID N is generated and P's
                    ' replacement is looked up with FindReplaceGUID. After the index row is added,
                    ' AppendReplaceGUID(X, N) lets later lookups map X to N.
                    Dim RowGUID As Guid = DirectCast(sqlReader("GUID"), Guid)
                    Dim NewGUID As Guid = Guid.NewGuid
                    ' A row without parent is indexed with Guid.Empty as its parent.
                    Dim RowPGUID As Guid = If(sqlReader.IsDBNull(sqlReader.GetOrdinal("GUIDP_Utente")), Guid.Empty, DirectCast(sqlReader("GUIDP_Utente"), Guid))
                    Dim RowPNGUID As Guid = idxDS.FindReplaceGUID(RowPGUID)
                    idxDS.AddIndexRow(RowGUID, RowPGUID, NewGUID, RowPNGUID, "GUIDP_Utente", "UtenteConfigurazione")
                    idxDS.AppendReplaceGUID(RowGUID, NewGUID)
                    ' Builds the ';'-joined list without a leading separator, e.g. "x;y;z" for
                    ' three rows.
                    If sbValues Is Nothing Then
                        sbValues = New System.Text.StringBuilder(1024)
                    Else
                        sbValues.Append(";")
                    End If
                    sbValues.Append(RowGUID.ToString)
                End While
                sqlReader.Close()
            End Using
            sqlConn.Close()
        End Using
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("configurazioni utente")), 1)

        ' When the query returned no rows, the "UtenteConfigurazione" entry is left as it was and
        ' no delete commands are queued.
        If Not sbValues Is Nothing Then

            Dim sValues As String = sbValues.ToString

            ' Later steps can read this list from the index, as this method reads the "Utente"
            ' entry.
            idxDS.Item("UtenteConfigurazione") = sValues
            If bIsFiltered Then
                ' Queues deletes for this table's rows by GUID, for relRTFAllegato rows whose
                ' GUIDP_RTFField is in the list and for Statistiche rows by GUID; the values are
                ' written into the SQL text. The last two pass 2147483646 and Integer.MaxValue,
                ' which is one higher.
                idxDS.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "UtenteConfigurazione", "GUID", sValues, ";"), App.BaseApp.GetString("configurazioni utente"))
                idxDS.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sValues, ";"), String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("configurazioni utente")))
                idxDS.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sValues, ";"), String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("configurazioni utente")))
            End If

        End If

        Return idxDS

    End Function

    ''' <summary>
    ''' Created on first use of Contatore with its own connection string and a new cemfuDataSet;
    ''' priSetFileSharing takes IDs for new rows from it.
    ''' </summary>
    Private cContatore As Datasets.clContatore = Nothing

    Public ReadOnly Property Contatore() As Datasets.clContatore
        Get
            If Me.cContatore Is Nothing Then
                Me.cContatore = New Datasets.clContatore(App.BaseApp.Current.ConnectionMan.MyConnection("doUtenteConfigurazione.clContatore").ConnectionString, New Datasets.cemfuDataSet)
            End If
            Return Me.cContatore
        End Get
    End Property

#Region "Moved From Legacy"

    ''' <summary>
    ''' Returns True when it handled one of its three command names, which are matched
    ''' case-sensitively, unlike Execute's lower-cased switch. KeyValue is read as in FillIndex, but
    ''' TryParse turns bad text into Guid.Empty and a ';' list is ignored.
    ''' </summary>
    Private Function priFillLegacy(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand) As Boolean

        Dim bOK As Boolean = True

        Dim FilterGuid As Guid = Guid.Empty

        If Not command.KeyValue Is Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                FilterGuid = CType(command.KeyValue, Guid)
            Else
                Dim KeyString As String = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(KeyString) AndAlso Not KeyString.Contains(";") Then
                    If Not Guid.TryParse(KeyString, FilterGuid) Then FilterGuid = Guid.Empty
                End If
            End If
        End If

        ' FillModelli and FillAvatar fall back to the current user's GUID when no key was given.
        ' Only FillAvatar applies the load parameters; the other two fills use the adapter's
        ' defaults.
        If command.Name = "FillModelli" Then

            If FilterGuid = Guid.Empty Then FilterGuid = Jallavik.Framework.Users.clUtente.CurrentUser.UserGUID

            Using daUtenteConfigurazione As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                daUtenteConfigurazione.FillByModelli(dsCEM.UtenteConfigurazione, FilterGuid)
            End Using

        ElseIf command.Name = "FillAvatar" Then

            If FilterGuid = Guid.Empty Then FilterGuid = Jallavik.Framework.Users.clUtente.CurrentUser.UserGUID

            Using daUtenteConfigurazione As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()

                If Not command.LoadParameters(String.Empty) Is Nothing Then
                    daUtenteConfigurazione.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    daUtenteConfigurazione.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If

                daUtenteConfigurazione.FillByDato(dsCEM.UtenteConfigurazione, "CEM419.Utente.Logo", FilterGuid)
            End Using

        ElseIf command.Name = "FillFileSharing" Then

            ' Without a key, the sharing rows of every owner are loaded through FillByDatoOnly;
            ' with a key, only that owner's.
            If FilterGuid <> Guid.Empty Then
                Using daUtenteConfigurazione As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                    daUtenteConfigurazione.FillByDato(dsCEM.UtenteConfigurazione, "CEM441.fraBLOB.Files.Sharing", FilterGuid)
                End Using
            Else
                Using daUtenteConfigurazione As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                    daUtenteConfigurazione.FillByDatoOnly(dsCEM.UtenteConfigurazione, "CEM441.fraBLOB.Files.Sharing")
                End Using
            End If

        Else

            bOK = False

        End If

        Return bOK

    End Function

    ''' <summary>
    ''' The caller puts a DataSet holding a "TextModels" table in ReturnValue. The user's model rows
    ''' are loaded, each non-null Valore is read as XML into that table, and AcceptChanges marks the
    ''' loaded models unchanged, so priSetModelli later picks up only the caller's edits.
    ''' </summary>
    Private Sub priGetModelli(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand)

        If Not command.ReturnValue Is Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

            Dim dsTextModels As DataSet = DirectCast(command.ReturnValue, DataSet)

            If dsTextModels.Tables.Contains("TextModels") Then

                ' KeyValue is passed on unchanged, so a non-Guid key makes FillModelli use the
                ' current user.
                Using cmdLegacy As New Library.DataObjectCommand("FillModelli", command.KeyValue, New String() {"UtenteConfigurazione", "Statistiche"})
                    Me.Fill(dsCEM, cmdLegacy)
                End Using

                ' Every row in the table is read, including rows dsCEM already held before this
                ' call.
                For Each dRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow In dsCEM.UtenteConfigurazione.Rows
                    If Not dRow.IsValoreNull Then
                        Using streamReader As New System.IO.StringReader(dRow.Valore)
                            dsTextModels.Tables("TextModels").ReadXml(streamReader)
                        End Using
                    End If
                Next

                dsTextModels.Tables("TextModels").AcceptChanges()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Each Added or Modified row in "TextModels" becomes one UtenteConfigurazione row with Dato
    ''' taken from Tipo, the same GUID and ID, and a Valore holding the XML of all edited TextModels
    ''' rows with that GUID. The rows are saved through priUpdate.
    ''' </summary>
    Private Sub priSetModelli(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand)

        If Not command.ReturnValue Is Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

            Dim keyGuid As Guid = Guid.Empty

            Dim dsTextModels As DataSet = DirectCast(command.ReturnValue, DataSet)

            If dsTextModels.Tables.Contains("TextModels") Then

                Dim dtTextModels As DataTable = dsTextModels.Tables("TextModels")

                Dim dRows As DataRow() = dtTextModels.Select(String.Empty, String.Empty, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

                ' Only a Guid KeyValue sets the owner; any other key counts as none and the rows
                ' below lose their owner.
                If Not command.KeyValue Is Nothing AndAlso TypeOf (command.KeyValue) Is Guid Then keyGuid = CType(command.KeyValue, Guid)

                For Each dRow As DataRow In dRows
                    Dim cRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow = Nothing
                    ' A modified model reuses the configuration row with its GUID; when none is
                    ' loaded a new row is made. The Select above returns only Added or Modified
                    ' rows, so one of the two branches applies.
                    If dRow.RowState = DataRowState.Added Then
                        cRow = dsCEM.UtenteConfigurazione.NewUtenteConfigurazioneRow
                    ElseIf dRow.RowState = DataRowState.Modified Then
                        cRow = dsCEM.UtenteConfigurazione.FindByGUID(dRow.Field(Of Guid)("GUID"))
                        If cRow Is Nothing Then cRow = dsCEM.UtenteConfigurazione.NewUtenteConfigurazioneRow
                    End If

                    Try

                        cRow.Dato = dRow.Field(Of String)("Tipo")
                        cRow.GUID = dRow.Field(Of Guid)("GUID")
                        ' A row that already has an owner keeps it when a key is given; with no
                        ' key the owner is cleared.
                        If keyGuid <> Guid.Empty And cRow.IsGUIDP_UtenteNull Then
                            cRow.GUIDP_Utente = keyGuid
                        ElseIf keyGuid = Guid.Empty Then
                            cRow.SetGUIDP_UtenteNull()
                        End If
                        cRow.ID = dRow.Field(Of Integer)("ID")

                        ' e.g. a model with GUID g and two edited lines writes both lines into one
                        ' Valore. The schema is left out, so priGetModelli's ReadXml relies on the
                        ' schema of the caller's "TextModels" table.
                        Dim original As DataView = New DataView(dtTextModels, "GUID = '" & cRow.GUID.ToString & "'", Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                        Dim newtable As DataTable = original.ToTable()

                        Using tw As New System.IO.StringWriter()
                            newtable.WriteXml(tw, XmlWriteMode.IgnoreSchema)
                            tw.Flush()
                            cRow.Valore = tw.ToString
                        End Using


                    Catch exc As Exception
                        ' A new row is then not added; the error is logged and the next model is
                        ' processed.
                        cRow = Nothing
                        App.BaseApp.Current.GlobalLogger.Append(exc)

                    Finally

                        ' FindByGUID already finds rows that are in the table, so only new rows
                        ' are added here.
                        If Not cRow Is Nothing AndAlso dsCEM.UtenteConfigurazione.FindByGUID(cRow.GUID) Is Nothing Then
                            dsCEM.UtenteConfigurazione.AddUtenteConfigurazioneRow(cRow)
                        End If

                    End Try

                Next

                ' Saves under the name "UpdateModelli"; a failure is copied to the caller's
                ' command.
                Me.priUpdate(dsCEM, "UpdateModelli", command)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves dsCEM's configuration rows under a command of its own, since Update writes its result
    ''' into the command's ReturnValue, and hands a failure on in the caller's command.
    ''' </summary>
    Private Sub priUpdate(ByVal dsCEM As Datasets.cemfuDataSet, ByVal sName As String, ByVal command As Library.DataObjectCommand)

        Using cmdUpdate As New Library.DataObjectCommand(sName, Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
            Me.Update(dsCEM, cmdUpdate)
            ' CommandState is copied only with the exception; otherwise the caller's command is
            ' left as it was.
            If cmdUpdate.LastException IsNot Nothing Then
                command.LastException = cmdUpdate.LastException
                command.CommandState = cmdUpdate.CommandState
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The caller puts a DataSet holding a "Profiles" table in ReturnValue. All sharing rows are
    ''' loaded (no key), each Valore is decrypted and read as XML into that table, and AcceptChanges
    ''' marks the loaded profiles unchanged before the caller edits them.
    ''' </summary>
    Private Sub priGetFileSharing(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand)

        If Not command.ReturnValue Is Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

            Dim dsProfiles As DataSet = DirectCast(command.ReturnValue, DataSet)

            If dsProfiles.Tables.Contains("Profiles") Then

                Using cmdLegacy As New Library.DataObjectCommand("FillFileSharing", Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
                    Me.Fill(dsCEM, cmdLegacy)
                End Using

                For Each dRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow In dsCEM.UtenteConfigurazione.Rows
                    If Not dRow.IsValoreNull Then
                        Dim rowGuid As Guid = If(dRow.IsGUIDP_UtenteNull, Guid.Empty, dRow.GUIDP_Utente)
                        ' The row owner's GUID, or Guid.Empty for a row without owner, is the
                        ' second argument, matching the GUID priSetFileSharing encrypts that
                        ' owner's rows with.
                        Dim tds As New Jallavik.Framework.Core.clTripleDES("<ENCRYPTION_PASSPHRASE>", rowGuid)
                        Dim sXML As String = tds.Decrypt(dRow.Valore)
                        Using streamReader As New System.IO.StringReader(sXML)
                            dsProfiles.Tables("Profiles").ReadXml(streamReader)
                            streamReader.Close()
                        End Using
                    End If
                Next

                dsProfiles.Tables("Profiles").AcceptChanges()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Groups the "Profiles" rows by GUIDP_Utente and keeps one configuration row per owner. Extra
    ''' rows for an owner, and rows whose owner no longer appears in Profiles, are marked deleted.
    ''' Each owner's profiles are encrypted into the kept row or into a new one, and a single
    ''' priUpdate saves all of it.
    ''' </summary>
    Private Sub priSetFileSharing(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand)

        If Not command.ReturnValue Is Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

            Dim dsProfiles As DataSet = DirectCast(command.ReturnValue, DataSet)

            If dsProfiles.Tables.Contains("Profiles") Then

                'l'approccio a questa prima tranche è quello di considerare la tabella Profiles come input principale in cui "eliminare" le righe non presenti su UtenteConfigurazione
                'che saranno in seguito aggiornate.

                Dim dtProfiles As DataTable = dsProfiles.Tables("Profiles")
                ' Maps each owner's GUID text to its kept row, or to Nothing when no row is loaded
                ' for that owner.
                Dim dcUtenteConfigurazione As New Generic.Dictionary(Of String, Datasets.cemfuDataSet.UtenteConfigurazioneRow)(10)

                'identifico, per GUIDP_Utente, le "etichette" del Profilo
                'e prendo il primo record da considerare il record principale: quello che verrà modificato su DB
                Dim foundrows As DataRow() = dtProfiles.Select(String.Empty, " GUIDP_Utente DESC ")
                ' Sorting by GUIDP_Utente puts equal owners next to each other, so the change test
                ' below handles each owner once and the dictionary never gets a duplicate key.
                Dim sPreviousGUIDPUtente As String = String.Empty

                For Each drFound As DataRow In foundrows
                    Dim sCurrentGUIDPUtente As String = drFound("GUIDP_Utente").ToString
                    If Not (sCurrentGUIDPUtente = sPreviousGUIDPUtente) Then
                        sPreviousGUIDPUtente = sCurrentGUIDPUtente
                        ' The text of Guid.Empty stands for rows without owner, searched with IS
                        ' NULL.
                        Dim sFind As String = If(sCurrentGUIDPUtente = Guid.Empty.ToString, " GUIDP_Utente is null ", " GUIDP_Utente = '" & sCurrentGUIDPUtente & "'")
                        Dim foundUtenteConfiguraziones As Datasets.cemfuDataSet.UtenteConfigurazioneRow() = TryCast(dsCEM.UtenteConfigurazione.Select(sFind, String.Empty), Datasets.cemfuDataSet.UtenteConfigurazioneRow())
                        Dim mcRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow = Nothing
                        If Not foundUtenteConfiguraziones Is Nothing AndAlso foundUtenteConfiguraziones.Length > 0 Then
                            For Each drUtenteConfigurazione As Datasets.cemfuDataSet.UtenteConfigurazioneRow In foundUtenteConfiguraziones
                                ' e.g. three rows for one user: the first is kept and the other
                                ' two are marked deleted.
                                If mcRow Is Nothing Then
                                    mcRow = drUtenteConfigurazione
                                Else
                                    drUtenteConfigurazione.Delete()
                                End If
                            Next
                        End If
                        dcUtenteConfigurazione.Add(sCurrentGUIDPUtente, mcRow)
                    End If
                Next

                'posso ora procedere con il pulire la tabella UtenteConfigurazione dai record non desiderati
                For Each dRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow In dsCEM.UtenteConfigurazione.Rows
                    ' Rows deleted above are skipped, since reading their fields would throw.
                    If Not dRow.RowState = DataRowState.Deleted Then
                        Dim sDictKey As String = If(Not dRow.IsGUIDP_UtenteNull, dRow.GUIDP_Utente.ToString, Guid.Empty.ToString)
                        If Not dcUtenteConfigurazione.ContainsKey(sDictKey) Then
                            dRow.Delete()
                        End If
                    End If
                Next

                'inoltre dichiaro i record di UtenteConfigurazione pronti per l'aggiornamento utilizzando le proprietà della tabella Profiles
                For Each kvpUtenteConfigurazioneRiga As KeyValuePair(Of String, Datasets.cemfuDataSet.UtenteConfigurazioneRow) In dcUtenteConfigurazione
                    Try
                        ' A key that is not a GUID throws here; the error is logged below and that
                        ' owner is skipped.
                        Dim RelatedGUID As Guid = New Guid(kvpUtenteConfigurazioneRiga.Key)
                        Dim ucRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow = kvpUtenteConfigurazioneRiga.Value
                        Dim sEncodedXML As String = String.Empty
                        Dim sFilterProfiles As String = String.Format(" GUIDP_Utente = '{0}' ", kvpUtenteConfigurazioneRiga.Key)

                        ' A view of its own, so the caller's default view keeps its filter.
                        Dim dtFiltered As DataTable = New DataView(dsProfiles.Tables("Profiles"), sFilterProfiles, String.Empty, DataViewRowState.CurrentRows).ToTable

                        ' When the view finds no current profile rows for the owner, the encrypted
                        ' text stays empty and the kept row is deleted below.
                        If dtFiltered.Rows.Count > 0 Then
                            Dim tds As New Jallavik.Framework.Core.clTripleDES("<ENCRYPTION_PASSPHRASE>", RelatedGUID)
                            Using tw As New System.IO.StringWriter()
                                dtFiltered.WriteXml(tw, XmlWriteMode.IgnoreSchema)
                                sEncodedXML = tds.Encrypt(tw.ToString)
                                tw.Close()
                            End Using
                        End If

                        If String.IsNullOrEmpty(sEncodedXML) Then
                            If Not ucRow Is Nothing Then
                                ucRow.Delete()
                            End If
                        Else
                            ' A new row gets the same Dato name that FillFileSharing loads and an
                            ' ID from Contatore, counted over the owner's rows, or with an empty
                            ' filter for the global row.
                            If ucRow Is Nothing Then
                                ucRow = dsCEM.UtenteConfigurazione.NewUtenteConfigurazioneRow
                                ucRow.Dato = "CEM441.fraBLOB.Files.Sharing"
                                ucRow.GUID = Guid.NewGuid
                                If kvpUtenteConfigurazioneRiga.Key = Guid.Empty.ToString Then
                                    ucRow.SetGUIDP_UtenteNull()
                                    ucRow.ID = CInt(Me.Contatore.GetCounter(dsCEM.UtenteConfigurazione.TableName, String.Empty))
                                Else
                                    ucRow.GUIDP_Utente = RelatedGUID
                                    ucRow.ID = CInt(Me.Contatore.GetCounter(dsCEM.UtenteConfigurazione.TableName, " GUIDP_Utente = '" & RelatedGUID.ToString & "'"))
                                End If
                                ucRow.Valore = sEncodedXML
                                dsCEM.UtenteConfigurazione.AddUtenteConfigurazioneRow(ucRow)
                            Else
                                ucRow.Valore = sEncodedXML
                            End If
                        End If
                    Catch exc As Exception
                        ' A failure for one owner is logged and the remaining owners are still
                        ' processed.
                        App.BaseApp.Current.GlobalLogger.Append(exc)
                    End Try
                Next

                ' A single Update writes the added, modified and deleted rows together. A
                ' failure is not thrown: it is handed on in the caller's command.
                Me.priUpdate(dsCEM, "UpdateProfili", command)

            End If

        End If

    End Sub
#End Region

#Region " GLOBAL LOGGER "


    ''' <summary>
    ''' ReturnValue must hold a clGlobalLogger; its settings go through SaveToJSON into cValue. The
    ''' owner is a Guid KeyValue, or none for the global row. Rows with this setting name are loaded
    ''' for every owner, the owner's rows are overwritten or one is added, and priUpdate saves them.
    ''' True means priUpdate ran; a save failure appears in command.LastException, not in the
    ''' result.
    ''' </summary>
    Private Function priSetGlobalLogger(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand) As Boolean

        Dim bOK As Boolean = False
        Dim userGuid As Guid = Nothing

        Try
            If Not command.ReturnValue Is Nothing AndAlso TypeOf (command.ReturnValue) Is Framework.Core.Log.clGlobalLogger Then

                Dim gLogger As Framework.Core.Log.clGlobalLogger = TryCast(command.ReturnValue, Framework.Core.Log.clGlobalLogger)

                ' A non-Guid or missing KeyValue gives Guid.Empty and so targets the row without
                ' owner.
                userGuid = CType(If(Not command.KeyValue Is Nothing AndAlso TypeOf command.KeyValue Is Guid, command.KeyValue, Guid.Empty), Guid)
                Dim cSetting As String = "CEM470.GlobalLogger.Config"
                Dim cValue As String = String.Empty

                gLogger.Settings.SaveToJSON(cValue)

                'lavoro scrivendo sulle righe menzionate e poi eventualmente direttamente su UtenteConfigurazione, così come è già avvenuto per la preparazione dei dati che saranno aggiornati..
                Using legacyAdapter As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()

                    legacyAdapter.FillByDatoOnly(dsCEM.UtenteConfigurazione, cSetting)

                    Dim sFilter As String = If(userGuid = Guid.Empty, " GUIDP_Utente is null ", " GUIDP_Utente = '" & userGuid.ToString & "' ")
                    Dim legacyRows As Datasets.cemfuDataSet.UtenteConfigurazioneRow() = TryCast(dsCEM.UtenteConfigurazione.Select(sFilter), Datasets.cemfuDataSet.UtenteConfigurazioneRow())

                    If Not legacyRows Is Nothing AndAlso legacyRows.Length > 0 Then
                        'aggiorno tutte le righe presenti
                        For Each legacyRow In legacyRows
                            ' An empty JSON text is stored as null rather than an empty string.
                            If Not String.IsNullOrEmpty(cValue) Then
                                legacyRow.Valore = cValue
                            Else
                                legacyRow.SetValoreNull()
                            End If
                        Next
                    Else
                        'aggiungo una riga
                        Dim newRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow = CType(dsCEM.UtenteConfigurazione.NewRow, Datasets.cemfuDataSet.UtenteConfigurazioneRow)
                        newRow.GUID = Guid.NewGuid
                        newRow.Dato = cSetting
                        ' New logger rows take ID 0; unlike file-sharing rows, no counter is used.
                        newRow.ID = 0
                        newRow.Valore = cValue
                        If userGuid = Guid.Empty Then
                            newRow.SetGUIDP_UtenteNull()
                        Else
                            newRow.GUIDP_Utente = userGuid
                        End If
                        dsCEM.UtenteConfigurazione.AddUtenteConfigurazioneRow(newRow)
                    End If

                End Using

                Me.priUpdate(dsCEM, "UpdateGlobalLoggerSettings", command)

                bOK = True

            End If

        Catch ex As Exception

            bOK = False

            App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bOK

    End Function

    ''' <summary>
    ''' KeyValue names the setting, and the value comes from the system user's configuration under
    ''' that name. Only rows without owner are written: existing ones are overwritten, and a missing
    ''' one is added only for "resetdemodate". The save uses Update directly, so its summary and any
    ''' failure stay in saveCommand.
    ''' </summary>
    Private Function priResetDemoDate(ByVal dsCEM As Datasets.cemfuDataSet, ByVal command As Library.DataObjectCommand) As Boolean

        Dim bOK As Boolean = False
        Dim cSetting As String = Nothing

        Try

            If Not command.KeyValue Is Nothing AndAlso TypeOf command.KeyValue Is String Then

                cSetting = command.KeyValue.ToString
                ' The same string is both the lookup key here and the Dato name of the rows
                ' written.
                Dim cValue As String = Framework.Users.clUtente.SystemUser.Configurazione(cSetting)

                'lavoro scrivendo sulle righe menzionate e poi eventualmente direttamente su UtenteConfigurazione, così come è già avvenuto per la preparazione dei dati che saranno aggiornati..
                Dim legacyRows As Datasets.cemfuDataSet.UtenteConfigurazioneRow() = Nothing

                Using legacyAdapter As New Datasets.cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()

                    legacyAdapter.FillByDatoOnly(dsCEM.UtenteConfigurazione, cSetting)

                    legacyRows = TryCast(dsCEM.UtenteConfigurazione.Select(" GUIDP_Utente IS NULL "), Datasets.cemfuDataSet.UtenteConfigurazioneRow())

                    If Not legacyRows Is Nothing AndAlso legacyRows.Length > 0 Then
                        'aggiorno tutte le righe presenti
                        For Each legacyRow In legacyRows
                            legacyRow.Valore = cValue
                        Next
                    Else
                        'aggiungo una riga SOLO SE E' UNA RESET RICHIESTA DA DoDemoDate
                        If command.Name.ToLower = "resetdemodate" Then
                            Dim newRow As Datasets.cemfuDataSet.UtenteConfigurazioneRow = CType(dsCEM.UtenteConfigurazione.NewRow, Datasets.cemfuDataSet.UtenteConfigurazioneRow)
                            newRow.GUID = Guid.NewGuid
                            newRow.Dato = cSetting
                            newRow.ID = 0
                            newRow.Valore = cValue
                            newRow.SetGUIDP_UtenteNull()
                            dsCEM.UtenteConfigurazione.AddUtenteConfigurazioneRow(newRow)
                            legacyRows = New Datasets.cemfuDataSet.UtenteConfigurazioneRow() {newRow}
                        End If
                    End If

                End Using

                ' With "setdemodate" and no global row there is nothing to save, and the result
                ' stays False.
                If Not legacyRows Is Nothing AndAlso legacyRows.Length > 0 Then

                    Using saveCommand As New Library.DataObjectCommand("UpdateDemoDate", Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
                        Me.Update(dsCEM, saveCommand)
                    End Using

                    bOK = True
                End If


            End If

        Catch ex As Exception

            bOK = False

            App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bOK

    End Function

#End Region

End Class
