' Loads, saves and indexes the docFTAS rows of a cemfuDataSet and the tables linked to them,
' through the dataset's typed table adapters. Fill turns the command key into nothing, one GUID or
' a semicolon list, then fills each table named in ChildTables in a fixed order; values read along
' the way (the document's norma and group, the master's Tipo and Localizzazione) decide which
' Requisito rows load. Update sends inserts and changes top-down, then deletions bottom-up, and
' writes a per-table count string to ReturnValue. Execute runs named commands: archive views
' filtered by company GUID, and FillIndex, which gathers docFTAS GUIDs into a shared
' clIndexDataset, hands it to the docFTASScheda object and queues delete statements. Fill, Update
' and Execute do their work only when the matching DataObjectHelper Before call returns True.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' The attribute pairs the class with "cemfu.sqlclient" and the name "docFTAS", which is also the
''' value Table falls back to.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "docFTAS")> _
Public Class doDocFTAS
    Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet)
    '
    Private m_companions As New List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion)
    ''' <summary>
    ''' Set through FactoryParent; FillIndex uses it to create the docFTASScheda data object, so it
    ''' must be set before FillIndex runs with docFTASScheda among the child tables.
    ''' </summary>
    Private fFactoryParent As Jallavik.DataObjects.Library.DataObjectFactory = Nothing

    '
    Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill
        '
        Dim OutDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
        '
        If DataObjectHelper.BeforeFill(Me, OutDS, command) Then
            ' OutDS is Nothing when ds is not a cemfuDataSet, and every fill below goes through
            ' it, so callers must pass a cemfuDataSet. keyList holds a semicolon list of GUIDs and
            ' keyGUID a single GUID; both left empty means every row of each table is loaded.
            Dim keyList As String = String.Empty
            Dim keyGUID As Guid = Guid.Empty

            ' Trimmed GruppoTematico of the loaded document; when not empty it narrows the
            ' Requisito and RequisitoGruppoView fills in step 6 to that group.
            Dim TipoGruppo As String = String.Empty
            ' Tipo of the FascicoloTecnico master; only the value "CKL" has an effect, by choosing
            ' GUIDDelega_EMC.
            Dim tipoSlave As String = String.Empty
            ' Stays Guid.Empty unless a "CKL" master is found; when set, step 6 adds that norma's
            ' requirements to the ones already loaded.
            Dim GUIDDelega_EMC As Guid = Guid.Empty
            ' Default norma that is used when no docFTAS row supplies GUID_Norma, so Norma and
            ' Requisito are loaded for it even when the key is empty or a list.
            Dim GUIDNormaFTAS As New Guid("D2B152F0-F6E7-44DB-AC36-D1D35EB460CC")
            '
            If command.KeyValue IsNot Nothing Then
                ' A Guid key is used directly; any other value is turned into text and classified
                ' below.
                If TypeOf command.KeyValue Is Guid Then
                    keyGUID = CType(command.KeyValue, Guid)
                Else
                    keyList = command.KeyValue.ToString
                    ' Text without a semicolon must be a single GUID: it moves into keyGUID and
                    ' keyList is cleared, so the single-key branches run. Text with a semicolon,
                    ' such as "g1;g2", stays in keyList for the list fills.
                    If Not String.IsNullOrEmpty(keyList) AndAlso Not keyList.Contains(";") Then
                        If Not Guid.TryParse(keyList, keyGUID) Then
                            ' A single value that does not parse as a GUID returns the dataset
                            ' unchanged and skips AfterFill as well.
                            Return ds
                        Else
                            keyList = String.Empty
                        End If
                    End If
                End If
            End If
            '
            ' 1. FascicoloTecnico - Carico docFTAS
            '
            Using ta As New cemfuDataSetTableAdapters.docFTASTableAdapter
                '
                If command.LoadParameters(String.Empty) IsNot Nothing Then
                    ' Load parameters under the empty name apply to docFTAS itself; each later
                    ' step looks up its own entry by table name and keeps the adapter defaults
                    ' when there is none.
                    ta.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If

                If Not String.IsNullOrEmpty(keyList) Then
                    ' The ";" argument tells the adapter query how keyList is separated.
                    ta.FillByItemList(OutDS.docFTAS, keyList, ";")
                    '
                ElseIf keyGUID = Guid.Empty Then
                    ' With no key at all, every docFTAS row is loaded.
                    ta.Fill(OutDS.docFTAS)
                    '
                Else
                    ' After the single document loads, its row is looked up to take the norma and
                    ' group for the Norma and Requisito steps; a missing or deleted row leaves the
                    ' defaults in place.
                    ta.FillByASGUID(OutDS.docFTAS, keyGUID)
                    Dim row As cemfuDataSet.docFTASRow = OutDS.docFTAS.FindByGUID(keyGUID)
                    If row IsNot Nothing AndAlso row.RowState <> DataRowState.Deleted Then
                        If Not row.IsGUID_NormaNull Then
                            GUIDNormaFTAS = row.GUID_Norma
                        End If
                        If Not row.IsGruppoTematicoNull Then
                            ' Trimming matters because an all-space value becomes empty and then
                            ' counts as no group, so step 6 loads the whole norma.
                            TipoGruppo = row.GruppoTematico.Trim
                        End If
                    End If
                End If
            End Using
            '
            ' 2. FascicoloTecnico - Carico FascicoloTecnico Master
            '
            If command.ChildTables.Contains("FascicoloTecnico") Then
                ' The master is filled with the same key as docFTAS, so in the single-key case the
                ' FascicoloTecnico row is found by the document's own GUID.
                Using ta As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                    '
                    If command.LoadParameters("FascicoloTecnico") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("FascicoloTecnico").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("FascicoloTecnico").FillLoadOption
                    End If

                    If Not String.IsNullOrEmpty(keyList) Then
                        ta.FillByItemList(OutDS.FascicoloTecnico, keyList, ";")
                    ElseIf keyGUID = Guid.Empty Then
                        ta.Fill(OutDS.FascicoloTecnico)
                    Else
                        ta.FillByGUID(OutDS.FascicoloTecnico, keyGUID)
                        Dim master As cemfuDataSet.FascicoloTecnicoRow = OutDS.FascicoloTecnico.FindByGUID(keyGUID)
                        If master IsNot Nothing AndAlso master.RowState <> DataRowState.Deleted Then
                            If Not master.IsTipoNull Then
                                ' A null Tipo leaves tipoSlave empty, and so do a list key or no
                                ' key, since this branch only runs for a single GUID; all of these
                                ' leave GUIDDelega_EMC empty.
                                tipoSlave = master.Tipo
                            End If
                            If tipoSlave = "CKL" Then
                                ' Localizzazione is upper-cased with the invariant culture, so
                                ' "it" and "IT" fall into the same case, and a null value maps to
                                ' the empty string.
                                Dim localizzazione As String = If(master.IsLocalizzazioneNull, String.Empty, master.Localizzazione.ToUpperInvariant)
                                ' Empty or IT picks the GlobalGUID registered for "2006/42/CE"; EN
                                ' and every other value pick the one for "2006/42/EC".
                                Select Case localizzazione
                                    Case "", "IT"
                                        GUIDDelega_EMC = BaseApp.Current.GlobalGUID("2006/42/CE")
                                    Case "EN"
                                        GUIDDelega_EMC = BaseApp.Current.GlobalGUID("2006/42/EC")
                                    Case Else
                                        GUIDDelega_EMC = BaseApp.Current.GlobalGUID("2006/42/EC")
                                End Select
                            End If
                        End If
                    End If
                End Using
            End If
            '
            ' 5. FascicoloTecnico - carico Norma APPLICATA
            '
            If command.ChildTables.Contains("Norma") Then
                Using ta As New cemfuDataSetTableAdapters.NormaTableAdapter
                    '
                    If command.LoadParameters("Norma") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("Norma").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("Norma").FillLoadOption
                    End If
                    '
                    If (GUIDNormaFTAS <> Guid.Empty) Then
                        ' GUIDNormaFTAS starts non-empty, so this fill runs unless the document
                        ' row carries an empty GUID_Norma.
                        ta.FillByNormaGUID(OutDS.Norma, GUIDNormaFTAS)
                    End If
                End Using
            End If
            '
            ' 6. FascicoloTecnico - Carico Requisiti RTF
            '
            If command.ChildTables.Contains("Requisito") Then
                ' Requisito and RequisitoGruppoView share the load parameters listed under
                ' "Requisito".
                Using ta As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                    Using tg As New cemfuDataSetTableAdapters.RequisitoGruppoViewTableAdapter
                        '
                        If command.LoadParameters("Requisito") IsNot Nothing Then
                            ta.ClearBeforeFill = command.LoadParameters("Requisito").ClearBeforeFill
                            CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("Requisito").FillLoadOption
                            tg.ClearBeforeFill = command.LoadParameters("Requisito").ClearBeforeFill
                            CType(tg.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("Requisito").FillLoadOption
                        End If
                        '
                        ' carico gli elementi della  norma per ciascuno degli elementi caricati dalla richiesta
                        ' se ho uno filtro di gruppo, che non è vuoto, catico tutto il gruppo altrimenti tutta la norma
                        '
                        If (GUIDNormaFTAS <> Guid.Empty) Then
                            ' With no group, every requirement and group of the norma is loaded;
                            ' with a group, both fills are narrowed to it.
                            If String.IsNullOrEmpty(TipoGruppo) Then
                                ta.FillByNormaGUID(OutDS.Requisito, GUIDNormaFTAS)
                                tg.FillByNormaGUID(OutDS.RequisitoGruppoView, GUIDNormaFTAS)
                            Else
                                ' Group names containing "EHSR" are rewritten before filtering,
                                ' e.g. "EHSR 1.2" becomes "RESS 1.2"; the rewrite also stays in
                                ' TipoGruppo.
                                If TipoGruppo.Contains("EHSR") Then
                                    TipoGruppo = TipoGruppo.Replace("EHSR", "RESS")
                                End If
                                ta.FillByNormaGUIDFiltro(OutDS.Requisito, GUIDNormaFTAS, TipoGruppo)
                                tg.FillByNormaGUIDGruppo(OutDS.RequisitoGruppoView, GUIDNormaFTAS, TipoGruppo)
                            End If
                        End If
                        '
                        ' carico gli elementi della norma 42/EC almeno RENDPROD
                        '
                        If (GUIDDelega_EMC <> Guid.Empty) Then
                            ' Forced to False so that this second fill adds the requirements of
                            ' GUIDDelega_EMC to those already loaded for GUIDNormaFTAS instead of
                            ' clearing them, whatever the load parameters asked for.
                            ta.ClearBeforeFill = False
                            ta.FillByNormaGUID(OutDS.Requisito, GUIDDelega_EMC)
                        End If
                    End Using
                End Using
            End If
            '
            ' 7. docFTASScheda
            '
            If command.ChildTables.Contains("docFTASScheda") Then
                Using ta As New cemfuDataSetTableAdapters.docFTASSchedaTableAdapter
                    '
                    If command.LoadParameters("docFTASScheda") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("docFTASScheda").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("docFTASScheda").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                        ' Schede are selected by their parent document, using the same key list
                        ' that loaded docFTAS.
                        ta.FillByParentList(OutDS.docFTASScheda, keyList, ";")
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.docFTASScheda)
                    Else
                        ta.FillByASGUID(OutDS.docFTASScheda, keyGUID)
                    End If
                End Using
            End If
            '
            ' 8. docFTASSchedaVR
            '
            If command.ChildTables.Contains("docFTASSchedaVR") Then
                Using ta As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter
                    '
                    If command.LoadParameters("docFTASSchedaVR") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("docFTASSchedaVR").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("docFTASSchedaVR").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                        ta.FillByASGUIDList(OutDS.docFTASSchedaVR, keyList, ";")
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.docFTASSchedaVR)
                    Else
                        ta.FillByASGUID(OutDS.docFTASSchedaVR, keyGUID)
                    End If
                End Using
            End If
            '
            ' 9. norPericolo
            '
            If command.ChildTables.Contains("norPericolo") Then
                ' For norPericolo, relVRPericolo, norCartello, relVRCartello and relVRRequisito,
                ' the key-list branch has no body, so a list key loads nothing into these tables;
                ' only no key or a single GUID fills them.
                Using ta As New cemfuDataSetTableAdapters.norPericoloTableAdapter
                    '
                    If command.LoadParameters("norPericolo") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("norPericolo").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("norPericolo").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.norPericolo)
                    Else
                        ta.FillByASGUID(OutDS.norPericolo, keyGUID)
                    End If
                End Using
            End If
            '
            ' 10. relVRPericolo
            '
            If command.ChildTables.Contains("relVRPericolo") Then
                Using ta As New cemfuDataSetTableAdapters.relVRPericoloTableAdapter
                    '
                    If command.LoadParameters("relVRPericolo") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("relVRPericolo").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("relVRPericolo").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.relVRPericolo)
                    Else
                        ta.FillByASGUID(OutDS.relVRPericolo, keyGUID)
                    End If
                End Using
            End If
            '
            ' 11. norCartello
            '
            If command.ChildTables.Contains("norCartello") Then
                Using ta As New cemfuDataSetTableAdapters.norCartelloTableAdapter
                    '
                    If command.LoadParameters("norCartello") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("norCartello").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("norCartello").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.norCartello)
                    Else
                        ta.FillByASGUID(OutDS.norCartello, keyGUID)
                    End If
                End Using
            End If
            '
            ' 12. relVRCartello
            '
            If command.ChildTables.Contains("relVRCartello") Then
                Using ta As New cemfuDataSetTableAdapters.relVRCartelloTableAdapter
                    '
                    If command.LoadParameters("relVRCartello") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("relVRCartello").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("relVRCartello").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.relVRCartello)
                    Else
                        ta.FillByASGUID(OutDS.relVRCartello, keyGUID)
                    End If
                End Using
            End If
            '
            ' 13. relVRRequisito
            '
            If command.ChildTables.Contains("relVRRequisito") Then
                Using ta As New cemfuDataSetTableAdapters.relVRRequisitoTableAdapter
                    '
                    If command.LoadParameters("relVRRequisito") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("relVRRequisito").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("relVRRequisito").FillLoadOption
                    End If
                    '
                    If Not String.IsNullOrEmpty(keyList) Then
                    ElseIf (keyGUID = Guid.Empty) Then
                        ta.Fill(OutDS.relVRRequisito)
                    Else
                        ta.FillByASGUID(OutDS.relVRRequisito, keyGUID)
                    End If
                End Using
            End If
            '
            ' 14. FRABLOB per NORCARTELLO
            '
            If command.ChildTables.Contains("fraBLOB") Then
                Using ta As New cemfuDataSetTableAdapters.fraBLOBTableAdapter
                    '
                    If command.LoadParameters("fraBLOB") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("fraBLOB").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("fraBLOB").FillLoadOption
                    End If

                    ' Runs after step 11, so the norCartello rows loaded there, or already present
                    ' in the dataset, supply the blob GUIDs; with no such rows, fraBLOB is not
                    ' touched.
                    If (OutDS.norCartello.Rows.Count > 0) Then
                        Dim scheda() As cemfuDataSet.norCartelloRow = OutDS.norCartello.Select(" GUIDF_fraBlob is not null ")
                        If (scheda IsNot Nothing AndAlso scheda.Length > 0) Then
                            Dim gList As String = String.Empty
                            ' Joins the non-null GUIDF_fraBlob values with ';', e.g. two rows with
                            ' g1 and g2 give "g1;g2".
                            For Each Row As cemfuDataSet.norCartelloRow In scheda
                                If String.IsNullOrEmpty(gList) Then
                                    gList = Row.GUIDF_fraBlob.ToString
                                Else
                                    gList = gList & ";" & Row.GUIDF_fraBlob.ToString
                                End If
                            Next
                            ' Forced off so the listed blobs are added to any fraBLOB rows already
                            ' in the dataset instead of replacing them.
                            ta.ClearBeforeFill = False
                            ta.FillLiteByItemList(OutDS.fraBLOB, gList, ";")
                        End If
                    End If
                End Using
            End If
            '
            ' 15. ReportHeaderViewer 'superview' per i dati della scheda di rischio da stampare come header
            '
            If command.ChildTables.Contains("ReportHeaderViewer") AndAlso (keyGUID <> Guid.Empty) Then
                Using ta As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
                    '
                    If command.LoadParameters("ReportHeaderViewer") IsNot Nothing Then
                        ta.ClearBeforeFill = command.LoadParameters("ReportHeaderViewer").ClearBeforeFill
                        CType(ta.GetAdapter, SqlClient.SqlDataAdapter).FillLoadOption = command.LoadParameters("ReportHeaderViewer").FillLoadOption
                    End If
                    '
                    ta.FillByDocGUID(OutDS.ReportHeaderViewer, keyGUID)
                End Using
            End If
            '
        End If
        '
        DataObjectHelper.AfterFill(Me, ds, command)

        ' The caller's dataset is returned, with its tables filled in place.
        Return ds
        '
    End Function



    ''' <summary>
    ''' Ottengo l'elenco delle evenutali companions legate all'oggetto di business
    ''' </summary>
    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

    '
    ' update richiede tutta la gestione della transactione
    '
    Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Update
        '
        Dim OutDS As cemfuDataSet = TryCast(ds, cemfuDataSet)
        '
        If DataObjectHelper.BeforeUpdate(Me, OutDS, command) Then
            ' numRec is reused for each table's count of affected rows before it is appended to
            ' result.
            Dim numRec As Integer = 0
            ' result collects one count per table, e.g. " returns  FascicoloTecnico=0 docFTAS=1
            ' Delete  docFTAS=0". On error the exception message is appended, and Finally stores
            ' the text in ReturnValue either way.
            Dim result As String = " returns "
            '
            Try
                ' Inserts and changes are written first, FascicoloTecnico before docFTAS and docFTAS
                ' before its child tables. Deletions follow afterwards, lowest level first, with
                ' docFTAS and then FascicoloTecnico deleted last.
                Using ta As New cemfuDataSetTableAdapters.docFTASTableAdapter
                    '
                    ' 1. FascicoloTecnico - Aggiorno  master SubTable detailSG
                    '
                    If command.ChildTables.Contains("FascicoloTecnico") Then
                        ' Only added and modified rows go in this first pass; the deleted rows of
                        ' the same table are sent in the deletion pass further down.
                        Using tm As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                            '
                            numRec = tm.Update(OutDS.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " FascicoloTecnico=" & numRec
                        End Using
                    End If

                    '
                    numRec = ta.Update(OutDS.docFTAS.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    ' docFTAS is written whether or not ChildTables lists it; the tables around it
                    ' are written only when named.
                    result &= " docFTAS=" & numRec

                    '
                    ' 2. FascicoloTecnico - Aggiorno Requisito
                    '
                    If command.ChildTables.Contains("Requisito") Then
                        Using tm As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                            '
                            numRec = tm.Update(OutDS.Requisito.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " Requisito=" & numRec
                        End Using
                    End If
                    '
                    ' 3. docFTASScheda
                    '
                    If command.ChildTables.Contains("docFTASScheda") Then
                        Using tm As New cemfuDataSetTableAdapters.docFTASSchedaTableAdapter
                            '
                            numRec = tm.Update(OutDS.docFTASScheda.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " docFTASScheda=" & numRec
                        End Using
                    End If
                    '
                    ' 3. docFTASSchedaVR
                    '
                    If command.ChildTables.Contains("docFTASSchedaVR") Then
                        Using tm As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter
                            '
                            numRec = tm.Update(OutDS.docFTASSchedaVR.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " docFTASSchedaVR=" & numRec
                        End Using
                    End If
                    ''
                    '' 9. norPericolo
                    ''
                    If command.ChildTables.Contains("norPericolo") Then
                        ' Only rows whose Stato is 'SHA' are saved, and any other rows keep their
                        ' pending changes in the dataset; norCartello and both tables' deletions
                        ' below use the same filter.
                        Using tm As New cemfuDataSetTableAdapters.norPericoloTableAdapter
                            '
                            numRec = tm.Update(OutDS.norPericolo.Select(" Stato = 'SHA' ", Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " norPericolo=" & numRec
                        End Using
                    End If
                    '
                    ' 10. relVRPericolo
                    '
                    If command.ChildTables.Contains("relVRPericolo") Then
                        ' The relVR link tables send their deletions in this first pass together
                        ' with inserts and changes, so they do not appear again in the deletion
                        ' pass.
                        Using tm As New cemfuDataSetTableAdapters.relVRPericoloTableAdapter
                            '
                            numRec = tm.Update(OutDS.relVRPericolo.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                            result &= " relVRPericolo=" & numRec
                        End Using
                    End If
                    '
                    ' 11. norCartello
                    '
                    If command.ChildTables.Contains("norCartello") Then
                        Using tm As New cemfuDataSetTableAdapters.norCartelloTableAdapter
                            '
                            numRec = tm.Update(OutDS.norCartello.Select(" Stato = 'SHA' ", Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            result &= " norCartello=" & numRec
                        End Using
                    End If
                    '
                    ' 12. relVRCartello
                    '
                    If command.ChildTables.Contains("relVRCartello") Then
                        Using tm As New cemfuDataSetTableAdapters.relVRCartelloTableAdapter
                            '
                            numRec = tm.Update(OutDS.relVRCartello.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                            result &= " relVRCartello=" & numRec
                        End Using
                    End If
                    '
                    ' 13. relVRRequisito
                    '
                    If command.ChildTables.Contains("relVRRequisito") Then
                        Using tm As New cemfuDataSetTableAdapters.relVRRequisitoTableAdapter
                            '
                            numRec = tm.Update(OutDS.relVRRequisito.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                            result &= " relVRRequisito=" & numRec
                        End Using
                    End If

                    ' The marker separates the two passes in result, e.g. "... relVRRequisito=0
                    ' Delete docFTASSchedaVR=2 ...", so the same table name can appear twice.
                    result &= " Delete "
                    '
                    ' Cancello in ordine inverso gerarchico, prima gli elementi gerarchicamente piu' bassi
                    '
                    If command.ChildTables.Contains("docFTASSchedaVR") Then
                        Using tm As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter
                            '
                            numRec = tm.Update(OutDS.docFTASSchedaVR.Select(Nothing, Nothing, DataViewRowState.Deleted))
                            result &= " docFTASSchedaVR=" & numRec
                        End Using
                    End If
                    '
                    If command.ChildTables.Contains("docFTASScheda") Then
                        Using tm As New cemfuDataSetTableAdapters.docFTASSchedaTableAdapter
                            '
                            numRec = tm.Update(OutDS.docFTASScheda.Select(Nothing, Nothing, DataViewRowState.Deleted))
                            result &= " docFTASScheda=" & numRec
                        End Using
                    End If

                    ' A failure while deleting norPericolo or norCartello is logged and swallowed:
                    ' the command is not aborted, and the docFTAS and FascicoloTecnico deletions
                    ' still run. A norPericolo failure also skips norCartello.
                    Try
                        '
                        ' 9. norPericolo
                        '
                        If command.ChildTables.Contains("norPericolo") Then
                            Using tm As New cemfuDataSetTableAdapters.norPericoloTableAdapter
                                '
                                numRec = tm.Update(OutDS.norPericolo.Select(" Stato = 'SHA' ", Nothing, DataViewRowState.Deleted))
                                result &= " norPericolo=" & numRec
                            End Using
                        End If
                        '
                        ' 11. norCartello
                        '
                        If command.ChildTables.Contains("norCartello") Then
                            Using tm As New cemfuDataSetTableAdapters.norCartelloTableAdapter
                                '
                                numRec = tm.Update(OutDS.norCartello.Select(" Stato = 'SHA' ", Nothing, DataViewRowState.Deleted))
                                result &= " norCartello=" & numRec
                            End Using
                        End If

                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                    '
                    ' 2. FascicoloTecnico - Cancello docFTAS
                    '
                    numRec = ta.Update(OutDS.docFTAS.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    result &= " docFTAS=" & numRec
                    If command.ChildTables.Contains("FascicoloTecnico") Then
                        Using tm As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                            ' FascicoloTecnico, written first in the update pass, is deleted last,
                            ' after docFTAS.
                            numRec = tm.Update(OutDS.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Deleted))
                            result &= " FascicoloTecnico=" & numRec
                        End Using
                    End If
                End Using
            Catch ex_dbcc As System.Data.DBConcurrencyException
                ' Both handlers append the message to result, keep the exception in LastException
                ' and mark the command Aborted. Tables after the failing one are not sent.
                result &= " " & ex_dbcc.Message
                command.LastException = ex_dbcc
                command.CommandState = enDataObjectCommandState.Aborted
            Catch ex As Exception
                result &= " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted
            Finally
                '--- In ogni caso definisco il risultato dell'update nella proprieta' return value
                command.ReturnValue = result
            End Try
        End If

        ' Runs even when BeforeUpdate returned False, and after an aborted update too.
        DataObjectHelper.AfterUpdate(Me, OutDS, command)

        ' Returns the dataset it was given; counts and errors travel back through the command.
        Return ds

    End Function

    ''' <summary>
    ''' function richiesta dall'interfaccia IDataObject e utilizzata per eseguire
    ''' operazioni sull'oggetto di business
    ''' </summary>
    Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Execute

        Dim OutDs As cemfuDataSet
        OutDs = TryCast(ds, cemfuDataSet)
        ' Unlike Fill and Update, a dataset that is not a cemfuDataSet is replaced by a new one,
        ' and that new one is returned, so callers must use the return value.
        If OutDs Is Nothing Then OutDs = New cemfuDataSet

        If DataObjectHelper.BeforeExecute(Me, OutDs, command) Then

            ' Names are compared in lower case, so "GetArchivio" and "getarchivio" match the same
            ' case; any other name does nothing beyond the Before and After hooks.
            Select Case command.Name.ToLower
                Case "getarchivio"
                    ' 
                    ' Carichiamo l'elenco completo dei dati per il picker
                    '
                    Dim aziendaGUID As Guid = Guid.Empty
                    If command.KeyValue IsNot Nothing Then
                        ' New Guid throws on text that is not a GUID; an absent key leaves
                        ' Guid.Empty, and then the view shows every row.
                        aziendaGUID = New Guid(command.KeyValue.ToString())
                    End If
                    Using ta As New cemfuDataSetTableAdapters.ArchivioViewTableAdapter
                        ' The whole archive view is loaded, and narrowing to one company happens
                        ' afterwards in memory through the view's RowFilter, not in the query.
                        ta.Fill(OutDs.ArchivioView)
                        If aziendaGUID = Guid.Empty Then
                            ' ReturnValue is the table's own DefaultView, so a RowFilter left on it
                            ' by an earlier call is cleared first.
                            CType(OutDs.ArchivioView, DataTable).DefaultView.RowFilter = String.Empty
                            command.ReturnValue = CType(OutDs.ArchivioView, DataTable).DefaultView
                        Else
                            ' Guid.ToString gives the hyphenated 36-character form, which the
                            ' filter compares as a quoted literal against AziendaGUID.
                            CType(OutDs.ArchivioView, DataTable).DefaultView.RowFilter = "AziendaGUID = '" + aziendaGUID.ToString + "'"
                            command.ReturnValue = CType(OutDs.ArchivioView, DataTable).DefaultView
                        End If
                    End Using
                    '
                Case "getarchivione"
                    '
                    Dim aziendaGUID As Guid = Guid.Empty
                    If command.KeyValue IsNot Nothing Then
                        aziendaGUID = New Guid(command.KeyValue.ToString())
                    End If
                    Using ta As New cemfuDataSetTableAdapters.ArchivioViewTableAdapter
                        ' Same as getarchivio, except that the rows come from the adapter's
                        ' FillByNe query.
                        ta.FillByNe(OutDs.ArchivioView)
                        If aziendaGUID = Guid.Empty Then
                            CType(OutDs.ArchivioView, DataTable).DefaultView.RowFilter = String.Empty
                            command.ReturnValue = CType(OutDs.ArchivioView, DataTable).DefaultView
                        Else
                            CType(OutDs.ArchivioView, DataTable).DefaultView.RowFilter = "AziendaGUID = '" + aziendaGUID.ToString + "'"
                            command.ReturnValue = CType(OutDs.ArchivioView, DataTable).DefaultView
                        End If
                    End Using
                    '
                Case "fillindex"
                    '
                    command.ReturnValue = FillIndex(ds, command)
                    '
            End Select

        End If
        '
        DataObjectHelper.AfterExecute(Me, OutDs, command)
        '
        Return OutDs
        '
    End Function
    ''' <summary>
    ''' Proprietà factoryParent
    ''' </summary>
    Public Property FactoryParent() As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for Table; empty until it is assigned.
    ''' </summary>
    Private sDataObjectTable As String
    ''' <summary>
    ''' default storage for data object (companians and inheritor could implements dynamic 
    ''' resolution of the table)
    ''' </summary>
    Public Property Table() As String Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Table
        Get
            ' A read falls back to "docFTAS" when the field is unset or empty, so assigning an
            ' empty string restores the default.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "docFTAS"
            End If
            Return sDataObjectTable
        End Get
        Set(ByVal value As String)
            sDataObjectTable = value
        End Set
    End Property
    '
    Public Function FillIndex(ds As System.Data.DataSet, command As DataObjectCommand) As clIndexDataset
        ' Key parsing mirrors Fill, except that text without a semicolon goes through New Guid,
        ' which throws on a malformed value instead of returning early.
        Dim keyList As String = String.Empty
        Dim keyGuid As Guid = Guid.Empty
        '
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                keyGuid = CType(command.KeyValue, Guid)
            Else
                keyList = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(keyList) AndAlso Not keyList.Contains(";") Then
                    keyGuid = New Guid(keyList)
                    keyList = String.Empty
                End If
            End If
        End If
        '
        Dim IndexDS As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        ' A clIndexDataset passed in through ReturnValue is reused, so this object and the child
        ' objects it calls all add to one shared index; otherwise a new index starts.
        If (IndexDS Is Nothing) Then
            IndexDS = New clIndexDataset
        End If
        '
        Dim sqlSel As New StringBuilder("SELECT GUID, GUID_Norma")
        Dim sqlFrom As New StringBuilder(" FROM docFTAS")
        Dim sqlIn As Boolean = False
        Dim sqlKeyList As String = Nothing

        If Not (String.IsNullOrEmpty(keyList)) Then
            '
            ' filtro con lista (operazione in base al comando)
            '
            sqlFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@keyList, ';') ) ")
            ' The list is bound as a parameter and split on ';' by dbo.F_Split inside the query.
            sqlKeyList = keyList
            sqlIn = True
            '
        ElseIf (keyGuid = Guid.Empty) Then
            '
            ' filtro per lista dei fascicoli tecnici gia' indicizzati
            '
            Dim obj As Object = IndexDS("FascicoloTecnico")
            '
            If Not String.IsNullOrEmpty(CStr(obj)) Then
                ' With no key, the FascicoloTecnico list already stored in the index limits the
                ' rows. If that entry is absent or empty, CStr yields an empty string, no WHERE is
                ' added, all docFTAS rows are read and sqlIn stays False.
                sqlFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@keyList, ';') ) ")
                sqlKeyList = CStr(obj)
                sqlIn = True
            End If
        Else
            '
            sqlFrom.AppendFormat(" WHERE GUID = '{0}' ", keyGuid.ToString)
            ' A single key is written into the SQL text as its GUID string rather than bound as a
            ' parameter.
            sqlIn = True
        End If
        '
        If (sqlFrom IsNot Nothing) Then
            ' sqlFrom is never Nothing, so its text is always appended.
            sqlSel.Append(sqlFrom.ToString)
        End If
        '
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, BaseApp.GetString("valutazioni dei rischi")), 0)

        Dim SGList As StringBuilder = Nothing
        ' The connection string comes from ConnectionMan under the name "doDocFTAS.FillIndex".
        Using conn As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTAS.FillIndex").ConnectionString)
            conn.Open()
            '
            Using cm As New SqlClient.SqlCommand(sqlSel.ToString, conn)
                If sqlKeyList IsNot Nothing Then
                    ' The parameter is added only when a WHERE clause refers to @keyList.
                    cm.Parameters.AddWithValue("@keyList", sqlKeyList)
                End If
                Dim rd As SqlClient.SqlDataReader = cm.ExecuteReader
                '
                While rd.Read
                    Dim _GUID As Guid = CType(rd("GUID"), Guid)
                    ' Each row is added to the index as a docFTAS "GUID" entry, pairing its GUID
                    ' with the GUID that FindReplaceGUID returns for it.
                    Dim _TmpGUID As Guid = IndexDS.FindReplaceGUID(_GUID)
                    IndexDS.AddIndexRow(_GUID, _GUID, _TmpGUID, _TmpGUID, "GUID", "docFTAS")
                    '
                    If (SGList Is Nothing) Then
                        SGList = New StringBuilder(1024)
                    Else
                        SGList.Append(";")
                    End If
                    SGList.Append(_GUID.ToString)
                End While
                rd.Close()
            End Using
            '
            conn.Close()
        End Using
        '
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, BaseApp.GetString("valutazioni dei rischi")), 1)
        ' Completion is reported both to the global logger and to the command's own progress bar.
        command.Progress.UpdateProgressBar(String.Format(FILLINDEX_MASK, BaseApp.GetString("valutazioni dei rischi")), 1)
        '
        If Not (SGList Is Nothing) Then
            ' The list is stored in the index under "docFTAS", in the same way this method reads
            ' the FascicoloTecnico entry, and it is reused in the delete commands below.
            Dim keyList_tmp As String = SGList.ToString
            '
            IndexDS("docFTAS") = keyList_tmp
            '
            If command.ChildTables.Contains("docFTASScheda") Then
                '
                ' carica tutte le sottotabelle che dipendono da docFTAS
                '
                Dim dob As Interfaces.IDataObject(Of System.Data.DataSet)
                ' The child object is created by name through the factory, so FactoryParent must
                ' be set here; a Nothing result simply skips the child.
                dob = FactoryParent.Create(Of System.Data.DataSet)("docFTASScheda")
                '
                If dob IsNot Nothing Then
                    ' The copy is named "FillIndex", and its ReturnValue is set to the shared
                    ' index so the child adds its own rows to it; ds is passed on unchanged.
                    Dim command2 As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    command2.ReturnValue = IndexDS
                    '
                    dob.Execute(ds, command2)
                End If
            End If
            '
            ' per non avere loop infiniti le chiamate ricorsive possono cancellare il documento
            '
            If sqlIn Then
                ' The GUID list is written into the SQL text and split by dbo.F_Split on ';'. This
                ' docFTAS delete uses the overload without a number.
                IndexDS.AppendDeleteCommand($" DELETE FROM {"docFTAS"} WHERE {"GUID"} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{keyList_tmp}', '{";"}') ) ", BaseApp.GetString("valutazioni dei rischi"))
                ' relRTFAllegato rows whose GUIDP_RTFField is in the list, and on the next line
                ' Statistiche rows by GUID, are queued with the numbers Integer.MaxValue - 1 and
                ' Integer.MaxValue.
                IndexDS.AppendDeleteCommand(Integer.MaxValue - 1, $" DELETE FROM {"relRTFAllegato"} WHERE {"GUIDP_RTFField"} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{keyList_tmp}', '{";"}') ) ", String.Format(RELSFORATTACH_MASK, BaseApp.GetString("valutazioni dei rischi")))
                IndexDS.AppendDeleteCommand(Integer.MaxValue, $" DELETE FROM {"Statistiche"} WHERE {"GUID"} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{keyList_tmp}', '{";"}') ) ", String.Format(STATSFOR_MASK, BaseApp.GetString("valutazioni dei rischi")))
            End If
        End If
        '
        Return IndexDS
        '
    End Function

End Class
