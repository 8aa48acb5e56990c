Option Explicit On
Option Strict On

Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework
Imports Jallavik.Macchine.Datasets
Imports System.Data.SqlClient

''' <summary>
'''Definisce le funzioni di Fill, Update ed Execute per l'oggetto Dataset docFTASScheda
''' </summary>
''' <remarks></remarks>
<DataObjectAttribute("cemfu.sqlclient", "docFTASScheda")>
Public Class doDocFTASScheda
    Implements Library.Interfaces.IDataObject(Of DataSet)

    ''' <summary>
    ''' The companion list is created with the instance and never reassigned here, so Companions
    ''' always returns this same list and callers add to it directly.
    ''' </summary>
    Dim m_companions As New List(Of Library.Interfaces.IDataObjectCompanion)

    ''' <summary>
    '''Ritorna la collezione delle componenti associate alla classe astratta
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Companions As List(Of Library.Interfaces.IDataObjectCompanion) Implements Library.Interfaces.IDataObject(Of DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

    ''' <summary>
    '''Questa funzione viene utilizzata per popolare uno o piu' tabelle dell'oggetto DataSet specificato come parametro (vedi DataSetName) in accordo con il 
    '''contenuto dell'oggetto DataObjectCommand corrente. Le tabelle popolate non sono cancellate prima di essere riempite e i nuovi dati vengono fusi con quelli
    '''esistenti nel Dataset
    ''' </summary>
    ''' <param name="ds">il Dataset da popolare</param>
    ''' <param name="command">la definizione dell'operazione che determina quali dati prendere dal database</param>
    ''' <returns>Il Dataset popolato dall'operazione Fill</returns>
    ''' <remarks></remarks>
    Public Function Fill(ds As System.Data.DataSet, command As DataObjectCommand) As System.Data.DataSet Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill
        ' Any DataSet that is not a cemfuDataSet becomes Nothing here, and that Nothing is
        ' what the helpers and the table adapter receive.
        Dim cemDs As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' Intercetta l'inizio della Fill e gestisce i companion
        If DataObjectHelper.BeforeFill(Me, cemDs, command) Then
            ' The key can take three forms. A Guid selects one sheet. A string containing ';'
            ' is a key list for FillByItemList. A string without ';' must parse as a single
            ' GUID. For example, "g1;g2" stays in KeyValue, while single GUID text moves into
            ' guidFilter.
            Dim KeyValue As String = String.Empty
            Dim guidFilter As Guid = Guid.Empty
            If command.KeyValue IsNot Nothing Then
                If TypeOf command.KeyValue Is Guid Then
                    guidFilter = CType(command.KeyValue, Guid)
                Else
                    KeyValue = command.KeyValue.ToString
                    If Not String.IsNullOrEmpty(KeyValue) AndAlso Not KeyValue.Contains(";") Then
                        If Not Guid.TryParse(KeyValue, guidFilter) Then
                            ' A single key that is not a GUID returns ds unfilled, and
                            ' AfterFill is skipped as well.
                            Return ds
                        End If
                        ' Clearing KeyValue sends the branch below to the single-GUID fill
                        ' instead of the list fill.
                        KeyValue = String.Empty
                    End If
                End If
            End If

            Using da As New cemfuDataSetTableAdapters.docFTASSchedaTableAdapter
                ' When no default load parameters exist, the adapter keeps its current
                ' ClearBeforeFill and FillLoadOption.
                If command.LoadParameters(String.Empty) IsNot Nothing Then
                    da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    da.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If
                ' The order of preference is the key list, then no key at all, then the single
                ' GUID. An empty or Nothing key loads every row of docFTASScheda.
                If Not String.IsNullOrEmpty(KeyValue) Then
                    da.FillByItemList(cemDs.docFTASScheda, KeyValue)
                ElseIf guidFilter = Guid.Empty Then
                    da.Fill(cemDs.docFTASScheda)
                Else
                    da.FillBySchedaGUID(cemDs.docFTASScheda, guidFilter)
                End If
            End Using
        End If

        ' Intercetta la fine della Fill e gestisce i companion
        Library.DataObjectHelper.AfterFill(Me, ds, command)

        Return ds
    End Function

    ''' <summary>
    '''Implementa la parte comune dell'operazione di Update di un oggetto DataObject
    ''' </summary>
    ''' <param name="ds">il Dataset da salvare</param>
    ''' <param name="command">la definizione dell'operazione che determina il comportamento dell'operazione di Update</param>
    ''' <remarks></remarks>
    Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Update
        Dim cemDs As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' Intercetta l'inizio dell'Update e gestisce i companion
        If DataObjectHelper.BeforeUpdate(Me, cemDs, command) Then
            Dim res As Integer = 0
            Dim sSaveResult = " returns "
            Try
                Using da As New cemfuDataSetTableAdapters.docFTASSchedaTableAdapter
                    ' Added and modified rows are sent in one pass and deleted rows in a
                    ' second pass. Each pass appends its count. With 3 saved rows and 1
                    ' deletion, ReturnValue reads " returns  docFTASScheda=3 docFTASScheda=1".
                    res = da.Update(cemDs.docFTASScheda.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sSaveResult = sSaveResult & " docFTASScheda=" & CStr(res)

                    res = da.Update(cemDs.docFTASScheda.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sSaveResult = sSaveResult & " docFTASScheda=" & CStr(res)
                End Using
            Catch ex As DBConcurrencyException
                ' If the first pass throws, the deletion pass does not run. The exception is
                ' kept on the command, and its message is added to the result text.
                sSaveResult = sSaveResult & " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sSaveResult = sSaveResult & " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Setting ReturnValue in Finally means the caller gets the count text on
                ' success and the error text on failure.
                command.ReturnValue = sSaveResult
            End Try
        End If

        ' Intercetta la fine dell'Update e gestisce i companion
        Library.DataObjectHelper.AfterUpdate(Me, cemDs, command)

        Return ds
    End Function

    ''' <summary>
    '''Implementa la parte comune dell'operazione di Execute di un oggetto DataObject
    ''' </summary>
    ''' <param name="ds">L'oggetto dataset coinvolto nella Execute</param>
    ''' <param name="command">Oggetto che contiene le informazioni sulla Execute da eseguire</param>
    ''' <returns>Ritorna il dataset dopo l'esecuzione della funzione</returns>
    ''' <remarks></remarks>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements Library.Interfaces.IDataObject(Of DataSet).Execute
        Dim cemDs As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' A new, empty cemfuDataSet lets the helpers work when ds is not one. In that case the
        ' caller receives the new instance, while FillIndex still gets the original ds.
        If cemDs Is Nothing Then
            cemDs = New cemfuDataSet
        End If

        ' Intercetta l'inizio dell'Execute e gestisce i companion
        If DataObjectHelper.BeforeExecute(Me, cemDs, command) Then
            ' Names are matched case-insensitively. Any name other than fillindex runs only
            ' the Before and After helpers.
            Select Case command.Name.ToLower()
                Case "fillindex"
                    ' The resulting index replaces the command's ReturnValue, which is also
                    ' where FillIndex looks for an index passed in.
                    command.ReturnValue = FillIndex(ds, command)
                Case Else
                    ' Eventuali comandi aggiuntivi specifici di questo DataObject
            End Select
        End If

        ' Intercetta la fine dell'Execute e gestisce i companion
        Library.DataObjectHelper.AfterExecute(Me, cemDs, command)

        Return cemDs
    End Function

    Dim fFactoryParent As DataObjectFactory = Nothing

    ''' <summary>
    '''Ritorna la factory che ha creato l'istanza dell'oggetto DataObject
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Questa proprieta' e' utilizzata dalle interfaccia IDataObjectEvents per risalire
    ''' all'oggetto DataObject che ha scatenato l'evento</remarks>
    Public Property FactoryParent As DataObjectFactory Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(value As DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property

    Dim sDataObjectTable As String

    ''' <summary>
    '''Ritorna il nome della tabella legata a questo DataObject
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Le classi derivate da DataObject devono sovrascrivere questa proprietà e restituire il nome
    ''' della tabella relativa al DataObject stesso</remarks>
    Property Table As String Implements Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
        Get
            ' An empty or Nothing name falls back to docFTASScheda, so assigning String.Empty
            ' restores the default.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTASScheda"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property

    ''' <summary>
    '''Popola le entry di indice localmente e tramite una query
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
        ' This reads the keys of the selected sheets and gives each one a new GUID recorded
        ' against its old one. It then stores the ';'-joined key list under docFTASScheda in
        ' the index, lets docFTASSchedaVR index its children, and queues delete commands for
        ' the sheets and their attachment and statistics rows.
        Const kTableName As String = "docFTASScheda"

        ' identificazione FILTRO per le chiavi NAME
        Dim KeyValue As String = String.Empty
        ' A string without ';' is taken as one GUID. A list stays in KeyValue and later
        ' becomes the @KeyList parameter.
        Dim guidFilter As Guid = Guid.Empty
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                guidFilter = CType(command.KeyValue, Guid)
            Else
                KeyValue = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(KeyValue) AndAlso Not KeyValue.Contains(";") Then
                    guidFilter = New Guid(KeyValue)
                    KeyValue = String.Empty
                End If
            End If
        End If

        ' gestione parentela LOGICA/derivata e ricerca ultimo padre creato
        Dim doIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        ' The index travels in ReturnValue from parent to child FillIndex calls. When none is
        ' passed in, a new chain starts here.
        If doIndex Is Nothing Then
            doIndex = New clIndexDataset
        End If

        ' query per ricerca chiavi GUID nella tabella FTAS ordinando le chiavi inserite
        Dim sSQL As New System.Text.StringBuilder("SELECT GUID, GUID_Requisito, GUIDP_DOC")
        Dim sSQLFrom As New System.Text.StringBuilder(" FROM " & kTableName)
        Dim extraOrderBy As String = String.Empty

        Dim extendedFilterApplied As Boolean = False
        Dim keyListParam As String = Nothing
        ' The filter is the explicit key list first. Failing that, it is the docFTAS key list
        ' already stored in the index, then the last docFTAS entry, then a single GUID. Every
        ' branch sets extendedFilterApplied, so delete commands are queued whenever any row is
        ' found.
        If Not String.IsNullOrEmpty(KeyValue) Then
            sSQLFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@KeyList, ';') ) ")
            keyListParam = KeyValue
            extendedFilterApplied = True
        Else
            If guidFilter = Guid.Empty Then
                Dim parentGUID = doIndex.Item("docFTAS")
                ' If the index already holds a ';'-joined docFTAS list, such as "d1;d2", the
                ' sheets of all those documents are selected through F_Split.
                If Not String.IsNullOrEmpty(CStr(parentGUID)) Then
                    sSQLFrom.Append(" WHERE GUIDP_DOC IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@KeyList, ';') ) ")
                    keyListParam = CStr(parentGUID)
                    ' Sorting by document and then by requirement keeps each document's sheets
                    ' together, and both the new keys and the joined list follow that order.
                    extraOrderBy = " ORDER BY GUIDP_DOC, GUID_Requisito "
                    extendedFilterApplied = True
                Else
                    ' Without a stored list, only the sheets of the last docFTAS entry in the
                    ' index are selected.
                    sSQLFrom.AppendFormat(" WHERE GUIDP_DOC = '{0}' ", doIndex.GetLastItemGUID("docFTAS").ToString())
                    extraOrderBy = " ORDER BY GUID_Requisito "
                    extendedFilterApplied = True
                End If
            Else
                sSQLFrom.AppendFormat(" WHERE GUID = '{0}' ", guidFilter.ToString())
                extendedFilterApplied = True
            End If
        End If

        ' Compone il testo completo della query Sql
        If sSQLFrom IsNot Nothing Then
            ' An example of the assembled text is "SELECT GUID, GUID_Requisito, GUIDP_DOC FROM
            ' docFTASScheda WHERE GUIDP_DOC IN (...) ORDER BY GUIDP_DOC, GUID_Requisito".
            sSQL.Append(sSQLFrom.ToString)
            If Not String.IsNullOrEmpty(extraOrderBy) Then
                sSQL.Append(extraOrderBy)
            End If
        End If

        ' valore iniziale del progress bar locale
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("schede valutazioni dei rischi")), 0)

        Dim lstFTASSchedas As System.Text.StringBuilder = Nothing
        Using cn As New SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doDocFTASScheda.FillIndex").ConnectionString)
            cn.Open()

            Using cmd As New SqlCommand(sSQL.ToString(), cn)
                If keyListParam IsNot Nothing Then
                    ' @KeyList is bound only by the list branches. The other branches put the
                    ' Guid text into the query, so they declare no parameter.
                    cmd.Parameters.AddWithValue("@KeyList", keyListParam)
                End If
                Dim dr As SqlDataReader = cmd.ExecuteReader()

                While dr.Read()
                    ' Chiave senza mapping (esiste già sul server)
                    Dim rowGUID As Guid = CType(dr.Item("GUID"), Guid)

                    ' Assegna chiave con mapping
                    Dim newGUID As Guid = Guid.NewGuid()

                    ' Determina mapping per colonne padre
                    Dim parentGUID As Guid = CType(dr.Item("GUIDP_DOC"), Guid)
                    ' The parent document's key is looked up among the replacements recorded
                    ' earlier in the chain and stored next to the old parent key in the index
                    ' row.
                    Dim replaceGUIDP_DOC As Guid = CType(doIndex.FindReplaceGUID(parentGUID), Guid)

                    ' Aggiunge riga nell'indice
                    doIndex.AddIndexRow(rowGUID, parentGUID, newGUID, replaceGUIDP_DOC, "GUIDP_DOC", kTableName)

                    ' Recording the old-to-new pair lets docFTASSchedaVR, indexed later, find
                    ' this sheet's new key for its GUIDP_SchedaAS.
                    doIndex.AppendReplaceGUID(rowGUID, newGUID)

                    ' Keys are joined with ';', the separator that the F_Split calls expect.
                    ' Three rows give "g1;g2;g3".
                    If lstFTASSchedas Is Nothing Then
                        lstFTASSchedas = New System.Text.StringBuilder(1024)
                    Else
                        lstFTASSchedas.Append(";")
                    End If
                    lstFTASSchedas.Append(rowGUID.ToString())
                End While

                ' Chiude il DataReader
                dr.Close()
            End Using

            cn.Close()
        End Using

        ' valore finale del contatore locale
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("schede valutazioni dei rischi")), 1)
        ' The command's progress bar is moved to 1 only after the reader has finished.
        command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, App.BaseApp.GetString("schede valutazioni dei rischi")), 1)

        ' aggiornamento catene in QUERY figlie...
        If lstFTASSchedas IsNot Nothing Then
            ' The same joined list feeds the delete commands below. The attachment and
            ' statistics deletes are queued with Integer.MaxValue - 1 and Integer.MaxValue,
            ' while the sheet delete uses the overload without a number. If no rows were read,
            ' nothing is stored, no children are indexed and no deletes are queued.
            Dim GUIDaschede As String = lstFTASSchedas.ToString
            ' Salva l'elenco delle chiave primarie di questa tabella relative alle entry di indice
            doIndex.Item(kTableName) = GUIDaschede

            ' per ogni riga del parent OK per la tabella figlia di docFTASSchedaVR
            If command.ChildTables.Contains("docFTASSchedaVR") Then
                ' Children are indexed only after Item("docFTASScheda") is set, because
                ' docFTASSchedaVR.FillIndex reads that list to select its rows.
                Dim childTable As Library.Interfaces.IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTASSchedaVR")
                If childTable IsNot Nothing Then
                    ' The copy shares command.Progress, and its ReturnValue carries this same
                    ' index so the child adds to it.
                    Dim childCmd As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    childCmd.ReturnValue = doIndex
                    childTable.Execute(ds, childCmd)
                End If
            End If

            ' GESTIONE DEI COMANDI DI CANCELLAZIONE
            If extendedFilterApplied Then
                ' cancellazione SCHEDE VALUTAZIONE FTAS
                doIndex.AppendDeleteCommand(String.Format(" DELETE FROM docFTASScheda WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschede, ";"), App.BaseApp.GetString("schede valutazioni dei rischi"))

                ' cancellazioni RELAZIONI ALLEGATI puntate da SCHEDE VALUTAZIONE FTAS
                doIndex.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM relRTFAllegato WHERE GUIDP_RTFField IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschede, ";"), String.Format(RELSFORATTACH_MASK, App.BaseApp.GetString("schede valutazioni dei rischi")))

                ' COMANDI DI CANCELLAZIONI STATISTICHE
                doIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM Statistiche WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschede, ";"), String.Format(STATSFOR_MASK, App.BaseApp.GetString("schede valutazioni dei rischi")))
            End If
        End If

        ' When an index came in through ReturnValue, the same object is returned, now extended
        ' with these sheets and their children.
        Return doIndex
    End Function

End Class
