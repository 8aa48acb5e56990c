Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

''' <summary>
''' The class is registered under two table names, and the name in use changes which rows Fill reads
''' with no key.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "docFTVR")>
<DataObjectAttribute("cemfu.sqlclient", "docFTVR.SCX")>
Public Class doDocFTVR
    Implements IDataObject(Of DataSet)

#Region " Data Object Interface Implementation "
    'Inizializzazione dei dati e campi privati
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing
    Private sDataObjectTable As String = String.Empty

    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        If DataObjectHelper.BeforeFill(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of docFTVRRow, docFTVRDataTable)(command, AddressOf cmdhelper_Filter)
                'Carichiamo la tabella docFTVR
                Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim count As Integer = 0
                Using ta As New docFTVRTableAdapter()
                    ' The command's load options are copied to the adapter before the fill, so a
                    ' caller can keep existing rows or choose how they merge.
                    If Not command.LoadParameters(String.Empty) Is Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                        ta.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                    End If
                    Select Case cmdhelper.KeyType
                        Case enKeyType.Item
                            count = ta.FillByItem(dsCEM.docFTVR, cmdhelper.SingleRecord)
                        Case enKeyType.Parent
                            count = ta.FillByParent(dsCEM.docFTVR, cmdhelper.SingleRecord)
                        Case enKeyType.ItemList
                            count = ta.FillByItemList(dsCEM.docFTVR, cmdhelper.MultipleRecords, ";")
                        Case enKeyType.ParentList
                            count = ta.FillByParentList(dsCEM.docFTVR, cmdhelper.MultipleRecords, ";")
                        Case Else
                            ' The table name "docFTVR.SCX" comes from the second registration on
                            ' the class and selects the SCX fill.
                            If Table = "docFTVR.SCX" Then
                                count = ta.FillBySCX(dsCEM.docFTVR)
                            Else
                                count = ta.Fill(dsCEM.docFTVR)
                            End If
                    End Select
                End Using

                ' Child tables are loaded only when this fill returned at least one row.
                If count > 0 Then
                    'Eventuali tabelle figlie hanno come chiave il GUID Principale del documento
                    Dim loadSchede As Boolean = command.ChildTables.Contains("docFTVRScheda")
                    Dim loadPericolo As Boolean = command.ChildTables.Contains("norPericolo")
                    Dim loadNorma As Boolean = command.ChildTables.Contains("Norma")
                    Dim loadExt As Boolean = command.ChildTables.Contains("docFTEsterno")

                    If loadSchede Or loadPericolo Or loadNorma Or loadExt Then
                        ' The filter decides which rows drive the child loads, and it may include
                        ' rows loaded by earlier fills.
                        Dim rows As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR)
                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            If rows.Length = 1 Then
                                'Caricamento per singola riga
                                Dim row As docFTVRRow = rows(0)

                                If loadPericolo AndAlso Not row.IsGUID_norPericoloNull Then
                                    'Se il gruppo tematico del norPericolo contiene dei dati serializzati allora li carichiamo anche
                                    Dim daPER As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                    ' Hazards are looked up by the "<VR GUID>.VR2" group key with
                                    ' no key type. ClearBeforeFill is off so each fill adds to the
                                    ' rows already loaded.
                                    Using cmdPER As New DataObjectCommand(command.Name & ".norPericolo", Nothing, New String() {"norPericolo"}) With {.KeyType = enKeyType.Unknown}
                                        cmdPER.LoadParameters(String.Empty).ClearBeforeFill = False
                                        cmdPER.KeyValue = row.GUID.ToString & ".VR2"
                                        daPER.Fill(ds, cmdPER)
                                    End Using
                                End If

                                If loadNorma AndAlso Not row.IsGUID_NormaNull Then
                                    Dim daNOR As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Norma", True, False)
                                    Dim cmdNOR As DataObjectCommand = command.GetCopy(command.Name & ".Norma", "Norma", row.GUID_Norma)
                                    cmdNOR.KeyType = enKeyType.Item
                                    daNOR.Fill(ds, cmdNOR)
                                End If

                                If loadSchede Then
                                    Dim daSCH As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                    Dim cmdSCH As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", row.GUID)
                                    cmdSCH.KeyType = enKeyType.Parent
                                    daSCH.Fill(ds, cmdSCH)
                                End If

                                If loadExt Then
                                    Dim daExt As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTEsterno", True, False)
                                    Dim cmdExt As DataObjectCommand = command.GetCopy(command.Name & ".docFTEsterno", "docFTEsterno", row.GUID)
                                    cmdExt.KeyType = enKeyType.Item
                                    daExt.Fill(ds, cmdExt)
                                End If

                            Else
                                'Caricamento per lista di GUID
                                Dim strSchede As StringBuilder = Nothing
                                Dim strNorme As StringBuilder = Nothing
                                Dim daPER As IDataObject(Of DataSet) = Nothing
                                Dim cmdPER As DataObjectCommand = Nothing

                                ' The GUIDs are joined with ';' (e.g. "a;b") for the list loads
                                ' below. The norma list can repeat a GUID when several VRs share
                                ' one norma.
                                For Each row As docFTVRRow In rows
                                    If loadSchede Or loadExt Then
                                        If strSchede Is Nothing Then
                                            strSchede = New StringBuilder(row.GUID.ToString)
                                        Else
                                            strSchede.Append(";")
                                            strSchede.Append(row.GUID.ToString)
                                        End If
                                    End If
                                    If loadNorma AndAlso Not row.IsGUID_NormaNull Then
                                        If strNorme Is Nothing Then
                                            strNorme = New StringBuilder(row.GUID_Norma.ToString)
                                        Else
                                            strNorme.Append(";")
                                            strNorme.Append(row.GUID_Norma.ToString)
                                        End If
                                    End If
                                    ' Hazards have no list load, so one fill runs per VR and the
                                    ' same command is reused with a new key.
                                    If loadPericolo AndAlso Not row.IsGUID_norPericoloNull Then
                                        'Se il gruppo tematico del norPericolo contiene dei dati serializzati allora li carichiamo anche
                                        If daPER Is Nothing Then
                                            daPER = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                        End If

                                        If cmdPER Is Nothing Then
                                            cmdPER = New DataObjectCommand(command.Name & ".norPericolo", Nothing, New String() {"norPericolo"}) With {.KeyType = enKeyType.Unknown}
                                            cmdPER.LoadParameters(String.Empty).ClearBeforeFill = False
                                        End If
                                        cmdPER.KeyValue = row.GUID.ToString & ".VR2"
                                        daPER.Fill(ds, cmdPER)
                                    End If
                                Next

                                'Gestione richieste di caricamento
                                If Not strNorme Is Nothing Then
                                    'Norma
                                    Dim daNor As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("Norma", True, False)
                                    Dim cmdNor As DataObjectCommand = command.GetCopy(command.Name & ".Norma", "Norma", strNorme.ToString)
                                    cmdNor.KeyType = enKeyType.ItemList
                                    daNor.Fill(ds, cmdNor)
                                End If
                                If loadSchede AndAlso Not strSchede Is Nothing Then
                                    Dim daSchede As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                    Dim cmdSchede As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", strSchede.ToString)
                                    cmdSchede.KeyType = enKeyType.ParentList
                                    daSchede.Fill(ds, cmdSchede)
                                End If
                                If loadExt Then
                                    Dim daExt As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTEsterno", True, False)
                                    Dim cmdExt As DataObjectCommand = command.GetCopy(command.Name & ".docFTEsterno", "docFTEsterno", strSchede.ToString)
                                    cmdExt.KeyType = enKeyType.ItemList
                                    daExt.Fill(ds, cmdExt)
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
        End If

        DataObjectHelper.AfterFill(Me, ds, command)
        Return ds
    End Function

    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of docFTVRRow, docFTVRDataTable)(command, AddressOf cmdhelper_Filter)
                'Lavoriamo la tabella in oggetto
                Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim count As Integer = 0
                ' Per-table counters are collected here and returned as text in ReturnValue.
                Dim sbTotal As New StringBuilder("{")
                Try
                    'Esecuzione in UPDATE

                    Dim rows As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR)
                    Dim loadPericolo As Boolean = command.ChildTables.Contains("norPericolo")
                    Dim dsPericolo As IDataObject(Of DataSet) = Nothing

                    If Not rows Is Nothing AndAlso rows.Length > 0 Then
                        'Eventuali tabelle figlie
                        Dim loadSchede As Boolean = command.ChildTables.Contains("docFTVRScheda")
                        Dim dsSchede As IDataObject(Of DataSet) = Nothing

                        sbTotal.AppendFormat("TOTAL.{0}={1};", Table, rows.Length)
                        If rows.Length = 1 Then
                            'Un solo record
                            Dim row As docFTVRRow = rows(0)

                            ' The hazard root is saved before the VR row, so the GUID_norPericolo
                            ' the VR points to is already written when the VR is written.
                            If loadPericolo AndAlso Not row.IsGUID_norPericoloNull Then
                                If dsPericolo Is Nothing Then
                                    dsPericolo = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                End If
                                Dim cmdPericolo As DataObjectCommand = command.GetCopy(command.Name & ".norPericolo.ROOT", "norPericolo", row.GUID_norPericolo)
                                cmdPericolo.KeyType = enKeyType.Item

                                dsPericolo.Update(ds, cmdPericolo)
                            End If

                            'Aggiorniamo in ogni caso la VR
                            If row.RowState <> DataRowState.Unchanged Then
                                Using ta As New docFTVRTableAdapter
                                    count = ta.Update(row)
                                End Using
                                sbTotal.AppendFormat("UPDATE.{0}={1};", Table, count)
                            End If

                            ' The schede are handled after the VR row because they are keyed by
                            ' the VR's GUID as parent.
                            If loadSchede Then
                                If dsSchede Is Nothing Then
                                    dsSchede = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                End If
                                Dim cmdSchede As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", row.GUID)
                                cmdSchede.KeyType = enKeyType.Parent
                                dsSchede.Update(ds, cmdSchede)
                            End If
                        Else
                            'Lista di record
                            Dim strSchede As StringBuilder = Nothing
                            Dim strPericolo As StringBuilder = Nothing

                            If loadSchede Or loadPericolo Then
                                For Each row As docFTVRRow In rows
                                    If loadSchede Then
                                        If strSchede Is Nothing Then
                                            strSchede = New StringBuilder(row.GUID.ToString)
                                        Else
                                            strSchede.Append(";")
                                            strSchede.Append(row.GUID.ToString)
                                        End If
                                    End If

                                    If loadPericolo AndAlso Not row.IsGUID_norPericoloNull Then
                                        If strPericolo Is Nothing Then
                                            strPericolo = New StringBuilder(row.GUID_norPericolo.ToString)
                                        Else
                                            strPericolo.Append(";")
                                            strPericolo.Append(row.GUID_norPericolo.ToString)
                                        End If
                                    End If
                                Next
                            End If

                            If Not strPericolo Is Nothing Then
                                If dsPericolo Is Nothing Then
                                    dsPericolo = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                                End If
                                Dim command2 As DataObjectCommand = command.GetCopy(command.Name & ".norPericolo.ROOT", "norPericolo", strPericolo.ToString)
                                command2.KeyType = enKeyType.ItemList

                                dsPericolo.Update(ds, command2)
                            End If

                            ' Only added or modified rows are written here. Deleted rows are
                            ' handled in one batch further down.
                            Dim rowsUpdate As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If Not rowsUpdate Is Nothing AndAlso rowsUpdate.Length > 0 Then
                                'Aggiorniamo solo le righe aggiunte o modificate
                                Using ta As New docFTVRTableAdapter
                                    count = ta.Update(rowsUpdate)
                                End Using
                                sbTotal.AppendFormat("UPDATE.{0}={1};", Table, count)
                            End If

                            If Not strSchede Is Nothing Then
                                If dsSchede Is Nothing Then
                                    dsSchede = FactoryParent.Create(Of DataSet)("docFTVRScheda", True, False)
                                End If
                                Dim cmdSchede As DataObjectCommand = command.GetCopy(command.Name & ".docFTVRScheda", "docFTVRScheda", strSchede.ToString)
                                cmdSchede.KeyType = enKeyType.ParentList
                                dsSchede.Update(ds, cmdSchede)
                            End If
                        End If
                    End If

                    'Ci preoccupiamo anche delle righe cancellate
                    Dim delete As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR, DataViewRowState.Deleted)
                    If Not delete Is Nothing AndAlso delete.Length > 0 Then
                        sbTotal.AppendFormat("TOTAL.{0}={1};", Table, delete.Length)
                        'Cancelliamo le righe che vanno cancellate
                        Using ta As New docFTVRTableAdapter
                            count = ta.Update(delete)
                        End Using
                        sbTotal.AppendFormat("DELETE.{0}={1};", Table, count)
                    End If

                    ' If any table in the dataset still has changes after the steps above,
                    ' norPericolo is saved once more with no key, e.g. hazard rows added outside
                    ' the ROOT lists.
                    If loadPericolo And dsCEM.HasChanges() Then
                        'Ci sono nuovi norPericolo
                        If dsPericolo Is Nothing Then
                            dsPericolo = FactoryParent.Create(Of DataSet)("norPericolo", True, False)
                        End If
                        Dim command2 As DataObjectCommand = command.GetCopy(command.Name & ".norPericolo", "norPericolo", Nothing)
                        command2.KeyType = enKeyType.Unknown
                        dsPericolo.Update(ds, command2)
                    End If
                Catch exc As DBConcurrencyException
                    sbTotal.Append(exc.Message)
                    command.LastException = exc
                    command.CommandState = enDataObjectCommandState.Aborted
                Catch exc As Exception
                    ' A "!" marks a general error in the summary, while a concurrency error adds
                    ' only its message.
                    sbTotal.Append("!")
                    sbTotal.Append(exc.Message)
                    command.LastException = exc
                    command.CommandState = enDataObjectCommandState.Aborted
                Finally
                    ' ReturnValue is set on every path. Example on success with two rows:
                    ' "{TOTAL.docFTVR=2;UPDATE.docFTVR=2;}".
                    sbTotal.Append("}")
                    command.ReturnValue = sbTotal.ToString
                End Try
            End Using
        End If

        DataObjectHelper.AfterUpdate(Me, ds, command)
        Return ds
    End Function

    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        If DataObjectHelper.BeforeExecute(Me, ds, command) Then
            Using cmdhelper As New DataObjectCommandHelper(Of docFTVRRow, docFTVRDataTable)(command, AddressOf cmdhelper_Filter)
                'Lavoriamo la tabella in oggetto
                Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)

                ' Command names are matched in lower case, so the caller's casing does not matter.
                Select Case command.Name.ToLowerInvariant
                    Case "loadtiposchemaprocesso"
                        Dim bret As Boolean = False
                        Dim rows As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR)
                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            'Casi possibili: rows.length = 1 oppure rows.length > 1
                            If Not command.ReturnValue Is Nothing AndAlso (TypeOf command.ReturnValue Is Dictionary(Of Guid, DataSet)) Then
                                'By row list
                                bret = Me.LoadTipoSchemaProcesso(dsCEM, command, rows, command.ReturnValue)
                            Else
                                'By row single
                                command.ReturnValue = Me.LoadTipoSchemaProcesso(dsCEM, command, rows(0))
                                bret = (Not command.ReturnValue Is Nothing)
                            End If
                        End If
                        ' On failure ReturnValue becomes Nothing, including the case where the
                        ' caller passed a dictionary.
                        If Not bret Then
                            command.ReturnValue = Nothing
                        End If

                    Case "savetiposchemaprocesso"
                        Dim bret As Boolean = False
                        Dim rows As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR)
                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            'Casi possibili: return value è un dataset oppure è un dictionary of DataSet
                            If Not command.ReturnValue Is Nothing AndAlso (TypeOf command.ReturnValue Is Dictionary(Of Guid, DataSet)) Then
                                'By dictionary of dataset
                                bret = Me.SaveTipoSchemaProcesso(dsCEM, command, rows, command.ReturnValue)
                            Else
                                'By dataset of given return value
                                bret = Me.SaveTipoSchemaProcesso(dsCEM, command, rows(0), command.ReturnValue)
                            End If
                        End If
                        If Not bret Then
                            command.ReturnValue = Nothing
                        End If

                    Case "createdefaultvr"
                        'Eseguiamo la funzione che crea la VR di default a partire dal fascicolo
                        'Abbiamo un rws con filtro per riga
                        Dim bret As Boolean = False
                        Dim rows As docFTVRRow() = cmdhelper.Filter(dsCEM.docFTVR)
                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            ' With several rows, True means every row succeeded.
                            If rows.Length > 1 Then
                                bret = Me.CreateDefaultVR(dsCEM, command, rows)
                            Else
                                bret = Me.CreateDefaultVR(dsCEM, command, rows(0))
                            End If
                        End If
                        ' ReturnValue always holds a Boolean here.
                        command.ReturnValue = bret

                    Case "fillindex"
                        command.ReturnValue = Me.FillIndex(ds, command)

                End Select
            End Using
        End If

        DataObjectHelper.AfterExecute(Me, ds, command)
        Return ds
    End Function

    Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            ' The list is created on first access.
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Public Property Table As String Implements IDataObject(Of DataSet).Table
        Get
            ' An empty or Nothing value falls back to "docFTVR", so setting an empty name restores
            ' the default.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTVR"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property

    Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of docFTVRRow, docFTVRDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of docFTVRRow, docFTVRDataTable))
        Dim filter As String = String.Empty

        Select Case sender.KeyType
            Case enKeyType.Item
                filter = String.Format(" GUID = '{0}'", sender.SingleRecord)
            ' Parent key types use no filter, so every current row of the table is returned,
            ' including rows already there before this fill.
            Case enKeyType.Parent
                filter = String.Empty
            Case enKeyType.ItemList
                ' The key list is tested as text against each GUID, so rows match when their GUID
                ' appears anywhere in the list. Example: 'a;b' LIKE '%a%'.
                filter = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                filter = String.Empty
            Case Else
                filter = String.Empty
        End Select

        ' With no state given, Select returns current rows only, so deleted rows never reach the
        ' default filter.
        If e.State = DataViewRowState.None Then
            e.Rows = e.Table.Select(filter, e.Order)
        Else
            e.Rows = e.Table.Select(filter, e.Order, e.State)
        End If
    End Sub
#End Region

#Region " Metodi specializzati del data object "
    ''' <summary>
    ''' Carica i dati dei tipi di schema proceduali eventualmente associati alle VR in oggetto. 
    ''' Li inserisce, per la GUID della VR, in una dictionary of Guid -> DataSet. 
    ''' La proprietà è: valore principale del dataset = 'TipoSchemaProcesso'
    ''' </summary>
    ''' <param name="dsCEM">Il dataset cemfuDataSet padre</param>
    ''' <param name="command">il comando che ha provocato l'operazione</param>
    ''' <param name="rowsVR">le righe di VR per cui ricavare i piani dei tipi di schema proceduale</param>
    ''' <param name="dicTipoSchemaProcessi">Il dictionary che contine il dataset da riempire con i dati dei tipi di schema procedurali</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadTipoSchemaProcesso(dsCEM As cemfuDataSet, command As DataObjectCommand, rowsVR() As docFTVRRow, ByRef dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet)) As Boolean
        Dim bResult As Boolean = False
        If Not rowsVR Is Nothing AndAlso rowsVR.Length > 0 Then

            'Giriamo sulle righe della tabella VR eventualmente caricate
            For Each row As docFTVRRow In rowsVR
                Dim ds As DataSet = Me.LoadTipoSchemaProcesso(dsCEM, command, row)
                If Not ds Is Nothing Then
                    Dim guidVR As Guid = row.GUID
                    If dicTipoSchemaProcessi.ContainsKey(guidVR) Then
                        ' An existing entry for the same VR is replaced. VRs that yield no plan
                        ' keep any entry they already had.
                        dicTipoSchemaProcessi.Remove(row.GUID)
                    End If
                    dicTipoSchemaProcessi.Add(guidVR, ds)
                End If
            Next
            ' True as soon as rows were given, even if no plan was found.
            bResult = True
        End If
        Return bResult
    End Function
    ''' <summary>
    ''' Carica i dati de tipi di schema proceduali eventualmente associati alla VR in oggetto
    ''' </summary>
    ''' <param name="dsCEM">Il dataset cemfuDataSet padre</param>
    ''' <param name="command">il comando che ha provocato l'operazione</param>
    ''' <param name="rowVR">La riga di fascicolo tecnico di cui ricavare dei tipi di schema proceduale</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadTipoSchemaProcesso(dsCEM As cemfuDataSet, command As DataObjectCommand, rowVR As docFTVRRow) As DataSet
        Dim ds As DataSet = Nothing

        If Not rowVR Is Nothing Then
            If Not rowVR.IsGruppoTematicoNull Then
                Dim strGruppoTematico As String = rowVR.GruppoTematico.Trim
                If Not String.IsNullOrEmpty(strGruppoTematico) Then
                    Try
                        ds = New DataSet()
                        Using sr As New StringReader(strGruppoTematico)
                            ds.ReadXml(sr, XmlReadMode.Auto)
                        End Using
                    Catch ex As Exception
                        ' An unreadable stored plan is logged and treated as missing, so the
                        ' default plan may be loaded in its place.
                        ds = Nothing
                        App.BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If
            End If

            If ds Is Nothing Then
                Dim loadDefault As Boolean = True
                If Not command.LoadParameters(String.Empty) Is Nothing Then
                    ' The mere presence of the "NoDefault" setting turns off the default plan,
                    ' whatever its value.
                    loadDefault = command.LoadParameters(String.Empty).Configuration("NoDefault") Is Nothing
                End If
                If loadDefault Then
                    ds = Me.LoadTipoSchemaProcessoDefault(dsCEM, command, rowVR)
                End If
            End If

            ' Hazard groups are added to the plan only when the caller asked for
            ' norPericoloGruppoView and the view has rows.
            If dsCEM.norPericoloGruppoView.Rows.Count > 0 AndAlso (command.ChildTables.Contains("norPericoloGruppoView") AndAlso Not ds Is Nothing) Then
                'Possono esserci eventuali immagini da inserire nella visualizzazione delle VR.
                'Recuperiamo il Gruppo Tematico dalla riga di fascicolo. 
                'Prima di ritornare il dataset, controlliamo se esistono dei riferimenti nelle tabelle temporanee per cui possiamo far 
                'apparire un riferimento a GruppoTematico nel piano generato; se questo esiste aggiungiamo la riga corrispondente
                Dim dt As DataTable = Nothing
                If ds.Tables.Contains("TipoSchemaProcesso") Then
                    dt = ds.Tables("TipoSchemaProcesso")
                ElseIf ds.Tables.Contains("TipoSchemaProcessoRegMac2023") Then
                    dt = ds.Tables("TipoSchemaProcessoRegMac2023")
                End If
                If Not dt Is Nothing Then
                    'Prendiamo la riga tipo VR2, perchè servirà a valorizzare tipo schema e livello
                    Dim dtrVR() As DataRow = dt.Select(" Tipo = 'VR2' ")
                    If Not dtrVR Is Nothing AndAlso dtrVR.Length > 0 Then
                        ' Only the first VR2 row is used, and its ID, level and schema type fix
                        ' the values of the rows added below.
                        Dim dtrSchema As DataRow = dtrVR(0)
                        Dim rowFTEC As FascicoloTecnicoRow = rowVR.FascicoloTecnicoRow
                        ' Without a technical file or its locale, the application locale in upper
                        ' case is used.
                        Dim strLoc As String = If(rowFTEC Is Nothing OrElse rowFTEC.IsLocalizzazioneNull, App.BaseApp.Localisation.ToUpperInvariant, rowFTEC.Localizzazione.ToUpperInvariant)

                        Dim filter As String = String.Format(" GruppoTematico is not null AND Localizzazione = '{0}' ", strLoc)
                        Dim dtrsGruppoTematico() As norPericoloGruppoViewRow = dsCEM.norPericoloGruppoView.Select(filter)
                        If Not dtrsGruppoTematico Is Nothing AndAlso dtrsGruppoTematico.Length > 0 Then
                            ' All added rows share the same ID and level, one step below the VR2
                            ' row.
                            Dim nID As Integer = dtrSchema.Item("ID") + 1
                            Dim nLV As Integer = dtrSchema.Item("Livello") + 1
                            For Each dtr As norPericoloGruppoViewRow In dtrsGruppoTematico
                                Try
                                    Dim dtrIns As DataRow = dt.NewRow
                                    dtrIns.Item("ID") = nID
                                    dtrIns.Item("Check") = 0
                                    dtrIns.Item("CI") = dtr.GruppoTematico
                                    dtrIns.Item("DS") = strLoc
                                    dtrIns.Item("flVisible") = True
                                    dtrIns.Item("GUID") = Guid.Empty
                                    dtrIns.Item("Tipo") = "PER"
                                    dtrIns.Item("TipoSchema") = dtrSchema.Item("TipoSchema")
                                    dtrIns.Item("Livello") = nLV

                                    'Aggiungiamo la riga al datatable
                                    dt.Rows.Add(dtrIns)
                                Catch exc As Exception
                                    App.BaseApp.Current.GlobalLogger.Append(exc)
                                End Try
                            Next
                        End If
                    End If
                End If
            End If
        End If

        Return ds
    End Function
    ''' <summary>
    ''' Carica i dati del piano di validazione dei rischi previsti (qualora presenti) associato alla VR corrente, se eventualmente è necessario caricare anche i dati di default,
    ''' allora essi dipendono dalla direttiva/norma scelta
    ''' </summary>
    ''' <param name="dsCEM">il dataset padre</param>
    ''' <param name="command">il comando che ha richiesto l'operazione</param>
    ''' <param name="rowVR">La riga di VR di cui sopra</param>
    ''' <returns>un dataset con i dati del PVR all'interno</returns>
    ''' <remarks></remarks>
    Public Function LoadTipoSchemaProcessoDefault(dsCEM As cemfuDataSet, command As DataObjectCommand, rowVR As docFTVRRow) As DataSet
        Dim ds As DataSet = Nothing
        If Not rowVR Is Nothing AndAlso Not rowVR.FascicoloTecnicoRow Is Nothing Then
            Dim rowFTEC As FascicoloTecnicoRow = rowVR.FascicoloTecnicoRow
            Dim strTipoSchema As String = If(rowFTEC.IsTipoNull(), String.Empty, rowFTEC.Tipo)
            If Not String.IsNullOrEmpty(strTipoSchema) Then
                'Troviamo alcune info che possono integrare la ricerca del caricamento da file
                Dim strTableName As String = String.Empty
                ' A VR with no norma is treated as the "Direttiva" global GUID.
                Dim guidNorma As Guid = If(rowVR.IsGUID_NormaNull, App.BaseApp.Current.GlobalGUID("Direttiva"), rowVR.GUID_Norma)

                'Il nome della tabella da cui caricare il gruppo deriva dalla Norma.
                'Casi da prevedere: D2006/42CE, per cui il nome della tabella è TipoSchemaProcesso, Regolamento Macchine 2023, per cui il nome è TipoSchemaProcessoRegMac2023

                If guidNorma = App.BaseApp.Current.GlobalGUID("2006/42/CE") Or guidNorma = App.BaseApp.Current.GlobalGUID("2006/42/EC") Then
                    'Direttiva Macchine
                    strTableName = "TipoSchemaProcesso"
                ElseIf guidNorma = App.BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or guidNorma = App.BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230") Then
                    strTableName = "TipoSchemaProcessoRegMac2023"
                End If

                If Not String.IsNullOrEmpty(strTableName) AndAlso App.BaseApp.Current.LocaleDataSet.Tables.Contains(strTableName) Then
                    Dim dt As DataTable = App.BaseApp.Current.LocaleDataSet.Tables.Item(strTableName)
                    ' Clone copies only the schema. Rows are copied by value, so edits to the plan
                    ' never reach the locale table.
                    Dim nt As DataTable = dt.Clone
                    Dim filter As String = String.Format(" TipoSchema = '{0}' ", strTipoSchema)
                    Dim rows As DataRow() = dt.Select(filter, " ID ASC")
                    ' A schema type with no rows still yields a dataset with one empty table
                    ' rather than Nothing.
                    If Not rows Is Nothing AndAlso rows.Length > 0 Then
                        For Each row As DataRow In rows
                            nt.Rows.Add(row.ItemArray)
                        Next
                    End If
                    'Ritorniamo il dataset
                    ds = New DataSet
                    ds.Tables.Add(nt)
                End If
            End If
        End If

        Return ds
    End Function
    ''' <summary>
    ''' Funzione che salva tutti i tipi di schema figli delle righe di VR indicate, operando in locale. (Serve per approccio in questo caso senza IDataObject)
    ''' </summary>
    ''' <param name="dsCEM">Il dataset padre</param>
    ''' <param name="command">Il comando che ha provocato l'operazione</param>
    ''' <param name="rowsVR">le righe di VR di cui salvare i piani dei tipi di schema proceduale. E' un oggetto puro, non si caricano dati di progetto</param>
    ''' <param name="dicTipoSchemaProcessi">Il dictionary che contiene per la GUID della VR un dataset contenente i piani proceduali da salvare.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveTipoSchemaProcesso(dsCEM As cemfuDataSet, command As DataObjectCommand, rowsVR() As docFTVRRow, dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet)) As Boolean
        Dim bResult As Boolean = False

        If Not rowsVR Is Nothing AndAlso rowsVR.Length > 0 _
        AndAlso Not dicTipoSchemaProcessi Is Nothing AndAlso dicTipoSchemaProcessi.Count > 0 Then
            'Giriamo sulle righe di VR e applichiamo i dati
            For Each row As docFTVRRow In rowsVR
                Dim ds As DataSet = Nothing
                ' VR rows with no entry in the dictionary keep their stored plan.
                If dicTipoSchemaProcessi.TryGetValue(row.GUID, ds) Then
                    Me.SaveTipoSchemaProcesso(dsCEM, command, row, ds)
                End If
            Next
            ' True means rows and dictionary were present. Failures of single saves are not
            ' counted.
            bResult = True
        End If

        Return bResult
    End Function
    ''' <summary>
    ''' Salva i dati dei tipi di schema proceduali associati alla riga di VR del parametro
    ''' </summary>
    ''' <param name="dsCEM">Il dataset padre</param>
    ''' <param name="command">Il comando di cui sopra</param>
    ''' <param name="rowVR">La riga di VR a cui sono associati i tipi di schema proceduali da salvare</param>
    ''' <param name="dsTipoSchemaProcesso">Il dataset contentente i tipi di schema proceduali</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveTipoSchemaProcesso(dsCEM As cemfuDataSet, command As DataObjectCommand, rowVR As docFTVRRow, dsTipoSchemaProcesso As DataSet) As Boolean
        ' The result is False only when serialization fails. A Nothing dataset counts as success.
        Dim bResult As Boolean = True

        If Not rowVR Is Nothing Then
            'Serializziamo il contenuto dei tipi di schema procedurale il risultato che ci interessa si trova nel valore principale (se esiste)...
            Dim strTSP As String = String.Empty
            If Not dsTipoSchemaProcesso Is Nothing Then
                Try
                    'Modifichiamo alcuni valori CHECK in modo da permettere solo l'uso dei tre valori previsti
                    Dim rowFTEC As FascicoloTecnicoRow = rowVR.FascicoloTecnicoRow
                    Dim strTipo As String = If(rowFTEC Is Nothing OrElse rowFTEC.IsTipoNull, String.Empty, rowFTEC.Tipo)
                    ' For non-SC files, PER rows with Check 0 or 1 are stored as -2 or -1. The two
                    ' tests run in sequence, and a value set by the first never matches the
                    ' second.
                    If Not strTipo.StartsWith("SC") Then
                        Dim lisTables As String() = New String() {"TipoSchemaProcesso", "TipoSchemaProcessoRegMac2023"}
                        For Each tableName As String In lisTables
                            If dsTipoSchemaProcesso.Tables.Contains(tableName) Then
                                Dim dt As DataTable = dsTipoSchemaProcesso.Tables.Item(tableName)
                                Dim filter As String = " ( Tipo LIKE 'PER%' ) AND ( Check = 1 OR Check = 0 ) "
                                Dim rows As DataRow() = dt.Select(filter, " ID ASC, CI ASC ")
                                If Not rows Is Nothing AndAlso rows.Length > 0 Then
                                    For Each row As DataRow In rows
                                        Dim nVal As Integer = If(row.IsNull("Check"), 0, CInt(row.Item("Check")))
                                        If nVal = 0 Then
                                            nVal = -2
                                        End If
                                        If nVal = 1 Then
                                            nVal = -1
                                        End If
                                        row.Item("Check") = nVal
                                        ' AcceptChanges makes the remapped value the row's
                                        ' original version as well.
                                        row.AcceptChanges()
                                    Next
                                End If
                            End If
                        Next
                    End If

                    'Carichiamo 
                    Using sw As New StringWriter
                        ' The schema is written so that ReadXml in Auto mode can restore the
                        ' column types on load.
                        dsTipoSchemaProcesso.WriteXml(sw, XmlWriteMode.WriteSchema)
                        sw.Flush()
                        sw.Close()

                        'Ritorniamo la stringa risultato
                        strTSP = sw.ToString
                    End Using
                Catch ex As Exception
                    strTSP = String.Empty
                    bResult = False

                    'Loggiamo l'eccezione
                    App.BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If

            'Associamo il risultato alla riga VR, se non vuoto
            If Not String.IsNullOrEmpty(strTSP) Then
                rowVR.GruppoTematico = strTSP
            Else
                rowVR.SetGruppoTematicoNull()
            End If
        End If

        Return bResult
    End Function
    ''' <summary>
    ''' Crea la VR di default a partire dal Fascicolo indicato e dal Modello indicato, sia dagli eventuali piani di installazione associati alla direttiva che dai tipi di schema dichiarati, 
    ''' sia dalla collezione di pericoli su cui validare in base alla scheda corrente
    ''' </summary>
    ''' <param name="dsCEM">Il dataset padre</param>
    ''' <param name="command">Il comando che richiede la creazione di default della VR</param>
    ''' <param name="rowsVR">Le righe di VR di cui creare la prima bozza. Nel dataset non sono ancora troppo ricche di informazioni</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateDefaultVR(dsCEM As cemfuDataSet, command As DataObjectCommand, rowsVR() As docFTVRRow) As Boolean
        If Not rowsVR Is Nothing AndAlso rowsVR.Length > 0 Then
            'Gestiamo più righe
            Dim nRet As Integer = 0
            For Each rowVR As docFTVRRow In rowsVR
                If Me.CreateDefaultVR(dsCEM, command, rowVR) Then
                    nRet += 1
                End If
            Next

            'ATTENZIONE: il dataset può essere validato solo se ogni riga contiene la stessa casistica.
            Return (nRet = rowsVR.Length)
        End If
    End Function
    ''' <summary>
    ''' Crea la VR di default a partire dal Fascicolo indicato, sia dagli eventuali piani di installazione associati alla direttiva che dai tipi di schema dichiarati
    ''' </summary>
    ''' <param name="dsCEM">Il dataset padre</param>
    ''' <param name="command">Il comando che richiede la creazione di default della VR</param>
    ''' <param name="rowVR">Le righe di VR di cui creare la prima bozza. Nel dataset sono già soltanto caricate</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateDefaultVR(dsCEM As cemfuDataSet, command As DataObjectCommand, rowVR As docFTVRRow) As Boolean
        Dim bResult As Boolean = False

        If Not rowVR Is Nothing Then
            'Andiamo a caricare i dati cè eventualmente da caricare
            Dim rowFTEC As FascicoloTecnicoRow = rowVR.FascicoloTecnicoRow
            If Not rowFTEC Is Nothing Then
                'Tipo della riga di FTEC di riferimento...
                Dim strTipoFTEC As String = If(rowFTEC.IsTipoNull, String.Empty, rowFTEC.Tipo.ToUpperInvariant)
                ' The "{0}" stays in place, to be filled with each clone step name by
                ' String.Format.
                Dim strParentKey As String = String.Concat("{0}.", command.Name)

                If Not rowVR.IsGUID_SchemaVRNull Then
                    'Clonazione ricorsiva da documento simile presente in banca dati a questo VR, se il pericolo non è già stato valorizzato
                    'Controllare che il Master TPV sia l'identificativo della VR corrente
                    Dim guidSVR As Guid = rowVR.GUID_SchemaVR
                    ' The schema VR is cloned with this VR as its new parent. The step is a
                    ' simulation and fake clones are not allowed.
                    Using cmd As New DataObjectCommandClone(String.Format(strParentKey, "CloneSchema.docFTVR"), guidSVR, New String() {"docFTVR", "Statistiche"})
                        'Il documento deve essere ricostruito come previsto dalla replica corrente
                        cmd.LoadParameters("docFTVR").Configuration("PreviousCopyGuid") = rowVR.GUID
                        cmd.KeyNewFatherValue = rowVR.GUID
                        cmd.SubClone = True
                        cmd.AllowFakeCloneForSingleClone = False    'NO FAKE!
                        cmd.IsSimulation = True

                        'Eseguiamo la clonazione del documento secondo quanto indicato sopra;
                        'Qui sopra non abbiamo un motivo valido per non ricostruire il documento.
                        Me.Execute(dsCEM, cmd)
                    End Using
                End If

                'Carichiamo e/o ricostruiamo le collezioni di dati necessari per caricare i documenti sottostanti in modo coerente alla normativa di riferimento e
                'al tipo di fascicolo corrente
                Me.CreateDefaultVRCollection(dsCEM, command, rowVR)

                'Abbiamo terminato
                bResult = True
            End If
        End If

        Return bResult
    End Function
    ''' <summary>
    ''' Dato il fascicolo tecnico indicato, ricostruisce la collezione di dati con riferimento padre alla VR per mezzo della riga di collegamento del gruppo di pericoli che verranno prese in considerazione, se queste non esistono già.
    ''' </summary>
    ''' <param name="dsCEM">il Dataset padre</param>
    ''' <param name="command">il comando di creazione della collezione</param>
    ''' <param name="rowVR">la riga di VR per il quale è necessario eseguire il caricamento della collezione</param>
    ''' <returns>ritorna True se la collezione è stata creata</returns>
    ''' <remarks></remarks>
    Public Function CreateDefaultVRCollection(dsCEM As cemfuDataSet, command As DataObjectCommand, rowVR As docFTVRRow) As Boolean
        Dim bRet As Boolean = False
        ' The collection is built only when the VR has no hazard root yet and has a GUID_SchemaVR.
        ' A second call on the same row therefore never adds another root. In every other case the
        ' result is False.
        If Not rowVR Is Nothing AndAlso Not rowVR.FascicoloTecnicoRow Is Nothing AndAlso rowVR.IsGUID_norPericoloNull AndAlso Not rowVR.IsGUID_SchemaVRNull Then
            Dim rowFTEC As FascicoloTecnicoRow = rowVR.FascicoloTecnicoRow
            'Tipo del FTEC
            Dim strTipoFTEC As String = If(rowFTEC.IsTipoNull, String.Empty, rowFTEC.Tipo.ToUpperInvariant)

            ' Only VR2 and VX2 technical files get a hazard collection. For any other type nothing
            ' is added and the result stays False.
            If strTipoFTEC = "VR2" Or strTipoFTEC = "VX2" Then

                'Se la GUID è NULL e siamo una VR, allora creiamo un norPericolo in ogni caso, collegato alla guid.MASTER (SE esiste)
                Dim rowCOL As norPericoloRow = dsCEM.norPericolo.NewnorPericoloRow
                ' The key is "<VR GUID>.VR2". Fill and FillIndex rebuild this same string to find
                ' the hazard collection of a VR, so the format must stay identical in all three
                ' places.
                Dim strGroupKey As String = String.Format("{0}.{1}", rowVR.GUID.ToString, "VR2")
                rowCOL.GUID = Guid.NewGuid
                rowCOL.SetGUIDP_SocietaNull()
                rowCOL.Tipo = "CAP"
                rowCOL.SYS = False
                rowCOL.CI = "ROOT"
                ' The root opens as an empty nested-set range 1..2. It is widened after the
                ' children are cloned.
                rowCOL.NodoSX = 1
                rowCOL.NodoDX = 2
                rowCOL.SetTitoloNull()
                rowCOL.SetDSNull()
                rowCOL.NumerazioneInterna = 0
                rowCOL.NumerazioneInternaCopia = 0
                rowCOL.TipoNumerazione = 0
                rowCOL.flCIPersonalizzato = True
                rowCOL.Separatore = "."
                rowCOL.GruppoTematico = strGroupKey
                rowCOL.SetSchedaNull()
                If Not rowFTEC.IsLocalizzazioneNull Then
                    rowCOL.Localizzazione = rowFTEC.Localizzazione
                Else
                    rowCOL.SetLocalizzazioneNull()
                End If

                rowCOL.Stato = "SHA"
                rowCOL.SetGUIDP_norPericoloMasterNull()

                dsCEM.norPericolo.AddnorPericoloRow(rowCOL)
                ' The VR now points to a root that exists only in memory. Update writes the
                ' norPericolo root before the VR row.
                rowVR.GUID_norPericolo = rowCOL.GUID

                'Le righe successive indicano le colonne dell'oggetto figlio DA AGGIORNARE GRAZIE A QUANTO PREVISTO DAL GRUPPO TEMATICO. Devono essere rigenerate.
                Dim ds As DataSet = Me.GetVRCollectionSelection(dsCEM, command, rowVR)
                If Not ds Is Nothing AndAlso ds.Tables.Contains("norPericolo") AndAlso ds.Tables.Item("norPericolo").Rows.Count > 0 Then
                    'Carichiamo per ogni riga figlia gli oggetti partendo dal GruppoTematico ROOT, per ogni riga di norPericolo

                    Dim dtChild As DataTable = ds.Tables.Item("norPericolo")

                    Dim strParentKeyPER As String = String.Concat("{0}.", command.Name)
                    Dim lJ As Integer = 0, lTemp As Integer = 0
                    Dim daChildPER As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("norPericolo")

                    'Getter dei campi della collezione: il gruppo tematico è sempre quello della VR corrente
                    Dim getterGruppoTematico As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand) strGroupKey)
                    'I nodi vengono spostati per associare correttamente la nuova riga al padre creato
                    Dim getterNodo As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand)
                                                                                              Dim nVal As Integer = CInt(valueOriginal)
                                                                                              If lTemp = 0 Then
                                                                                                  ' The offset is fixed by the first node value the
                                                                                                  ' getter sees, so the cloned subtree starts at the
                                                                                                  ' root's NodoDX. Example: root NodoDX = 2 and a
                                                                                                  ' first original NodoSX of 1 give an offset of 1, so
                                                                                                  ' original nodes 1..6 become 2..7 and lJ ends at 7.
                                                                                                  lTemp = CInt(rowCOL.NodoDX - valueOriginal)
                                                                                              End If

                                                                                              'Incrementiamo il nodo corrente
                                                                                              nVal = CInt(valueOriginal + lTemp)

                                                                                              ' lJ keeps the highest node number written so far.
                                                                                              ' After each clone it becomes the offset for the
                                                                                              ' next subtree, so a subtree whose original nodes
                                                                                              ' start at 1 begins at lJ + 1.
                                                                                              If nVal > lJ Then
                                                                                                  lJ = nVal
                                                                                              End If

                                                                                              Return nVal
                                                                                          End Function)
                    Dim getterStato As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand) "SHA")
                    ' Each clone gets the original GUID of its source row as master, so it stays
                    ' linked to the row it was copied from.
                    Dim getterMaster As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand) rowOriginal.Item("GUID", DataRowVersion.Original))
                    ' CI keeps the original version of the source value, not any value changed in
                    ' the current version.
                    Dim getterCI As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand) rowOriginal.Item(sColumnName, DataRowVersion.Original))
                    ' Clones always get a null GUIDP_Raccolta.
                    Dim getterRaccolta As New DataObjectCommandSingleFieldValueGetterDelegate(Function(rowOriginal As DataRow, valueOriginal As Object, sColumnName As String, sender As DataObjectCommand) Nothing)

                    'Cloniamo ogni riga della tabella di raccolta del dataset norPericolo e aggiorniamo le chiavi di conseguenza.
                    'La clonazione pulisce le informazioni inutili
                    Using cmdClone As New DataObjectCommandClone(String.Format(strParentKeyPER, "CloneCollection.norPericolo"), Nothing, New String() {"norPericolo", "Statistiche"})
                        With cmdClone
                            'Il documento deve essere ricostruito come previsto dalla replica corrente
                            .KeyType = enKeyType.Unknown
                            .SubClone = False
                            .IsSimulation = True
                            .AllowFakeCloneForSingleClone = False      'NO FAKE!

                            .LoadParameters(String.Empty).Configuration("Master") = "MASTER"
                            .LoadParameters("norPericolo").Configuration("GETTER.GRUPPOTEMATICO") = getterGruppoTematico
                            .LoadParameters("norPericolo").Configuration("GETTER.NODOSX") = getterNodo
                            .LoadParameters("norPericolo").Configuration("GETTER.NODODX") = getterNodo
                            .LoadParameters("norPericolo").Configuration("GETTER.STATO") = getterStato
                            .LoadParameters("norPericolo").Configuration("GETTER.GUIDP_NORPERICOLOMASTER") = getterMaster
                            .LoadParameters("norPericolo").Configuration("GETTER.CI") = getterCI
                            .LoadParameters("norPericolo").Configuration("GETTER.GUIDP_RACCOLTA") = getterRaccolta

                            For Each rowPER As DataRow In dtChild.Rows
                                Try
                                    Dim strCI As String = If(rowPER.IsNull("CI"), String.Empty, rowPER.Item("CI").ToString)
                                    Dim strLoc As String = If(rowPER.IsNull("Localizzazione"), App.BaseApp.Localisation.ToUpperInvariant, rowPER.Item("Localizzazione").ToString)

                                    'Impostiamo i campi di definizione corrente
                                    If Not String.IsNullOrEmpty(strCI) Then
                                        ' Rows with an empty CI are skipped. The CI is the key of
                                        ' the hazard to clone, and the locale is passed only when
                                        ' it is not empty.
                                        .KeyValue = strCI
                                        .LoadParameters(String.Empty).Configuration("Locale") = If(String.IsNullOrEmpty(strLoc), Nothing, strLoc)
                                        daChildPER.Execute(dsCEM, cmdClone)
                                        ' The next hazard's nodes are shifted past everything
                                        ' cloned so far.
                                        lTemp = lJ
                                    End If
                                Catch exc As Exception
                                    ' A failing hazard is logged and skipped, so the collection
                                    ' can end up partial while the result is still True.
                                    App.BaseApp.Current.GlobalLogger.Append(exc)
                                End Try
                            Next
                        End With
                    End Using

                    If lJ < 1 Then
                        lJ = 1
                    End If
                    ' The root is widened to enclose every cloned node. Continuing the example, lJ
                    ' = 7 gives a root range of 1..8 around children 2..7. With no clone, lJ is
                    ' raised to 1 and the root keeps its empty range 1..2.
                    rowCOL.NodoDX = lJ + 1

                End If

                bRet = True
            End If
        End If

        Return bRet
    End Function
    ''' <summary>
    ''' Dato il fascicolo tecnico indicato, valuta e ritorna le righe che indicano la collezione dei pericoli che servirà per costruire la VR
    ''' </summary>
    ''' <param name="dsCEM">il Dataset padre</param>
    ''' <param name="command">il comando di creazione della collezione</param>
    ''' <param name="rowVR">la riga di VR per il quale è necessario eseguire creare la collezione per il documento. E' necessario usarlo per creare solo i rischi correttamente localizzati in base a questo documento</param>
    ''' <returns>ritorna il dataset contenente i rischi da caricare per soddisfare il piano localizzato.</returns>
    ''' <remarks></remarks>
    Public Function GetVRCollectionSelection(dsCEM As cemfuDataSet, command As DataObjectCommand, rowVR As docFTVRRow) As DataSet
        Dim ds As DataSet = Nothing
        Try
            If Not rowVR Is Nothing Then
                ' Only a stored plan is read. A null GruppoTematico returns Nothing with no
                ' default.
                If Not rowVR.IsGruppoTematicoNull Then
                    'Il gruppo tematico serializzato è presente: ricreiamo il dataset associato da quell'informazione
                    Dim strGruppoTematico As String = rowVR.GruppoTematico.Trim
                    ds = New DataSet
                    Using sr As New StringReader(strGruppoTematico)
                        ds.ReadXml(sr, XmlReadMode.Auto)
                    End Using
                End If
            End If
        Catch ex As Exception
            'Si è verificato un errore di parsing: 
            ds = Nothing

            'LOGGIAMO l'ERRORE
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return ds
    End Function
