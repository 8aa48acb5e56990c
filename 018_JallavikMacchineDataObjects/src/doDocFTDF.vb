' Loads, saves and indexes the declaration documents of a typed cemfuDataSet through its generated
' table adapters, under the framework's IDataObject contract. Fill reads the document key from the
' command and loads the documents. It then loads the related tables the command asks for, and
' values found in earlier tables (the document's norm, the machine of its technical file, the
' report header's machine) narrow later loads, so the order of the blocks matters. Update sends
' FascicoloTecnico and docFTDF changes in a fixed order and reports counts or conflict details on
' the command instead of throwing. Execute routes "fillindex" to FillIndex, which reads document
' GUIDs straight over SqlClient into a shared clIndexDataset together with matching delete
' statements.
Option Strict Off

Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces


''' <summary>
''' The attribute pairs this class with the "cemfu.sqlclient" key and the "docFTDF" name, the same
''' name the Table property falls back to.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "docFTDF")>
Public Class doDocFTDF
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Created once per instance; Companions returns this same list, so callers add companions to
    ''' it in place.
    ''' </summary>
    Private m_companions As List(Of IDataObjectCompanion) = New List(Of IDataObjectCompanion)()
    ''' <summary>
    ''' Only stored and returned through FactoryParent; nothing in this class reads it.
    ''' </summary>
    Private fFactoryParent As DataObjectFactory = Nothing


    ''' <summary>
    ''' KeyValue decides the scope: Nothing or an empty string loads every document, a Guid or a
    ''' single GUID string loads one, and text containing ";" is passed whole to the FillByItemList
    ''' queries. Related tables load only when their name is in command.ChildTables.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        ' TryCast gives Nothing for any other DataSet type, and the loads below read cemfuDS
        ' directly, so callers must pass a cemfuDataSet.
        Dim cemfuDS As DataSets.cemfuDataSet = TryCast(ds, DataSets.cemfuDataSet)

        If DataObjectHelper.BeforeFill(Me, cemfuDS, command) Then
            Dim FilterKey As String = String.Empty
            Dim DocGUID As Guid = Guid.Empty
            Dim FascicoloTecnicoGUID As Guid = Guid.Empty
            ' Fixed default norm that a loaded single document's GUID_Norma replaces. Because it
            ' starts non-empty, the Requisito block can run in list and all-documents mode too,
            ' using this default.
            Dim NormaGUID As New Guid("d2b152f0-f6e7-44db-ac36-d1d35eb460cc")
            ' An empty application localisation gives "IT"; otherwise the value is upper-cased,
            ' e.g. "en" becomes "EN". The Requisito block may later replace it with the norm's own
            ' localisation.
            Dim Locale As String = If(String.IsNullOrEmpty(App.BaseApp.Localisation), "IT", App.BaseApp.Localisation.ToUpperInvariant)
            Dim DocRow As DataSets.cemfuDataSet.docFTDFRow

            If command.KeyValue Is Nothing Then
            Else
                If TypeOf command.KeyValue Is Guid Then
                    ' Goes through the string form of the boxed Guid; the resulting value is the
                    ' same.
                    DocGUID = New Guid(CType(command.KeyValue, Guid).ToString)
                Else
                    FilterKey = command.KeyValue.ToString
                    ' Text with a separator stays a list, e.g. "a;b" keeps FilterKey = "a;b" and
                    ' DocGUID empty; a single GUID string is converted and FilterKey cleared so
                    ' the single-document branch runs.
                    If (Not String.IsNullOrEmpty(FilterKey)) AndAlso (Not FilterKey.Contains(";")) Then
                        If Guid.TryParse(FilterKey, DocGUID) Then
                            FilterKey = String.Empty
                        Else
                            ' Text that is neither a list nor a GUID returns at once, loading
                            ' nothing and skipping AfterFill.
                            Return ds
                        End If
                    End If
                End If
            End If

            Using docFTDF As New DataSets.cemfuDataSetTableAdapters.docFTDFTableAdapter
                ' LoadParameters(String.Empty) holds the options for the main table; without it
                ' the adapter keeps its defaults. Each child block below does the same, keyed by
                ' its table name.
                If command.LoadParameters(String.Empty) IsNot Nothing Then
                    docFTDF.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    docFTDF.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If

                ' List, all or single: the FascicoloTecnico block repeats the same three-way
                ' choice so both tables cover the same scope.
                If Not String.IsNullOrEmpty(FilterKey) Then
                    docFTDF.FillByItemList(cemfuDS.docFTDF, FilterKey, ";")
                ElseIf DocGUID = Guid.Empty Then
                    docFTDF.Fill(cemfuDS.docFTDF)
                Else
                    docFTDF.FillByDFGUID(cemfuDS.docFTDF, DocGUID)

                    'NormaGUID ricavata dalla Norma della dichiarazione (CEMA1, CEMA2, CE...) specificata
                    DocRow = cemfuDS.docFTDF.FindByGUID(DocGUID)
                    ' DocRow is only set in this single-document branch; the row can be missing if
                    ' the GUID is not in the database, and a deleted row's fields cannot be read,
                    ' hence the checks.
                    If (Not DocRow Is Nothing) AndAlso (DocRow.RowState <> DataRowState.Deleted) AndAlso (Not DocRow.IsGUID_NormaNull) Then
                        NormaGUID = DocRow.GUID_Norma
                    End If
                End If
            End Using

            ' Must run before the MacchinaRequisitiConformiView block, because
            ' FascicoloTecnicoGUID is only set here.
            If command.ChildTables.Contains("FascicoloTecnico") Then
                Using FascicoloTecnico As New DataSets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    If command.LoadParameters("FascicoloTecnico") IsNot Nothing Then
                        FascicoloTecnico.ClearBeforeFill = command.LoadParameters("FascicoloTecnico").ClearBeforeFill
                        FascicoloTecnico.GetAdapter.FillLoadOption = command.LoadParameters("FascicoloTecnico").FillLoadOption
                    End If

                    If Not String.IsNullOrEmpty(FilterKey) Then
                        FascicoloTecnico.FillByItemList(cemfuDS.FascicoloTecnico, FilterKey, ";")
                    ElseIf DocGUID = Guid.Empty Then
                        FascicoloTecnico.Fill(cemfuDS.FascicoloTecnico)
                    Else
                        ' The technical file is loaded by the document's own GUID;
                        ' DocRow.FascicoloTecnicoRow below follows the parent relation and finds
                        ' the row only after this fill.
                        FascicoloTecnico.FillByGUID(cemfuDS.FascicoloTecnico, DocGUID)

                        'FascicoloGUID ricavato dalla Macchina del Fascicolo (originario oppure successivo) a cui è attribuita la dichiarazione specificata
                        Dim FascicoloRow As DataSets.cemfuDataSet.FascicoloTecnicoRow = If(DocRow Is Nothing, Nothing, DocRow.FascicoloTecnicoRow)
                        ' FascicoloTecnicoGUID takes the machine GUID, not the file's GUID; in
                        ' list or all mode it stays empty, so the view block is skipped.
                        If (Not FascicoloRow Is Nothing) AndAlso (FascicoloRow.RowState <> DataRowState.Deleted) AndAlso (Not FascicoloRow.IsGUIDP_MacchinaNull) Then
                            FascicoloTecnicoGUID = FascicoloRow.GUIDP_Macchina
                        End If
                    End If
                End Using
            End If

            ' Loads every norm whatever the key; it has to precede the Requisito block so the
            ' norm's localisation can be found there.
            If command.ChildTables.Contains("Norma") Then
                Using Norma As New DataSets.cemfuDataSetTableAdapters.NormaTableAdapter
                    If command.LoadParameters("Norma") IsNot Nothing Then
                        Norma.ClearBeforeFill = command.LoadParameters("Norma").ClearBeforeFill
                        Norma.GetAdapter.FillLoadOption = command.LoadParameters("Norma").FillLoadOption
                    End If

                    Norma.Fill(cemfuDS.Norma)
                End Using
            End If

            If command.ChildTables.Contains("Requisito") And (NormaGUID <> Guid.Empty) Then
                Using Requisito As New DataSets.cemfuDataSetTableAdapters.RequisitoTableAdapter
                    If command.LoadParameters("Requisito") IsNot Nothing Then
                        Requisito.ClearBeforeFill = command.LoadParameters("Requisito").ClearBeforeFill
                        Requisito.GetAdapter.FillLoadOption = command.LoadParameters("Requisito").FillLoadOption
                    End If

                    ' The requirements of one norm: the document's own norm for a single document,
                    ' otherwise the fixed default.
                    Requisito.FillByNormaGUID(cemfuDS.Requisito, NormaGUID)

                    '----------------------------------------------------------------------------------------------------------------
                    'La stringa Locale voluta dall'utente viene sostituita da quella ricavata dalla Norma
                    '----------------------------------------------------------------------------------------------------------------
                    Dim drowNorma As DataSets.cemfuDataSet.NormaRow = cemfuDS.Norma.FindByGUID(NormaGUID)
                    ' The override only happens when the norm row is already in cemfuDS, i.e.
                    ' Norma was requested above or was loaded into this dataset earlier.
                    If (Not drowNorma Is Nothing) AndAlso (drowNorma.RowState <> DataRowState.Deleted) AndAlso (Not drowNorma.IsLocalizzazioneNull) Then
                        Locale = drowNorma.Localizzazione.ToUpperInvariant
                    End If
                End Using
            End If

            ' Needs FascicoloTecnicoGUID, so it loads only for a single document whose technical
            ' file was requested and names a machine.
            If command.ChildTables.Contains("MacchinaRequisitiConformiView") And (FascicoloTecnicoGUID <> Guid.Empty) Then
                Using MacchinaRequisitiConformiView As New DataSets.cemfuDataSetTableAdapters.MacchinaRequisitiConformiViewTableAdapter
                    If command.LoadParameters("MacchinaRequisitiConformiView") IsNot Nothing Then
                        MacchinaRequisitiConformiView.ClearBeforeFill = command.LoadParameters("MacchinaRequisitiConformiView").ClearBeforeFill
                        MacchinaRequisitiConformiView.GetAdapter.FillLoadOption = command.LoadParameters("MacchinaRequisitiConformiView").FillLoadOption
                    End If

                    ' Locale here is the norm's localisation when the Requisito block replaced it,
                    ' otherwise the application one.
                    MacchinaRequisitiConformiView.FillByMacchinaGUIDandLocale(cemfuDS.MacchinaRequisitiConformiView, FascicoloTecnicoGUID, Locale)
                End Using
            End If

            'Compilazione automatica da macchina o situazione
            If command.ChildTables.Contains("ReportHeaderViewer") AndAlso DocGUID <> Guid.Empty Then
                Using ReportHeaderViewer As New DataSets.cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
                    If command.LoadParameters("ReportHeaderViewer") IsNot Nothing Then
                        ReportHeaderViewer.ClearBeforeFill = command.LoadParameters("ReportHeaderViewer").ClearBeforeFill
                        ReportHeaderViewer.GetAdapter.FillLoadOption = command.LoadParameters("ReportHeaderViewer").FillLoadOption
                    End If

                    ReportHeaderViewer.FillByDocGUID(cemfuDS.ReportHeaderViewer, DocGUID)

                    Dim drowRH As DataSets.cemfuDataSet.ReportHeaderViewerRow = cemfuDS.ReportHeaderViewer.FindByDocGUID(DocGUID)
                    If Not (drowRH Is Nothing) AndAlso (drowRH.RowState <> DataRowState.Deleted) Then

                        ' The machine chosen in the report header drives both loads below.
                        Dim EffectiveMacchinaGUID As Guid = drowRH.MacchinaGUID

                        ' A null or False flag skips the line's machines; these two adapters
                        ' ignore LoadParameters and keep their default fill options.
                        If (Not drowRH.IsflLineaNull) AndAlso (drowRH.flLinea) Then

                            'macchina selezionata è la linea
                            Using Macchina As New DataSets.cemfuDataSetTableAdapters.MacchinaTableAdapter
                                Macchina.FillByLineaGUID(cemfuDS.Macchina, EffectiveMacchinaGUID)
                            End Using
                        End If

                        Using relNorma As New DataSets.cemfuDataSetTableAdapters.relMacchinaNormaTableAdapter
                            ' Norm links are loaded for the selected machine whether or not it is
                            ' a line.
                            relNorma.FillByMacchinaGUID(cemfuDS.relMacchinaNorma, EffectiveMacchinaGUID)
                        End Using


                    End If

                End Using

            End If


        End If

        ' Called even when BeforeFill returned False; only the early return for an unparsable key
        ' skips it.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds
    End Function

    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

    ''' <summary>
    ''' Returns the same ds; outcome and counts travel on command (CommandState, LastException,
    ''' ReturnValue).
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        Dim cemfuDS As DataSets.cemfuDataSet = TryCast(ds, DataSets.cemfuDataSet)

        If DataObjectHelper.BeforeUpdate(Me, cemfuDS, command) Then
            Dim result As Integer = 0

            Dim ret As String = " returns "
            Try
                Using docFTDF As New DataSets.cemfuDataSetTableAdapters.docFTDFTableAdapter
                    ' Added and modified FascicoloTecnico rows are sent first, then the
                    ' documents, then document deletions, and FascicoloTecnico deletions last.
                    If command.ChildTables.Contains("FascicoloTecnico") Then
                        Using FascicoloTecnico As New DataSets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                            ' Select(Nothing, Nothing, state) picks rows by state only. docFTDF
                            ' rows have a FascicoloTecnico parent, so parents are inserted before
                            ' documents and deleted after them.
                            result = FascicoloTecnico.Update(cemfuDS.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            ret = ret & " FascicoloTecnico=" & result
                        End Using
                    End If

                    ' Documents go in two calls so their deletions are sent after their inserts
                    ' and updates but before the FascicoloTecnico deletions.
                    result = docFTDF.Update(cemfuDS.docFTDF.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    ret = ret & " docFTDF=" & result

                    ' Each call overwrites result; the running text in ret keeps every count, e.g.
                    ' " docFTDF=2 docFTDF=0".
                    result = docFTDF.Update(cemfuDS.docFTDF.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    ret = ret & " docFTDF=" & result

                    If command.ChildTables.Contains("FascicoloTecnico") Then
                        Using FascicoloTecnico As New DataSets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                            result = FascicoloTecnico.Update(cemfuDS.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Deleted))
                            ret = ret & " FascicoloTecnico=" & result
                        End Using
                    End If
                End Using
            Catch exSQL As DBConcurrencyException
                ' The failed row may belong to either table.
                Dim drow As DataRow = exSQL.Row
                ' Builds three dumps of the row: as now in the database, as originally read, as
                ' proposed. A FascicoloTecnico row fails the TryCast and leaves the database part
                ' empty; an added row has no Original and a deleted row no Current version, so
                ' those parts are empty too.
                ret = ret & " " & exSQL.Message & Environment.NewLine & "Database  : " & priGetRowData(priGetCurrentRowInDB(TryCast(drow, DataSets.cemfuDataSet.docFTDFRow)), DataRowVersion.Default) & Environment.NewLine & "Originale : " & priGetRowData(drow, DataRowVersion.Original) & Environment.NewLine & "Proposta  : " & priGetRowData(drow, DataRowVersion.Current)
                command.LastException = exSQL
                ' Changes sent by earlier adapter calls are not undone here; ret still shows their
                ' counts.
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                ret = ret & " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' ReturnValue is set even on failure, for example " returns  FascicoloTecnico=1
                ' docFTDF=2 docFTDF=0". Exceptions are not rethrown; callers must
                ' check CommandState.
                command.ReturnValue = ret
            End Try
        End If

        ' Runs even when BeforeUpdate returned False.
        DataObjectHelper.AfterUpdate(Me, cemfuDS, command)

        Return ds
    End Function

    ''' <summary>
    ''' Only "fillindex" (any letter case) does anything; other command names just pass through the
    ''' helper hooks.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        Dim cemfuDS As DataSets.cemfuDataSet = TryCast(ds, DataSets.cemfuDataSet)
        ' A non-typed or missing ds is replaced by a new empty dataset, and that one is returned,
        ' so callers must use the return value.
        If cemfuDS Is Nothing Then
            cemfuDS = New DataSets.cemfuDataSet
        End If

        If DataObjectHelper.BeforeExecute(Me, cemfuDS, command) Then
            Select Case command.Name.ToLower
                Case "fillindex"
                    ' FillIndex reads the incoming ReturnValue as an existing index and returns it
                    ' extended, so one index can collect entries across several data objects.
                    command.ReturnValue = FillIndex(ds, command)
            End Select
        End If

        DataObjectHelper.AfterExecute(Me, cemfuDS, command)

        Return cemfuDS
    End Function


    ''' <summary>
    ''' Joins every column of the given version, e.g. values "x" and 5 give "{x} {5} "; DBNull gives
    ''' "{} ". A missing row or version gives an empty string.
    ''' </summary>
    Private Function priGetRowData(ByVal custRow As DataRow, ByVal RowVersion As DataRowVersion) As String
        Dim ret As String = String.Empty
        If custRow Is Nothing OrElse Not custRow.HasVersion(RowVersion) Then Return ret
        For c As Integer = 0 To custRow.Table.Columns.Count - 1
            ret = ret & "{" & custRow(c, RowVersion).ToString & "} "
        Next
        Return ret
    End Function

    Private Function priGetCurrentRowInDB(RowWithError As DataSets.cemfuDataSet.docFTDFRow) As DataSets.cemfuDataSet.docFTDFRow
        If RowWithError Is Nothing Then Return Nothing
        ' A deleted row only keeps its Original values, so the key is read from that version.
        Dim key As Guid = CType(RowWithError("GUID", If(RowWithError.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Default)), Guid)
        Using tab As New DataSets.cemfuDataSetTableAdapters.docFTDFTableAdapter
            ' A separate table keeps the re-read row out of cemfuDS and its pending changes.
            Dim table As New DataSets.cemfuDataSet.docFTDFDataTable
            tab.FillByDFGUID(table, key)
            ' Nothing when the row no longer exists in the database.
            Return table.FindByGUID(key)
        End Using
    End Function


    Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(value As DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property


    Private sDataObjectTable As String

    Public Property Table As String Implements IDataObject(Of DataSet).Table
        Get
            ' Null or empty falls back to "docFTDF", so setting an empty value restores the
            ' default on the next read.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTDF"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property


    ''' <summary>
    ''' Builds the SELECT from the key (list, single GUID, or the FascicoloTecnico list already in
    ''' the index), records each found document in the index, then stores the found GUID list and,
    ''' for filtered runs, the delete commands.
    ''' </summary>
    Public Function FillIndex(ByVal ds As DataSet, ByVal command As DataObjectCommand) As clIndexDataset
        '-------------------------------------------------------------------
        'CERCA SE MI ARRIVA UNA LISTA DI GUID DA CERCARE, SEPARATA DA ";"
        '-------------------------------------------------------------------
        Dim MultipleGUIDs As String = String.Empty
        Dim SingleGUID As Guid = Guid.Empty
        If command.KeyValue Is Nothing Then
        Else
            If TypeOf command.KeyValue Is Guid Then
                SingleGUID = New Guid(CType(command.KeyValue, Guid).ToString)
            Else
                MultipleGUIDs = command.KeyValue.ToString
                If (Not String.IsNullOrEmpty(MultipleGUIDs)) AndAlso (Not MultipleGUIDs.Contains(";")) Then
                    ' Unlike Fill's TryParse, New Guid throws FormatException for text that is not
                    ' a GUID.
                    SingleGUID = New Guid(MultipleGUIDs)
                    MultipleGUIDs = String.Empty
                End If
            End If
        End If

        ' Reuses the index passed in through ReturnValue; a new one is created only on the first
        ' call of a chain.
        Dim Index As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If Index Is Nothing Then Index = New clIndexDataset

        '--------------------------------------------
        'PREPARO LA SELECT PER REPERIRE I DOCS
        '--------------------------------------------
        Dim SQLSELECT As New System.Text.StringBuilder("SELECT GUID, GUID_Norma")
        Dim SQLFROM As New System.Text.StringBuilder(" FROM docFTDF")
        Dim GUIDList As String = Nothing


        Dim HasWhere As Boolean = False

        Dim ListOf_macGUID_QuerySet As Object

        If (Not String.IsNullOrEmpty(MultipleGUIDs)) Then
            'Caso di passaggio GUID Multipli
            SQLFROM.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@GUIDList, ';') ) ")
            GUIDList = MultipleGUIDs
            HasWhere = True
        Else
            'Caso di chiamata singola oppure filtro gestito tramite figlio Maestro...............
            If SingleGUID = Guid.Empty Then
                'Caso figlio con GUIDs sul maestro...............
                ListOf_macGUID_QuerySet = Index("FascicoloTecnico")
                ' With no key, documents are matched against the GUID list already stored under
                ' "FascicoloTecnico"; Fill also loads a technical file by the document's GUID. An
                ' empty list leaves no WHERE, so every document is read.
                If Not String.IsNullOrEmpty(ListOf_macGUID_QuerySet) Then
                    SQLFROM.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@GUIDList, ';') ) ")
                    GUIDList = CStr(ListOf_macGUID_QuerySet)
                    HasWhere = True
                End If
            Else
                ' Guid.ToString yields only hex digits and dashes, so the value is embedded
                ' directly in the text.
                SQLFROM.AppendFormat(" WHERE GUID = '{0}' ", SingleGUID.ToString)
                HasWhere = True
            End If
        End If
        If SQLFROM IsNot Nothing Then SQLSELECT.Append(SQLFROM.ToString)

        ' Progress is logged as 0 before the query and as 1 after it.
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("Dichiarazioni di incorporazione").ToLowerInvariant), 0)

        Dim lista_gui_docs As System.Text.StringBuilder = Nothing
        Using conn As New SqlClient.SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doDocFTDF.FillIndex").ConnectionString)
            conn.Open()
            Using cmd As New SqlClient.SqlCommand(SQLSELECT.ToString, conn)
                ' Only the list cases use @GUIDList; the single and unfiltered queries have no
                ' parameter.
                If GUIDList IsNot Nothing Then cmd.Parameters.AddWithValue("@GUIDList", GUIDList)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

                While dr.Read
                    '-------------------------------------------------------------
                    'GUID
                    '-------------------------------------------------------------
#Disable Warning BC42016 ' Conversione implicita da " 'Object' " a " 'Guid' ".
                    ' Allowed by Option Strict Off; a NULL GUID column would fail this conversion.
                    Dim DocGUID As Guid = dr("GUID")
#Enable Warning BC42016 ' Conversione implicita da " 'Object' " a " 'Guid' ".
                    Dim replaceDocGUID As Guid = Index.FindReplaceGUID(DocGUID)

                    ' Registers each document under its table and key column, paired with the
                    ' replacement GUID the index returns for it.
                    Index.AddIndexRow(DocGUID, DocGUID, replaceDocGUID, replaceDocGUID, "GUID", "docFTDF")

                    ' The first GUID is written without a separator, e.g. g1 then g2 gives
                    ' "g1;g2".
                    If lista_gui_docs Is Nothing Then
                        lista_gui_docs = New System.Text.StringBuilder(1024)
                    Else
                        lista_gui_docs.Append(";")
                    End If

                    lista_gui_docs.Append(DocGUID.ToString)

                End While
                dr.Close()
            End Using
            conn.Close()
        End Using

        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("Dichiarazioni di incorporazione").ToLowerInvariant), 1)

        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("Dichiarazioni di incorporazione").ToLowerInvariant), 1)

        If lista_gui_docs IsNot Nothing Then
            Dim strGUIDS As String = lista_gui_docs.ToString
#Disable Warning BC42016 ' Conversione implicita da " 'String' " a " 'clIndexDataset.ListOfObjects_macGUID' ".
            ' Publishes the documents found so later objects can read Index("docFTDF"), as this
            ' method reads the "FascicoloTecnico" entry.
            Index("docFTDF") = strGUIDS
#Enable Warning BC42016 ' Conversione implicita da " 'String' " a " 'clIndexDataset.ListOfObjects_macGUID' ".

            ' Delete commands are recorded only for filtered runs; an unfiltered run or one that
            ' finds no documents records none.
            If HasWhere Then
                ' The GUID list is written into the SQL text rather than passed as a parameter.
                Index.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTDF", "GUID", strGUIDS, ";"), App.BaseApp.GetString("Dichiarazioni di incorporazione").ToLowerInvariant)
                ' Attachment links are matched on GUIDP_RTFField; this and the Statistiche command
                ' pass the two largest Integer values as their first argument, with Statistiche
                ' the larger.
                Index.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", strGUIDS, ";"), String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("Dichiarazioni di incorporazione").ToLowerInvariant))
                Index.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", strGUIDS, ";"), String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("Dichiarazioni di incorporazione").ToLowerInvariant))
            End If


        End If

        Return Index
    End Function

End Class
