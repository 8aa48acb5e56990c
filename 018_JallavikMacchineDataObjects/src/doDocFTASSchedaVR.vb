Option Explicit On
Option Strict On

Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework
Imports Jallavik.Macchine.Datasets
Imports System.Data.SqlClient

''' <summary>
'''Definisce le funzioni di Fill, Update ed Execute per l'oggetto Dataset docFTASSchedaVR
''' </summary>
''' <remarks></remarks>
<DataObjectAttribute("cemfu.sqlclient", "docFTASSchedaVR")>
Public Class doDocFTASSchedaVR
    Implements Library.Interfaces.IDataObject(Of DataSet)

    ''' <summary>
    ''' The companion list is created with the instance and never reassigned here, so Companions
    ''' always returns this same list.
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
        ' Any DataSet that is not a cemfuDataSet reaches the helpers and the adapter as
        ' Nothing.
        Dim cemDs As cemfuDataSet = TryCast(ds, cemfuDataSet)

        ' Intercetta l'inizio della Fill e gestisce i companion
        If DataObjectHelper.BeforeFill(Me, cemDs, command) Then
            ' A Guid key selects one evaluation, a string with ';' is a key list, and any
            ' other string must parse as a single GUID. For example, "v1;v2" uses
            ' FillByItemList.
            Dim KeyValue As String = String.Empty
            Dim guidFilter As Guid = Guid.Empty
            If command.KeyValue IsNot Nothing Then
                If TypeOf command.KeyValue Is Guid Then
                    guidFilter = CType(command.KeyValue, Guid)
                Else
                    KeyValue = command.KeyValue.ToString
                    If Not String.IsNullOrEmpty(KeyValue) AndAlso Not KeyValue.Contains(";") Then
                        If Not Guid.TryParse(KeyValue, guidFilter) Then
                            ' Non-GUID text without ';' returns ds unfilled and also skips
                            ' AfterFill.
                            Return ds
                        End If
                        KeyValue = String.Empty
                    End If
                End If
            End If

            Using da As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter
                ' Without default load parameters, the adapter keeps its current
                ' ClearBeforeFill and FillLoadOption.
                If command.LoadParameters(String.Empty) IsNot Nothing Then
                    da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    da.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If
                ' An empty or Nothing key loads the whole docFTASSchedaVR table. A single GUID
                ' goes to FillByVRGUID.
                If Not String.IsNullOrEmpty(KeyValue) Then
                    da.FillByItemList(cemDs.docFTASSchedaVR, KeyValue)
                ElseIf guidFilter = Guid.Empty Then
                    da.Fill(cemDs.docFTASSchedaVR)
                Else
                    da.FillByVRGUID(cemDs.docFTASSchedaVR, guidFilter)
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
                Using da As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter
                    ' Saves go first and deletions second, each with its own count. For
                    ' example, " returns  docFTASSchedaVR=2 docFTASSchedaVR=0".
                    res = da.Update(cemDs.docFTASSchedaVR.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sSaveResult = sSaveResult & " docFTASSchedaVR=" & CStr(res)

                    res = da.Update(cemDs.docFTASSchedaVR.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sSaveResult = sSaveResult & " docFTASSchedaVR=" & CStr(res)
                End Using
            Catch ex As DBConcurrencyException
                ' If the first pass throws, the deletion pass never runs. The exception stays
                ' on the command, and its message is added to the result text.
                sSaveResult = sSaveResult & " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sSaveResult = sSaveResult & " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Set in Finally so that ReturnValue carries either the counts or the error
                ' text.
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

        ' When ds is not a cemfuDataSet, the caller gets this new instance back, while
        ' FillIndex still receives the original ds.
        If cemDs Is Nothing Then
            cemDs = New cemfuDataSet
        End If

        ' Intercetta l'inizio dell'Execute e gestisce i companion
        If DataObjectHelper.BeforeExecute(Me, cemDs, command) Then
            ' Names are compared in lower case, and unknown names only run the helpers.
            Select Case command.Name.ToLower()
                Case "fillindex"
                    ' The index replaces ReturnValue, which is also where FillIndex picks up
                    ' an index passed in.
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
            ' An empty or Nothing name falls back to docFTASSchedaVR.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTASSchedaVR"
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
    ''' <remarks></remarks>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
        ' This indexes the requirement evaluations of the selected sheets, loads their
        ' relation rows into ds, and queues delete commands for the relations, the
        ' evaluations, and their attachment and statistics rows.
        Const kTableName As String = "docFTASSchedaVR"

        ' identificazione FILTRO per le chiavi NAME
        Dim KeyValue As String = String.Empty
        Dim guidFilter As Guid = Guid.Empty
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                guidFilter = CType(command.KeyValue, Guid)
            Else
                KeyValue = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(KeyValue) AndAlso Not KeyValue.Contains(";") Then
                    ' Single GUID text moves into guidFilter. A ';' list stays in KeyValue for
                    ' @KeyList.
                    guidFilter = New Guid(KeyValue)
                    KeyValue = String.Empty
                End If
            End If
        End If

        ' gestione parentela LOGICA/derivata e ricerca ultimo padre creato
        Dim doIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        ' When called from doDocFTASScheda.FillIndex, ReturnValue already holds the shared
        ' index.
        If doIndex Is Nothing Then
            doIndex = New clIndexDataset
        End If

        ' query per ricerca chiavi GUID nella tabella FTAS
        Dim sSQL As New System.Text.StringBuilder("SELECT GUID, GUIDP_SchedaAS")
        Dim sSQLFrom As New System.Text.StringBuilder(" FROM " & kTableName)
        Dim extendedFilterApplied As Boolean = False

        ' The command's progress bar starts at 0 before the query. Unlike the sheet class,
        ' this class never moves that bar to 1.
        command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, App.BaseApp.GetString("valutazioni del requisito")), 0)

        Dim keyListParam As String = Nothing
        If Not String.IsNullOrEmpty(KeyValue) Then
            sSQLFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@KeyList, ';') ) ")
            keyListParam = KeyValue
            extendedFilterApplied = True
        Else
            If guidFilter = Guid.Empty Then
                ' doDocFTASScheda.FillIndex stores its ';'-joined sheet keys under
                ' docFTASScheda before calling this class, so all of those sheets' evaluations
                ' are selected together.
                Dim parentGUID = doIndex.Item("docFTASScheda")
                If Not String.IsNullOrEmpty(CStr(parentGUID)) Then
                    sSQLFrom.Append(" WHERE GUIDP_SchedaAS IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@KeyList, ';') ) ")
                    keyListParam = CStr(parentGUID)
                    extendedFilterApplied = True
                Else
                    ' Without a stored list, only the evaluations of the last docFTASScheda
                    ' entry in the index are read.
                    sSQLFrom.AppendFormat(" WHERE GUIDP_SchedaAS = '{0}' ", doIndex.GetLastItemGUID("docFTASScheda").ToString())
                    extendedFilterApplied = True
                End If
            Else
                ' Only the evaluation whose own GUID matches is read.
                sSQLFrom.AppendFormat(" WHERE GUID = '{0}' ", guidFilter.ToString())
                extendedFilterApplied = True
            End If
        End If

        ' Compone il testo completo della query Sql
        If sSQLFrom IsNot Nothing Then
            sSQL.Append(sSQLFrom.ToString)
        End If

        ' valore iniziale del progress bar locale
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("valutazioni del requisito")), 0)

        Dim lstFTASSchedaVRs As System.Text.StringBuilder = Nothing
        Using cn As New SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doDocFTASSchedaVR.FillIndex").ConnectionString)
            cn.Open()

            Using cmd As New SqlCommand(sSQL.ToString(), cn)
                If keyListParam IsNot Nothing Then
                    ' The parameter exists only in the list branches. The other branches write
                    ' the Guid text into the query.
                    cmd.Parameters.AddWithValue("@KeyList", keyListParam)
                End If
                Dim dr As SqlDataReader = cmd.ExecuteReader()

                While dr.Read()
                    ' Chiave senza mapping (esiste già sul server)
                    Dim rowGUID As Guid = CType(dr.Item("GUID"), Guid)

                    ' Assegna chiave con mapping
                    Dim newGUID As Guid = Guid.NewGuid()

                    ' Determina mapping per colonne padre
                    Dim parentGUID As Guid = CType(dr.Item("GUIDP_SchedaAS"), Guid)
                    ' The sheet's new key comes from the pair that doDocFTASScheda.FillIndex
                    ' recorded with AppendReplaceGUID.
                    Dim replaceGUIDP_SchedaAS As Guid = CType(doIndex.FindReplaceGUID(parentGUID), Guid)

                    ' Aggiunge riga nell'indice
                    doIndex.AddIndexRow(rowGUID, parentGUID, newGUID, replaceGUIDP_SchedaAS, "GUIDP_SchedaAS", kTableName)

                    ' This records the old-to-new pair so that rows indexed later in the chain
                    ' can find this evaluation's new key.
                    doIndex.AppendReplaceGUID(rowGUID, newGUID)

                    ' ';' joins the keys for F_Split, so two rows give "v1;v2".
                    If lstFTASSchedaVRs Is Nothing Then
                        lstFTASSchedaVRs = New System.Text.StringBuilder(1024)
                    Else
                        lstFTASSchedaVRs.Append(";")
                    End If
                    lstFTASSchedaVRs.Append(rowGUID.ToString())
                End While

                ' Chiude il DataReader
                dr.Close()
            End Using

            cn.Close()
        End Using

        ' valore finale del contatore locale
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("valutazioni del requisito")), 1)

        ' aggiornamento catene in QUERY figlie...
        If lstFTASSchedaVRs IsNot Nothing Then
            ' The list is stored before the relation fills, and it is reused by every delete
            ' below. The attachment and statistics deletes are queued with Integer.MaxValue -
            ' 1 and Integer.MaxValue. If no rows were read, no relations are loaded and no
            ' deletes are queued.
            Dim GUIDaschedeVR As String = lstFTASSchedaVRs.ToString
            ' Salva l'elenco delle chiave primarie di questa tabella relative alle entry di indice
            doIndex.Item(kTableName) = GUIDaschedeVR

            ' per ogni riga del parent OK per la tabella figlia di relVRCartello
            If command.ChildTables.Contains("relVRCartello") Then
                ' The relation delete is queued as soon as the table is requested, so it is
                ' queued even when the factory returns no data object.
                doIndex.AppendDeleteCommand(String.Format(" DELETE FROM relVRCartello WHERE GUIDP_VR IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschedeVR, ";"), App.BaseApp.GetString("relazioni VRQ/cartelli"))

                Dim doRelVRCartello = FactoryParent.Create(Of DataSet)("relVRCartello")
                If doRelVRCartello IsNot Nothing Then
                    ' The relation rows are filled into ds itself with ClearBeforeFill off, so
                    ' they add to the rows already loaded. The ';'-joined list is passed with
                    ' KeyType ParentList.
                    Using CrdConfig As New DataObjectCommand("FillForIndex", CType(GUIDaschedeVR, Object), {"relVRCartello"})
                        CrdConfig.LoadParameters().ClearBeforeFill = False
                        CrdConfig.KeyType = enKeyType.ParentList
                        doRelVRCartello.Fill(ds, CrdConfig)
                    End Using
                    App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("relazioni VRQ/cartelli")), 1)
                End If
            End If

            ' per ogni riga del parent OK per la tabella figlia di relVRPericolo
            If command.ChildTables.Contains("relVRPericolo") Then
                ' This is queued before the factory lookup, just like the relVRCartello
                ' delete.
                doIndex.AppendDeleteCommand(String.Format(" DELETE FROM relVRPericolo WHERE GUIDP_VR IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschedeVR, ";"), App.BaseApp.GetString("relazioni VRQ/pericoli"))

                Dim doRelVRPericolo = FactoryParent.Create(Of DataSet)("relVRPericolo")
                If doRelVRPericolo IsNot Nothing Then
                    ' The rows are appended to ds, not cleared, and the same evaluation key
                    ' list is used.
                    Using CrdConfig As New DataObjectCommand("FillForIndex", CType(GUIDaschedeVR, Object), {"relVRPericolo"})
                        CrdConfig.LoadParameters().ClearBeforeFill = False
                        CrdConfig.KeyType = enKeyType.ParentList
                        doRelVRPericolo.Fill(ds, CrdConfig)
                    End Using
                    App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("relazioni VRQ/pericoli")), 1)
                End If
            End If

            ' per ogni riga del parent OK per la tabella figlia di relVRRequisito
            If command.ChildTables.Contains("relVRRequisito") Then
                ' The delete is queued whether or not relVRRequisito can be created.
                doIndex.AppendDeleteCommand(String.Format(" DELETE FROM relVRRequisito WHERE GUIDP_VR IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschedeVR, ";"), App.BaseApp.GetString("relazioni VRQ/requisiti"))

                Dim doRelVRRequisito = FactoryParent.Create(Of DataSet)("relVRRequisito")
                If doRelVRRequisito IsNot Nothing Then
                    ' The rows are merged into ds, keyed by the same list of evaluation GUIDs.
                    Using CrdConfig As New DataObjectCommand("FillForIndex", CType(GUIDaschedeVR, Object), {"relVRRequisito"})
                        CrdConfig.LoadParameters().ClearBeforeFill = False
                        CrdConfig.KeyType = enKeyType.ParentList
                        doRelVRRequisito.Fill(ds, CrdConfig)
                    End Using
                    App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, App.BaseApp.GetString("relazioni VRQ/requisiti")), 1)
                End If
            End If

            ' GESTIONE DEI COMANDI DI CANCELLAZIONE
            If extendedFilterApplied Then
                ' cancellazione VALUTAZIONI VR
                doIndex.AppendDeleteCommand(String.Format(" DELETE FROM docFTASSchedaVR WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschedeVR, ";"), App.BaseApp.GetString("valutazioni del requisito"))

                ' cancellazioni RELAZIONI ALLEGATI puntate da VALUTAZIONI VR
                doIndex.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM relRTFAllegato WHERE GUIDP_RTFField IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschedeVR, ";"), String.Format(RELSFORATTACH_MASK, App.BaseApp.GetString("valutazioni del requisito")))

                ' COMANDI DI CANCELLAZIONI STATISTICHE
                doIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM Statistiche WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{0}', '{1}') ) ", GUIDaschedeVR, ";"), String.Format(STATSFOR_MASK, App.BaseApp.GetString("valutazioni del requisito")))
            End If
        End If

        ' The same index object is returned, now holding the evaluations and their queued
        ' deletes.
        Return doIndex
    End Function

End Class