#End Region

    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset
        Dim filterText As String = String.Empty
        Dim uFilter As Guid = Guid.Empty
        Dim dsIndex As clIndexDataset

        If Not command.KeyValue Is Nothing Then
            'Normalmente una stringa
            If TypeOf command.KeyValue Is Guid Then
                uFilter = command.KeyValue
            Else
                filterText = command.KeyValue.ToString
                ' A key without ';' must be a single GUID string. New Guid throws on any other
                ' text.
                If Not String.IsNullOrEmpty(filterText) AndAlso Not filterText.Contains(";") Then
                    uFilter = New Guid(filterText)
                    filterText = String.Empty
                End If
            End If
        End If

        dsIndex = TryCast(command.ReturnValue, clIndexDataset)
        If dsIndex Is Nothing Then dsIndex = New clIndexDataset

        'Istruzione per ricavare la lista dei GUID da inviare alla funzione
        'Utilizziamo lettura da reader
        'In questo caso leggiamo soltanto la colonna GUID e GUID_Norma relativamente le stato dei documenti associati al progetto corrente
        Dim strSQL As New StringBuilder("SELECT GUID, GUID_Norma")
        Dim strFilter As New StringBuilder(" FROM docFTVR")
        Dim flFiltrato As Boolean = False
        Dim strParamFilter As String = Nothing

        'Se il filtro è dichiarato e presente allora questo prevale, altrimenti considera tutto l'insieme.
        If Not String.IsNullOrEmpty(filterText) Then
            ' The GUID list is passed as a parameter and split on the server by dbo.F_Split.
            strFilter.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Filter, ';') ) ")
            strParamFilter = filterText
            flFiltrato = True
        ElseIf uFilter = Guid.Empty Then
            'Utilizziamo un filtro con il FascicoloTecnico indicato all'inizio della chiave
            Dim objFather As Object = dsIndex("FascicoloTecnico")
            If Not String.IsNullOrEmpty(CType(objFather, String)) Then
                strFilter.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Filter, ';') ) ")
                strParamFilter = CStr(objFather)
                flFiltrato = True
            End If
        Else
            'Aggiorniamo con un filtro alla riga  
            strFilter.AppendFormat(" WHERE GUID = '{0}' ", uFilter.ToString)
            flFiltrato = True
        End If
        If Not strFilter Is Nothing Then
            strSQL.Append(strFilter.ToString)
        End If

        ' Progress for this step is reported at 0 before the read and at 1 after it.
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("valutazioni dei rischi")), 0)

        Dim strRETVAL As StringBuilder = Nothing
        Using conn As New SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doDocFTVR.FillIndex").ConnectionString)
            conn.Open()
            Using cmd As New SqlCommand(strSQL.ToString, conn)
                If Not strParamFilter Is Nothing Then
                    cmd.Parameters.AddWithValue("@Filter", strParamFilter)
                End If
                Dim dr As SqlDataReader = cmd.ExecuteReader
                While dr.Read
                    'Leggiamo l'informazione per capire cosa fare della riga
                    Dim guidRow As Guid = If(dr.Item("GUID") Is Nothing, Guid.Empty, CType(dr.Item("GUID"), Guid))
                    Dim guidPAR As Guid = dsIndex.FindReplaceGUID(guidRow)

                    ' Each row read is recorded in the index, and its GUID is added to a ';' list
                    ' for the child steps.
                    dsIndex.AddIndexRow(guidRow, guidRow, guidPAR, guidPAR, "GUID", "docFTVR")
                    If strRETVAL Is Nothing Then
                        strRETVAL = New StringBuilder(1024)
                    Else
                        strRETVAL.Append(";")
                    End If
                    strRETVAL.Append(guidRow.ToString)
                End While
                dr.Close()
            End Using
            conn.Close()
        End Using

        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("valutazioni dei rischi")), 1)
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("valutazioni dei rischi")), 1)

        If Not strRETVAL Is Nothing Then
            Dim strFinal As String = strRETVAL.ToString
            ' The GUID list is stored in the index under the table name.
            dsIndex("docFTVR") = strFinal

            If command.ChildTables.Contains("docFTVRScheda") Then
                'Dobbiamo caricare le schede relative alla tabella padre
                Dim daChild As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("docFTVRScheda")
                If Not daChild Is Nothing Then
                    ' The child gets the same index through ReturnValue and adds its rows to it.
                    Dim cmdChild As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdChild.ReturnValue = dsIndex
                    daChild.Execute(ds, cmdChild)
                End If
            End If

            'clean delete info if filtered
            If flFiltrato Then
                ' The collected GUID list is written into the SQL text of each delete.
                dsIndex.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", _
                    New Object() {"docFTVR", "GUID", strFinal, ";"}), App.BaseApp.GetString("valutazioni dei rischi"))
                dsIndex.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", _
                        New Object() {"relRTFAllegato", "GUIDP_RTFField", strFinal, ";"}), String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("valutazioni dei rischi")))
                dsIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                        New Object() {"Statistiche", "GUID", strFinal, ";"}), String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("valutazioni dei rischi")))
            End If

            'Recuperiamo se abbiamo scelto di caricare anche i rischi e i norPericolo
            If command.ChildTables.Contains("norPericolo") Then

                Dim arrGUID As String() = strFinal.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                If Not arrGUID Is Nothing AndAlso arrGUID.Length > 0 Then
                    'Dobbiamo caricare i rischi relativi alla tabella
                    Dim daChild As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("norPericolo")
                    If Not daChild Is Nothing Then
                        Dim cmdChild As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                        For Each guidVR As String In arrGUID
                            ' Each VR's hazards are indexed through the same "<VR GUID>.VR2" group
                            ' key used when they are created.
                            cmdChild.KeyValue = String.Concat(guidVR, ".VR2")
                            cmdChild.KeyType = enKeyType.Unknown
                            cmdChild.ReturnValue = dsIndex
                            daChild.Execute(ds, cmdChild)
                        Next
                    End If
                End If
            End If
        End If

        Return dsIndex
    End Function
End Class
