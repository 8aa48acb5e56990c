' Loads, saves and indexes docFTDC rows in a typed cemfuDataSet, together with the related tables
' that a DataObjectCommand names in ChildTables. Fill and FillIndex read command.KeyValue in one
' of three modes: a single GUID, a semicolon-separated key list, or no key at all. Fill, Update
' and Execute only do their work when BeforeFill, BeforeUpdate or BeforeExecute returns True, and
' their After hook runs in either case. Execute passes the "fillindex" command to FillIndex.
' FillIndex collects the matching keys and delete statements into a clIndexDataset and passes that
' same dataset on to the docFTDCDato data object, which it gets through FactoryParent.
Imports Jallavik.Framework
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Macchine.Datasets
Imports System.Data.SqlClient
Imports Jallavik.Framework.App

<DataObjectAttribute("cemfu.sqlclient", "docFTDC")> _
Public Class doDocFTDC
    Implements IDataObject(Of DataSet)
	''' <summary>
	''' Companions returns this list instance by reference, so callers that add to it change the
	''' list this object holds.
	''' </summary>
	Dim m_companions As New List(Of IDataObjectCompanion)
    ''' <summary>
    ''' Stays Nothing until the factory sets it. FillIndex reads it to create the docFTDCDato data
    ''' object, so it must be set before FillIndex runs with that child table requested.
    ''' </summary>
    Private fFactoryParent As DataObjectFactory = Nothing


    ''' <summary>
    ''' Backing value for Table. When it is Nothing or empty, Table reads it as "docFTDC".
    ''' </summary>
    Private sDataObjectTable As String

    ''' <summary>
    ''' The key mode decides which adapter method runs for each table. A Guid loads one record, text
    ''' without ";" is parsed as one Guid, text with ";" such as "g1;g2" loads a list through
    ''' FillByItemList or FillByParentList, and Nothing or empty text loads every row. Tables are
    ''' filled in a fixed order because later steps read rows loaded earlier.
    ''' </summary>
    Public Function Fill(ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill
        ' The TryCast result is the dataset that BeforeFill receives and that every adapter below
        ' fills.
        Dim cemfuDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If BeforeFill(Me, cemfuDS, command) Then

            Dim sKeys As String = String.Empty
            Dim cKey As Guid = Guid.Empty
            Dim cKeyOriginal As Guid = Guid.Empty
            Dim sLocalizzazione As String = String.Empty
            Dim cDocFTDC As cemfuDataSet.docFTDCRow = Nothing
            If Not (command.KeyValue Is Nothing) Then
                If TypeOf (command.KeyValue) Is Guid Then
                    cKey = CType(command.KeyValue, Guid)
                Else
                    sKeys = command.KeyValue.ToString()
                    If Not String.IsNullOrEmpty(sKeys) Then
                        If Not sKeys.Contains(";") Then
                            If Not Guid.TryParse(sKeys, cKey) Then
                                ' Text that is neither a list nor a valid Guid returns ds
                                ' untouched, and AfterFill is not called on this path.
                                Return ds
                            End If
                            ' Clearing the text leaves only cKey set, which selects the
                            ' single-record branch of each adapter below.
                            sKeys = String.Empty
                        End If
                    End If
                End If
            End If 
            Using ta As New cemfuDataSetTableAdapters.docFTDCTableAdapter()
                ' LoadParameters(String.Empty) holds the load settings for the primary table,
                ' while each child table looks up settings under its own name.
                If Not (command.LoadParameters(String.Empty) Is Nothing) Then
                    ta.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    ta.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If
                If Not String.IsNullOrEmpty(sKeys) Then
                    ta.FillByItemList(cemfuDS.docFTDC, sKeys, ";")
                ElseIf cKey = Guid.Empty Then
                    ta.Fill(cemfuDS.docFTDC)
                Else
                    ta.FillByDCGUID(cemfuDS.docFTDC, cKey)
                    ' The loaded row is kept so the FascicoloTecnico step can follow its parent
                    ' relation. It is Nothing when the key matched no record.
                    cDocFTDC = cemfuDS.docFTDC.FindByGUID(cKey)
                End If
            End Using

            If command.ChildTables.Contains("FascicoloTecnico") Then
                Using ta As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter()
                    If Not (command.LoadParameters("FascicoloTecnico") Is Nothing) Then
                        ta.ClearBeforeFill = command.LoadParameters("FascicoloTecnico").ClearBeforeFill
                        ta.GetAdapter().FillLoadOption = command.LoadParameters("FascicoloTecnico").FillLoadOption
                    End If
                    If Not String.IsNullOrEmpty(sKeys) Then
                        ta.FillByItemList(cemfuDS.FascicoloTecnico, sKeys, ";")
                    ElseIf cKey = Guid.Empty Then
                        ta.Fill(cemfuDS.FascicoloTecnico)
                    Else
                        ta.FillByGUID(cemfuDS.FascicoloTecnico, cKey)
                        ' This only works because docFTDC was filled first and FascicoloTecnico
                        ' has just been loaded by the same key, so the parent relation can
                        ' resolve.
                        Dim dr As cemfuDataSet.FascicoloTecnicoRow = If(cDocFTDC Is Nothing, Nothing, cDocFTDC.FascicoloTecnicoRow)
                        If Not (dr Is Nothing OrElse dr.RowState = DataRowState.Deleted OrElse dr.IsGUIDP_MacchinaNull) Then
                            Dim MacchinaGUID As Guid = dr.GUIDP_Macchina
                            ' sLocalizzazione is set only here. The locale filter for docFTDCDato
                            ' therefore needs single-key mode with FascicoloTecnico also
                            ' requested, and it depends on this block running before the
                            ' docFTDCDato block.
                            If Not dr.IsLocalizzazioneNull() Then
                                sLocalizzazione = dr.Localizzazione
                            End If
                        End If
                    End If
                End Using
            End If
            If command.ChildTables.Contains("docFTDCDato") Then
                Dim bUsaFTLocale As Boolean = False
                Using ta As New cemfuDataSetTableAdapters.docFTDCDatoTableAdapter()
                    If Not (command.LoadParameters("docFTDCDato") Is Nothing) Then
                        ' The flag is True when the UseFTLocale configuration entry holds any
                        ' value at all.
                        bUsaFTLocale = (Not (command.LoadParameters("docFTDCDato").Configuration("UseFTLocale") Is Nothing))
                        ta.ClearBeforeFill = command.LoadParameters("docFTDCDato").ClearBeforeFill
                        ta.GetAdapter().FillLoadOption = command.LoadParameters("docFTDCDato").FillLoadOption
                    End If
                    If Not String.IsNullOrEmpty(sKeys) Then
                        ta.FillByParentList(cemfuDS.docFTDCDato, sKeys, ";")
                    ElseIf cKey = Guid.Empty Then
                        ta.Fill(cemfuDS.docFTDCDato)
                    Else
                        ' With no locale found, all docFTDCDato rows for the record are loaded.
                        If bUsaFTLocale AndAlso Not String.IsNullOrEmpty(sLocalizzazione) Then
                            ta.FillByDCGUIDAndLocale(cemfuDS.docFTDCDato, cKey, sLocalizzazione)
                        Else
                            ta.FillByDCGUID(cemfuDS.docFTDCDato, cKey)
                        End If
                    End If 
                End Using
            End If
            If command.ChildTables.Contains("Norma") Then
                Using ta As New cemfuDataSetTableAdapters.NormaTableAdapter()
                    If Not (command.LoadParameters("Norma") Is Nothing) Then
                        ta.ClearBeforeFill = command.LoadParameters("Norma").ClearBeforeFill
                        ta.GetAdapter().FillLoadOption = command.LoadParameters("Norma").FillLoadOption
                    End If
                    ' Norma is loaded in full whatever the key mode.
                    ta.Fill(cemfuDS.Norma)
                End Using
            End If
            If command.ChildTables.Contains("ReportHeaderViewer") Then
                ' Runs only in single-key mode. List mode and the no-key mode skip these tables.
                If Not cKey = Guid.Empty Then 'questa dichiarazione di conformità mi identifica macchina e Report
                    Using ta As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter()
                        If Not (command.LoadParameters("ReportHeaderViewer") Is Nothing) Then
                            ta.ClearBeforeFill = command.LoadParameters("ReportHeaderViewer").ClearBeforeFill
                            ta.GetAdapter().FillLoadOption = command.LoadParameters("ReportHeaderViewer").FillLoadOption
                        End If
                        ta.FillByDocGUID(cemfuDS.ReportHeaderViewer, cKey)
                        Dim drr As cemfuDataSet.ReportHeaderViewerRow = cemfuDS.ReportHeaderViewer.FindByDocGUID(cKey)
                        If Not drr Is Nothing AndAlso drr.RowState <> DataRowState.Deleted Then
                            Dim cMacchinaGUID As Guid = drr.MacchinaGUID
                            ' Machines filtered by line are added only when flLinea is set and
                            ' True. The relMacchinaNorma rows below load whether or not that is
                            ' the case.
                            If Not drr.IsflLineaNull AndAlso drr.flLinea Then
                                Using tam As New cemfuDataSetTableAdapters.MacchinaTableAdapter()
                                    tam.FillByLineaGUID(cemfuDS.Macchina, cMacchinaGUID)
                                End Using
                            End If
                            Using ta2 As New cemfuDataSetTableAdapters.relMacchinaNormaTableAdapter()
                                ta2.FillByMacchinaGUID(cemfuDS.relMacchinaNorma, cMacchinaGUID)
                            End Using
                        Else
                            'non esiste Report per la Dichiarazione richiesta
                        End If
                    End Using
                End If
            End If
        End If

        AfterFill(Me, ds, command)
        Return ds
    End Function

    Public ReadOnly Property Companions() As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

    ''' <summary>
    ''' Writes follow a parent-first order for inserts and updates: FascicoloTecnico, then docFTDC,
    ''' then docFTDCDato. Deletes run in reverse: docFTDCDato, then docFTDC, then FascicoloTecnico.
    ''' This way no child row points at a missing parent. Each step appends its count to sRet, for
    ''' example " returns  FascicoloTecnico=0 docFTDC=1 docFTDCDato=3 docFTDCDato=0 docFTDC=0
    ''' FascicoloTecnico=0".
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update
        Dim cemfuDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If BeforeUpdate(Me, cemfuDS, command) Then


            Dim RowCount As Integer = 0
            Dim sRet As String = " returns "

            Try
                Using ta As New cemfuDataSetTableAdapters.docFTDCTableAdapter
                    If command.ChildTables.Contains("FascicoloTecnico") Then
                        Using ta2 As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                            ' The row-state filter leaves deleted rows out of this pass so they
                            ' can be sent later, after their children.
                            RowCount = ta2.Update(cemfuDS.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            sRet &= " FascicoloTecnico=" & RowCount
                        End Using
                    End If
                    RowCount = ta.Update(cemfuDS.docFTDC.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sRet &= " docFTDC=" & RowCount
                    If command.ChildTables.Contains("docFTDCDato") Then
                        Using ta2 As New cemfuDataSetTableAdapters.docFTDCDatoTableAdapter
                            RowCount = ta2.Update(cemfuDS.docFTDCDato.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            sRet &= " docFTDCDato=" & RowCount
                            RowCount = ta2.Update(cemfuDS.docFTDCDato.Select(Nothing, Nothing, DataViewRowState.Deleted))
                            sRet &= " docFTDCDato=" & RowCount
                        End Using
                    End If
                    RowCount = ta.Update(cemfuDS.docFTDC.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sRet &= " docFTDC=" & RowCount
                    If command.ChildTables.Contains("FascicoloTecnico") Then
                        Using ta2 As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                            RowCount = ta2.Update(cemfuDS.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Deleted))
                            sRet &= " FascicoloTecnico=" & RowCount
                        End Using
                    End If
                End Using
            Catch oex As DBConcurrencyException
                ' The report shows three snapshots of the conflicting row: the row as it is now in
                ' the database, the original values and the proposed values. If the failing row is
                ' not a docFTDC row, TryCast yields Nothing and the Database line stays empty.
                Dim custRow As DataRow = oex.Row
                sRet &= " " & oex.Message & Environment.NewLine & _
                         "Database  : " & priGetRowData(priGetCurrentRowInDB(TryCast(custRow, cemfuDataSet.docFTDCRow)), DataRowVersion.Default) & Environment.NewLine & _
                         "Originale : " & priGetRowData(custRow, DataRowVersion.Original) & Environment.NewLine & _
                         "Proposta  : " & priGetRowData(custRow, DataRowVersion.Current)
                command.LastException = oex
                ' Errors are not rethrown. The caller detects failure through CommandState Aborted and
                ' LastException, and AfterUpdate still runs.
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                sRet &= " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                ' Setting ReturnValue in Finally means the summary is returned on success and on
                ' both failure paths.
                command.ReturnValue = sRet
            End Try
        End If

        ' AfterUpdate runs even when BeforeUpdate returned False and nothing was written.
        AfterUpdate(Me, cemfuDS, command)
        Return ds
    End Function

    ''' <summary>
    ''' When ds is not a cemfuDataSet, a new empty one is returned instead, but FillIndex still
    ''' receives the original ds. The command name is matched case-insensitively, and any other name
    ''' only runs the hooks.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute
        Dim cemfuDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If cemfuDS Is Nothing Then cemfuDS = New cemfuDataSet()
        If BeforeExecute(Me, cemfuDS, command) Then
            Select Case command.Name.ToLower()
                Case "fillindex"
                    command.ReturnValue = FillIndex(ds, command)
            End Select
        End If
        AfterExecute(Me, cemfuDS, command)

        Return cemfuDS
    End Function

    ''' <summary>
    ''' Returns "" when the row is Nothing or lacks the requested version. Otherwise it returns each
    ''' column in braces, for example "{a} {b} " for a row with two columns.
    ''' </summary>
    Private Function priGetRowData(custRow As DataRow, RowVersion As DataRowVersion) As String
        Dim sLine As String = ""
        If custRow Is Nothing OrElse Not custRow.HasVersion(RowVersion) Then Return sLine

        For intCount = 0 To custRow.Table.Columns.Count - 1
            sLine = sLine & "{" & custRow.Item(intCount, RowVersion).ToString & "} "
        Next

        Return sLine
    End Function
    Private Function priGetCurrentRowInDB(RowWithError As cemfuDataSet.docFTDCRow) As cemfuDataSet.docFTDCRow
        If RowWithError Is Nothing Then Return Nothing
        ' A deleted row only has its Original version, so the key is read from there in that case.
        Dim gKey As Guid = CType(RowWithError("GUID", If(RowWithError.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)), Guid)
        ' A separate table is used so the row returned reflects the database rather than the
        ' in-memory dataset that holds the conflicting row.
        Dim docFTDCTemp As New cemfuDataSet.docFTDCDataTable
        Using ta As New cemfuDataSetTableAdapters.docFTDCTableAdapter
            ta.FillByDCGUID(docFTDCTemp, gKey)
        End Using
        Return docFTDCTemp.FindByGUID(gKey)
    End Function

    ' Public property 
    Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(ByVal value As DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property
    Property Table() As String Implements IDataObject(Of DataSet).Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then sDataObjectTable = "docFTDC"
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property


    ''' <summary>
    ''' Key parsing matches Fill, except that New Guid throws on invalid single-key text instead of
    ''' returning early. The query returns GUID and GUID_Norma, filtered by a key list, by a single
    ''' key, or by the keys of the parent FascicoloTecnico entry.
    ''' </summary>
    Public Function FillIndex(ds As DataSet, ByVal command As DataObjectCommand) As clIndexDataset
        Dim sKeys As String = String.Empty
        Dim cKey As Guid = Guid.Empty
        If Not (command.KeyValue Is Nothing) Then
            If TypeOf (command.KeyValue) Is Guid Then
                cKey = CType(command.KeyValue, Guid)
            Else
                sKeys = command.KeyValue.ToString()
                If Not String.IsNullOrEmpty(sKeys) Then
                    If Not sKeys.Contains(";") Then
                        cKey = New Guid(sKeys)
                        sKeys = String.Empty
                    End If
                End If
            End If
        End If
        ' Reusing an index dataset passed in ReturnValue lets several data objects add to one
        ' index during one run.
        Dim indexDSet As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If indexDSet Is Nothing Then indexDSet = New clIndexDataset()

        Dim sbCommand As New System.Text.StringBuilder("SELECT GUID, GUID_Norma")

        Dim sbWhere As New System.Text.StringBuilder(" FROM " & "docFTDC")
        Dim bHasKey As Boolean = False
        Dim sSplitKeys As String = Nothing

        If Not String.IsNullOrEmpty(sKeys) Then
            sbWhere.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Keys, ';') ) ")
            sSplitKeys = sKeys
            bHasKey = True
        ElseIf cKey = Guid.Empty Then
            ' If there is no FascicoloTecnico entry, the query reads every docFTDC row and bHasKey
            ' stays False.
            Dim oParentItem As Object = indexDSet("FascicoloTecnico") 'aggiungendo la parentela generata dal padre direttamente sulle Tabelle primarie del DataSet Index, non è necessario filtrare in create->command.keyvalue
            If Not String.IsNullOrEmpty(oParentItem) Then
                sbWhere.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Keys, ';') ) ")
                sSplitKeys = CStr(oParentItem)
                bHasKey = True
            End If
        Else
            ' Inlining the key as text is possible here because Guid.ToString yields only hex
            ' digits and dashes.
            sbWhere.AppendFormat(" WHERE GUID = '{0}' ", cKey.ToString())
            bHasKey = True
        End If
        If Not sbWhere Is Nothing Then
            sbCommand.Append(sbWhere.ToString())
        End If


        ' Progress is logged at 0 before the query and at 1 after it.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("Dichiarazioni di conformità").ToLowerInvariant), 0)

        'Esecuzione del comando SQL
        Dim sbUpdate As System.Text.StringBuilder = Nothing
        Using cnn As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTDC.FillIndex").ConnectionString)
            cnn.Open()
            Using cmd As New SqlCommand(sbCommand.ToString(), cnn)
                If sSplitKeys IsNot Nothing Then
                    ' @Keys is bound only when the query text contains it.
                    cmd.Parameters.AddWithValue("@Keys", sSplitKeys)
                End If
                Dim sqlDR As SqlDataReader = cmd.ExecuteReader()
                While sqlDR.Read
                    Dim gKey As Guid = sqlDR.Item("GUID")
                    ' The value FindReplaceGUID returns is stored as the clone key beside the
                    ' original key.
                    Dim gKeyClone As Guid = indexDSet.FindReplaceGUID(gKey)
                    indexDSet.AddIndexRow(gKey, gKey, gKeyClone, gKeyClone, "GUID", "docFTDC")
                    ' sbUpdate joins the found keys with ";", for example "g1;g2". It stays
                    ' Nothing when no row matched, which skips all the child and delete work
                    ' below.
                    If sbUpdate Is Nothing Then
                        sbUpdate = New System.Text.StringBuilder(1024)
                    Else
                        sbUpdate.Append(";")
                    End If
                    sbUpdate.Append(gKey.ToString())
                End While
                sqlDR.Close()
            End Using
            cnn.Close()
        End Using

        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("Dichiarazioni di conformità").ToLowerInvariant), 1)
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("Dichiarazioni di conformità").ToLowerInvariant), 1)

        If Not sbUpdate Is Nothing Then
            Dim sKeysFound As String = sbUpdate.ToString()
            ' The found keys are stored under "docFTDC" in the index, the same way this method
            ' reads the "FascicoloTecnico" entry in its no-key branch.
            indexDSet("docFTDC") = sKeysFound
            If command.ChildTables.Contains("docFTDCDato") Then
                Dim docFTDCDatoDO As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)(("docFTDCDato"))
                If Not docFTDCDatoDO Is Nothing Then
                    ' The copied command has KeyValue cleared and carries indexDSet, so the child
                    ' call works on the same index dataset.
                    Dim CommandCompilazione As DataObjectCommand = command.GetCopy("FillIndex")
                    CommandCompilazione.KeyValue = Nothing
                    CommandCompilazione.ReturnValue = indexDSet
                    docFTDCDatoDO.Execute(ds, CommandCompilazione)
                End If
            End If

            ' Delete statements are only registered when the query was filtered. With "g1;g2" the
            ' first statement deletes docFTDC rows WHERE GUID IN the split list. The found keys
            ' are inlined because they come from Guid.ToString.
            If bHasKey Then
                'inserisco il comando di Cancellazione della tabella Primaria
                indexDSet.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTDC", "GUID", sKeysFound, ";"), BaseApp.GetString("Dichiarazioni di conformità").ToLowerInvariant)

                ' relRTFAllegato and Statistiche deletes get the explicit priorities
                ' Integer.MaxValue - 1 and Integer.MaxValue, while the docFTDC delete above uses
                ' the overload without a priority.
                indexDSet.AppendDeleteCommand(Integer.MaxValue - 1, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sKeysFound, ";"), String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("Dichiarazioni di conformità").ToLowerInvariant))
                indexDSet.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sKeysFound, ";"), String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("Dichiarazioni di conformità").ToLowerInvariant))
            End If
        End If
        ' Execute stores this returned dataset in command.ReturnValue.
        Return indexDSet
    End Function
End Class
