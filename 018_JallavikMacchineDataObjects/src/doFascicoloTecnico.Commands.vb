Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Triggers
Imports Jallavik.Framework.App
Imports Jallavik.Framework
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.Attributes
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient

<DataObjectAttribute("cemfu.sqlclient", "FascicoloTecnico")> _
Partial Public Class doFascicoloTecnico
    Implements IDataObject(Of DataSet)

#Region " Funzioni della Fill "

    ''' <summary>
    ''' Fills ds in place and returns the same instance. The three branches are exclusive and are
    ''' tested in order, so a command that names both "Macchina" and "Raccolta" in ChildTables only
    ''' takes the machine path. The third branch reads FascicoloTecnico rows for the command key,
    ''' groups the matching sheets by the detail table their Tipo maps to, and then makes one Fill
    ''' call per detail table through a data object from the factory.
    ''' </summary>
    Public Function Fill(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Fill

        ' When BeforeFill returns False nothing is loaded, but AfterFill below still runs and ds
        ' comes back unchanged.
        If DataObjectHelper.BeforeFill(Me, ds, command) Then

            If command.ChildTables.Contains("Macchina") Then

                ' Carica il fascicolo tecnico di tutto
                priFillByMacchina(ds, command)

            ElseIf command.ChildTables.Contains("Raccolta") Then

                ' Carica il fascicolo tecnico delle raccolte
                priFillByRaccolta(ds, command)

            Else

                ' The helper turns command.KeyValue and the key type into SingleRecord or
                ' MultipleRecords. Its Filter method later calls cmdhelper_FilterMacchina, which
                ' picks the same rows again from the in-memory table. The Using disposes the
                ' helper only after all the detail fills have run.
                Using cmdh As New DataObjectCommandHelper(Of cemfuDataSet.FascicoloTecnicoRow, _
                                                             cemfuDataSet.FascicoloTecnicoDataTable)(command, AddressOf cmdhelper_FilterMacchina)

                    ' dsCEM is used below without a Nothing check, so this branch needs ds to be a
                    ' cemfuDataSet.
                    Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)
                    Dim iRows As Integer = 0
                    Using adp As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                        ' The LoadParameters entry under String.Empty carries the options for the
                        ' main table. With ClearBeforeFill False the rows of earlier fills stay,
                        ' and the query result is merged into them according to FillLoadOption.
                        ' Without the entry the adapter keeps its own defaults.
                        If Not command.LoadParameters(String.Empty) Is Nothing Then
                            adp.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                            adp.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                        End If
                        ' Item and Parent pass one GUID: the sheet itself, or the machine that
                        ' owns the sheets. ItemList and ParentList pass the ';'-joined text with
                        ' ';' as the separator, for example "g1;g2". Any other key type reads the
                        ' whole table.
                        Select Case cmdh.KeyType
                            Case Enums.enKeyType.Item
                                iRows = adp.FillByGUID(dsCEM.FascicoloTecnico, _
                                                       cmdh.SingleRecord)
                            Case Enums.enKeyType.Parent
                                iRows = adp.FillByMacchinaGUID(dsCEM.FascicoloTecnico, _
                                                                cmdh.SingleRecord)
                            Case Enums.enKeyType.ItemList
                                iRows = adp.FillByItemList(dsCEM.FascicoloTecnico, _
                                                           cmdh.MultipleRecords, _
                                                           ";")
                            Case Enums.enKeyType.ParentList
                                iRows = adp.FillByParentList(dsCEM.FascicoloTecnico, _
                                                             cmdh.MultipleRecords, _
                                                             ";")
                            Case Else
                                iRows = adp.Fill(dsCEM.FascicoloTecnico)
                        End Select
                    End Using

                    ' iRows is the count returned by the query just run. When it is zero no detail
                    ' table is loaded, even if matching rows were already in the table from an
                    ' earlier fill.
                    If iRows > 0 Then

                        ' Filter selects from the whole in-memory table. Rows left by an earlier
                        ' fill that match the key are therefore walked too, not only those the
                        ' query just returned.
                        Dim rows As cemfuDataSet.FascicoloTecnicoRow() = cmdh.Filter(dsCEM.FascicoloTecnico)

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then

                            ' Maps a data-object table name to the GUIDs of the sheets that table
                            ' must load. It stays Nothing until the first row maps to a table, and
                            ' the check after the loop relies on that.
                            Dim dicDOTypeGuids As Dictionary(Of String, List(Of Guid)) = Nothing

                            For Each rwFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow In rows

                                ' Deleted rows are skipped because reading their fields raises
                                ' DeletedRowInaccessibleException. Rows without a Tipo cannot be
                                ' mapped to a detail table.
                                If rwFascicoloTecnico.RowState <> DataRowState.Deleted AndAlso _
                                    Not rwFascicoloTecnico.IsTipoNull Then

                                    ' Tipo is upper-cased, so "as1" stored in the row still
                                    ' matches the "AS1" case below.
                                    Dim sTipoFT As String = rwFascicoloTecnico.Tipo.ToUpperInvariant
                                    ' Recomputed for each row from the request, because the VR
                                    ' family below turns it off for that row only.
                                    Dim boFillEsterno As Boolean = command.ChildTables.Contains("docFTEsterno")
                                    Dim sDOType As String = String.Empty
                                    ' Example mappings: Tipo "DC3" gives "docFTDC", "CKL" gives
                                    ' "docFTAS", and "VR2" gives "docFTVR" and also drops
                                    ' docFTEsterno for that sheet. Tipo values not listed, such as
                                    ' S10 or FT1, leave sDOType empty, so they can only reach the
                                    ' docFTEsterno list.
                                    Select Case sTipoFT
                                        Case "MC1", "MC2"
                                            sDOType = "docFTMC"
                                        Case "DC1", "DC2", "DC3", "DC4"
                                            sDOType = "docFTDC"
                                        Case "DF1", "DF2", "DI2", "DF3"
                                            sDOType = "docFTDF"
                                        Case "AS1", "AS2", "AX1", "AX2", "CKL"
                                            sDOType = "docFTAS"
                                        Case "VR1", "VR2", "VX1", "VX2", "CR2", "CK1"
                                            sDOType = "docFTVR"
                                            ' VR-family sheets never join the docFTEsterno list,
                                            ' even when the caller asked for docFTEsterno.
                                            boFillEsterno = False
                                        Case "LM2"
                                            sDOType = "docFTLM"
                                    End Select

                                    If Not String.IsNullOrEmpty(sDOType) Then

                                        If dicDOTypeGuids Is Nothing Then

                                            ' The first mapped row creates the dictionary holding
                                            ' a one-item list.
                                            dicDOTypeGuids = New Dictionary(Of String, List(Of Guid)) From {{sDOType, New List(Of Guid) From {rwFascicoloTecnico.GUID}}}

                                        Else

                                            Dim lisSchedeGuids As List(Of Guid) = Nothing

                                            ' Either appends to the list already kept for this
                                            ' table or starts a new one. Example: sheets AS1 g1,
                                            ' AX2 g2 and DC1 g3 end up as {"docFTAS": [g1, g2],
                                            ' "docFTDC": [g3]}.
                                            If Not dicDOTypeGuids.TryGetValue(sDOType, lisSchedeGuids) Then
                                                lisSchedeGuids = New List(Of Guid) From {rwFascicoloTecnico.GUID}
                                                dicDOTypeGuids.Add(sDOType, lisSchedeGuids)
                                            Else
                                                lisSchedeGuids.Add(rwFascicoloTecnico.GUID)
                                            End If

                                        End If

                                    End If

                                    ' Aggiunge anche il cliente finale nella lista delle DO
                                    If boFillEsterno Then

                                        ' Same lazy grouping under the fixed key docFTEsterno.
                                        ' With docFTEsterno requested, a DC1 sheet g3 is listed
                                        ' both under docFTDC and under docFTEsterno, so both data
                                        ' objects load it.
                                        If dicDOTypeGuids Is Nothing Then

                                            dicDOTypeGuids = New Dictionary(Of String, List(Of Guid)) From {{"docFTEsterno", New List(Of Guid) From {rwFascicoloTecnico.GUID}}}

                                        Else

                                            Dim lisSchedeGuids As List(Of Guid) = Nothing

                                            If Not dicDOTypeGuids.TryGetValue("docFTEsterno", lisSchedeGuids) Then
                                                lisSchedeGuids = New List(Of Guid) From {rwFascicoloTecnico.GUID}
                                                dicDOTypeGuids.Add("docFTEsterno", lisSchedeGuids)
                                            Else
                                                lisSchedeGuids.Add(rwFascicoloTecnico.GUID)
                                            End If

                                        End If

                                    End If

                                End If

                            Next

                            ' One Fill call per collected table name, whatever the number of
                            ' sheets, in the order the dictionary enumerates its keys.
                            If Not dicDOTypeGuids Is Nothing AndAlso dicDOTypeGuids.Count > 0 Then

                                For Each kvpDO As KeyValuePair(Of String, List(Of Guid)) In dicDOTypeGuids

                                    Dim lisSchedeGuids As List(Of Guid) = kvpDO.Value

                                    If Not lisSchedeGuids Is Nothing AndAlso lisSchedeGuids.Count > 0 Then

                                        ' FactoryParent must have been set before Fill runs, since
                                        ' the data object for each table name is created through
                                        ' it.
                                        Dim doBLOB As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)(kvpDO.Key, True, True)

                                        ' The child command is named "<command name>.<table>" and
                                        ' lists only that table as child table, so the child data
                                        ' object's own rules decide what it loads. The Using
                                        ' disposes the command once the child fill returns.
                                        Using cmdBLOBImmagine As New DataObjectCommand(String.Format("{0}.{1}", command.Name, kvpDO.Key), Nothing, {kvpDO.Key})

                                            ' The main-table load options are passed on, so detail
                                            ' rows are cleared or merged the same way as the
                                            ' sheets were.
                                            If Not command.LoadParameters(String.Empty) Is Nothing Then
                                                cmdBLOBImmagine.LoadParameters(String.Empty).ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                                                cmdBLOBImmagine.LoadParameters(String.Empty).FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                                            End If

                                            ' One GUID goes as a single key. Several go as a
                                            ' ";"-joined list with KeyType ItemList: two AS1 rows
                                            ' give "<guid1>;<guid2>".
                                            If lisSchedeGuids.Count = 1 Then

                                                cmdBLOBImmagine.KeyValue = lisSchedeGuids(0)
                                                cmdBLOBImmagine.KeyType = Enums.enKeyType.Item

                                            Else

                                                ' Costruisce la lista di Guid 'nodo'
                                                Dim sbFilter As StringBuilder = Nothing
                                                ' Builds the list with no trailing separator: the
                                                ' first GUID starts the builder, and each later GUID
                                                ' is preceded by ';'.
                                                For Each gNodeGuid As Guid In lisSchedeGuids
                                                    If (sbFilter Is Nothing) Then
                                                        sbFilter = New StringBuilder(gNodeGuid.ToString)
                                                    Else
                                                        sbFilter.Append(";")
                                                        sbFilter.Append(gNodeGuid.ToString)
                                                    End If
                                                Next
                                                cmdBLOBImmagine.KeyValue = sbFilter.ToString
                                                cmdBLOBImmagine.KeyType = Enums.enKeyType.ItemList

                                            End If
                                            ' The child fills the same ds, so its rows sit beside
                                            ' the sheets in one DataSet.
                                            doBLOB.Fill(ds, cmdBLOBImmagine)

                                        End Using

                                    End If

                                Next

                            End If

                        End If

                    End If

                End Using

            End If

        End If

        ' Runs whether or not BeforeFill allowed the fill.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Loads a machine's whole context: the machine, optionally its project, company and logos, its
    ''' sheets, and every related table named in ChildTables, each with the LoadParameters entry
    ''' named after that table. With no key or Guid.Empty most tables are read in full.
    ''' FascicoloTecnico, docFTEsterno and fraBLOB instead read their rows with no machine,
    ''' relRTFAllegato reads nothing, and ReportHeaderViewer is skipped.
    ''' </summary>
    <Obsolete("Funzione obsoleta, da rimuovere")> _
    Private Sub priFillByMacchina(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand)

        Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)
        ' "FullExport" in ChildTables switches norCartello, its images, norPericolo, Norma and
        ' Requisito from their FillByMacchinaGUIDPers query to FillByMacchinaGUID.
        Dim boExportAll As Boolean = command.ChildTables.Contains("FullExport")

        Dim gMacchinaGUID As Guid = Guid.Empty

        ' KeyValue is read through its text, so both a Guid and a GUID string work. Text that is
        ' not a GUID makes New Guid throw FormatException before anything is loaded.
        If Not command.KeyValue Is Nothing Then

            gMacchinaGUID = New Guid(command.KeyValue.ToString)

        End If

        ' Machine, project, company and logo are read only for a real machine GUID. The later
        ' sections handle Guid.Empty themselves.
        If gMacchinaGUID <> Guid.Empty Then

            ' Legge la macchina
            If dsCEM.Macchina.FindByGUID(gMacchinaGUID) Is Nothing Then

                ' The machine is queried only when it is not already in the table, so an existing
                ' row keeps any unsaved edits.
                Using adp As New cemfuDataSetTableAdapters.MacchinaTableAdapter

                    If Not command.LoadParameters("Macchina") Is Nothing Then
                        adp.ClearBeforeFill = command.LoadParameters("Macchina").ClearBeforeFill
                        adp.GetAdapter.FillLoadOption = command.LoadParameters("Macchina").FillLoadOption
                    End If

                    adp.FillByMacchinaGUID(dsCEM.Macchina, gMacchinaGUID)

                End Using

            End If

            ' Carica l'azienda
            If command.ChildTables.Contains("Progetto") Then

                Dim gProgettoGUID As Guid = Guid.Empty
                ' The project chain runs only when the machine row is present after the read
                ' above. With no such machine, project, company and logos are all skipped.
                Dim aRow As cemfuDataSet.MacchinaRow = dsCEM.Macchina.FindByGUID(gMacchinaGUID)

                If Not aRow Is Nothing Then

                    ' The project GUID is taken from the machine row and drives both the project
                    ' query and the company lookup below.
                    gProgettoGUID = aRow.GUIDP_Progetto

                    ' Legge il progetto
                    Using adp As New cemfuDataSetTableAdapters.ProgettoTableAdapter

                        If Not command.LoadParameters("Progetto") Is Nothing Then
                            adp.ClearBeforeFill = command.LoadParameters("Progetto").ClearBeforeFill
                            adp.GetAdapter.FillLoadOption = command.LoadParameters("Progetto").FillLoadOption
                        End If

                        adp.FillByProgettoGUID(dsCEM.Progetto, gProgettoGUID)

                    End Using

                    ' Legge l'azienda
                    If command.ChildTables.Contains("Azienda") Then

                        Dim gAziendaGUID As Guid = Guid.Empty
                        ' The company is found through the project row just filled. A Deleted row
                        ' is skipped, since its fields cannot be read.
                        Dim aRowProgetto As cemfuDataSet.ProgettoRow = dsCEM.Progetto.FindByGUID(gProgettoGUID)

                        If Not aRowProgetto Is Nothing AndAlso _
                           aRowProgetto.RowState <> DataRowState.Deleted Then

                            gAziendaGUID = aRowProgetto.GUIDP_Azienda

                            Using adp As New cemfuDataSetTableAdapters.AziendaTableAdapter

                                If Not command.LoadParameters("Azienda") Is Nothing Then
                                    adp.ClearBeforeFill = command.LoadParameters("Azienda").ClearBeforeFill
                                    adp.GetAdapter.FillLoadOption = command.LoadParameters("Azienda").FillLoadOption
                                End If

                                adp.FillByAziendaGUID(dsCEM.Azienda, gAziendaGUID)

                            End Using

                            ' Legge il logo dell'azienda
                            If command.ChildTables.Contains("AziendaLogo") Then

                                ' Company logos are read first. When the machine points to its own
                                ' blob, that row is added on top, and clearing is turned off just
                                ' before the second query so the company rows survive it.
                                Using adp As New cemfuDataSetTableAdapters.fraBLOBTableAdapter

                                    If Not command.LoadParameters("AziendaLogo") Is Nothing Then
                                        adp.ClearBeforeFill = command.LoadParameters("AziendaLogo").ClearBeforeFill
                                        adp.GetAdapter.FillLoadOption = command.LoadParameters("AziendaLogo").FillLoadOption
                                    End If

                                    adp.FillByParentAzienda(dsCEM.fraBLOB, gAziendaGUID)

                                    ' Se a livello di macchina c'è un logo personalizzato bisogna ricaricarlo per aggiornare
                                    ' quello da usare per la macchina
                                    If Not aRow.IsGUIDF_fraBlobNull Then
                                        adp.ClearBeforeFill = False
                                        adp.FillByBLOBGUID(dsCEM.fraBLOB, aRow.GUIDF_fraBlob)
                                    End If

                                End Using

                            End If

                        End If

                    End If

                End If

            End If

        End If

#Region " 8) Fascicolo tecnico "

        ' Stays Guid.Empty unless a machine was given and a sheet came back. The
        ' ReportHeaderViewer step at the end runs only when it is set.
        Dim gFilterFascicoloTecnico As Guid = Guid.Empty

        Using adp As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter

            If Not command.LoadParameters(String.Empty) Is Nothing Then
                adp.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                adp.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
            End If

            ' Without a machine, the sheets that have no machine are read, not every sheet.
            If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                ' Legge TUTTI i DATI
                adp.FillByMacchinaGUIDNull(dsCEM.FascicoloTecnico)

            Else

                adp.FillByMacchinaGUID(dsCEM.FascicoloTecnico, gMacchinaGUID)

                ' Se esiste, legge la prima scheda del fascicolo tecnico della macchina
                gFilterFascicoloTecnico = Guid.Empty
                ' Index 0 is the first row in table order. With ClearBeforeFill True that is the
                ' first row of this query; with it False it may be a row kept from an earlier
                ' fill.
                If dsCEM.FascicoloTecnico.Rows.Count > 0 AndAlso _
                    dsCEM.FascicoloTecnico(0).RowState <> DataRowState.Deleted Then
                    gFilterFascicoloTecnico = dsCEM.FascicoloTecnico(0).GUID
                End If

            End If

        End Using

#End Region

#Region " 9) norPers "

        ' Each following block has the same shape. It runs only when its table is named in
        ' ChildTables and applies that table's own load options. Without a machine it reads the
        ' whole table, and with one it reads only that machine's rows.
        If command.ChildTables.Contains("relMacchinaNorma") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.relMacchinaNormaTableAdapter

                If Not command.LoadParameters("relMacchinaNorma") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("relMacchinaNorma").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("relMacchinaNorma").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    ' Legge TUTTI i DATI SULLE NORME
                    adp.Fill(dsCEM.relMacchinaNorma)

                Else

                    ' Legge quelli SOLO della macchina corrente
                    adp.FillByMacchinaGUID(dsCEM.relMacchinaNorma, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If
#End Region

        ' Carica la lista di TUTTE le schede di analisi del rischio
        ' SE Il chiamante lo chiede
        ' AS RPT: Analisi del rischio
        If command.ChildTables.Contains("docFTAS") Then

            ' Legge le schede di analisi dei rischi
#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.docFTASTableAdapter

                If Not command.LoadParameters("docFTAS") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTAS").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTAS").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    ' Legge TUTTI i DATI
                    adp.Fill(dsCEM.docFTAS)

                Else

                    ' Legge quelli SOLO della macchina corrente
                    adp.FillByMacchinaGUID(dsCEM.docFTAS, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If
#Region " 9.5) migrazione FTRA_ASS "

        If command.ChildTables.Contains("docFTASScheda") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.docFTASSchedaTableAdapter

                If Not command.LoadParameters("docFTASScheda") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTASScheda").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTASScheda").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.docFTASScheda)

                Else

                    adp.FillByMacchinaGUID(dsCEM.docFTASScheda, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If
#End Region

        ' docFTVR
        If command.ChildTables.Contains("docFTASSchedaVR") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter

                If Not command.LoadParameters("docFTASSchedaVR") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTASSchedaVR").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTASSchedaVR").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.docFTASSchedaVR)

                Else

                    adp.FillByMacchinaGUID(dsCEM.docFTASSchedaVR, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If

#Region " RPT: Cartelli ed etichette "


#Disable Warning BC42016
        If command.ChildTables.Contains("relVRCartello") Then

            Using adp As New cemfuDataSetTableAdapters.relVRCartelloTableAdapter

                If Not command.LoadParameters("relVRCartello") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("relVRCartello").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("relVRCartello").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.relVRCartello)

                Else

                    adp.FillByMacchinaGUID(dsCEM.relVRCartello, gMacchinaGUID)

                End If

            End Using

        End If

        If command.ChildTables.Contains("norCartello") Then

            Using adp As New cemfuDataSetTableAdapters.norCartelloTableAdapter

                If Not command.LoadParameters("norCartello") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("norCartello").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("norCartello").FillLoadOption
                End If

                ' Three-way choice: with no machine every row is read; with FullExport
                ' FillByMacchinaGUID is used; otherwise the FillByMacchinaGUIDPers query is used.
                ' norPericolo, Norma and Requisito below repeat this choice.
                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.norCartello)

                ElseIf boExportAll Then

                    adp.FillByMacchinaGUID(dsCEM.norCartello, gMacchinaGUID)

                Else

                    adp.FillByMacchinaGUIDPers(dsCEM.norCartello, gMacchinaGUID)

                End If

            End Using

            ' Immagini dei cartelli
            Using adp As New cemfuDataSetTableAdapters.fraBLOBTableAdapter

                ' The sign images reuse the norCartello load options, not those of fraBLOB, and
                ' follow the same three-way choice as the signs.
                If Not command.LoadParameters("norCartello") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("norCartello").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("norCartello").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.fraBLOB)

                ElseIf boExportAll Then

                    adp.FillByMacchinaGUIDCartello(dsCEM.fraBLOB, gMacchinaGUID)

                Else

                    adp.FillByMacchinaGUIDCartelloPers(dsCEM.fraBLOB, gMacchinaGUID)

                End If

            End Using

        End If

#Enable Warning BC42016

#End Region

        ' Annotazione dei pericoli non associati ad un requisito particolare
        If command.ChildTables.Contains("relVRPericolo") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.relVRPericoloTableAdapter

                If Not command.LoadParameters("relVRPericolo") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("relVRPericolo").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("relVRPericolo").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.relVRPericolo)

                Else

                    adp.FillByMacchinaGUID(dsCEM.relVRPericolo, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If

#Region " RPT: Elenco pericoli della macchina "

        If command.ChildTables.Contains("norPericolo") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.norPericoloTableAdapter

                If Not command.LoadParameters("norPericolo") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("norPericolo").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("norPericolo").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.norPericolo)

                ElseIf boExportAll Then

                    adp.FillByMacchinaGUID(dsCEM.norPericolo, gMacchinaGUID)

                Else

                    adp.FillByMacchinaGUIDPers(dsCEM.norPericolo, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If

#End Region

        If command.ChildTables.Contains("relVRRequisito") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.relVRRequisitoTableAdapter

                If Not command.LoadParameters("relVRRequisito") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("relVRRequisito").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("relVRRequisito").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.relVRRequisito)

                Else

                    adp.FillByMacchinaGUID(dsCEM.relVRRequisito, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If

#Region " 11) docFTVR "

        ' RPT: Relazione Valutazione Rischi
        If command.ChildTables.Contains("docFTVR") Then

            ' docFTVR is loaded through its own data object, driven by a copy of this command
            ' aimed at that table, rather than through an adapter.
            Dim dobjVR As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVR", True, False)

            Dim cmdVR As DataObjectCommand = Nothing

            If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                ' Legge TUTTI i DATI
                cmdVR = command.GetCopy(String.Concat(command.Name, ".docFTVR"), "docFTVR", Nothing)
                ' KeyType Unknown makes the docFTVR data object load without a key.
                cmdVR.KeyType = Enums.enKeyType.Unknown

            Else

                ' Legge quelli SOLO della macchina corrente
                Dim sSQLFilter As String = String.Format(" GUIDP_Macchina = '{0}' AND " & _
                                                         "(Tipo = 'VR1' OR Tipo = 'VR2' OR Tipo = 'CR2' OR " & _
                                                         "Tipo = 'VX1' OR Tipo = 'VX2' OR Tipo = 'CK1') ", _
                                                         gMacchinaGUID.ToString)
                ' The VR-family sheets are picked from FascicoloTecnico already in memory, so this
                ' step depends on the sheet fill in section 8 above. When none is found, cmdVR
                ' stays Nothing and docFTVR is not loaded.
                Dim aFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow() = _
                    CType(dsCEM.FascicoloTecnico.Select(sSQLFilter), cemfuDataSet.FascicoloTecnicoRow())

                If Not aFascicoloTecnico Is Nothing AndAlso aFascicoloTecnico.Length > 0 Then

                    cmdVR = command.GetCopy(String.Concat(command.Name, ".docFTVR"), "docFTVR", Nothing)

                    ' One sheet is sent as an Item key. Several are sent as an ItemList such as
                    ' "g1;g2;g3", built the same way as in Fill.
                    If aFascicoloTecnico.Length = 1 Then

                        ' Legge SOLO la scheda corrente
                        cmdVR.KeyValue = aFascicoloTecnico(0).GUID
                        cmdVR.KeyType = Enums.enKeyType.Item

                    Else

                        ' Costruisce la lista di Guid 'nodo'
                        Dim sbFilter As StringBuilder = Nothing
                        For Each rowFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow In aFascicoloTecnico
                            If (sbFilter Is Nothing) Then
                                sbFilter = New StringBuilder(rowFascicoloTecnico.GUID.ToString)
                            Else
                                sbFilter.Append(";")
                                sbFilter.Append(rowFascicoloTecnico.GUID.ToString)
                            End If
                        Next
                        cmdVR.KeyValue = sbFilter.ToString
                        cmdVR.KeyType = Enums.enKeyType.ItemList

                    End If

                End If

            End If

            ' Skipped when no VR sheet was found for the machine or when the factory returned no
            ' object.
            If Not cmdVR Is Nothing AndAlso Not dobjVR Is Nothing Then
                dobjVR.Fill(ds, cmdVR)
            End If

        End If

#End Region

#Region " 12) docFTDC "

        ' DC: Dichiarazione di conformità
        If command.ChildTables.Contains("docFTDC") Then

            Using adp As New cemfuDataSetTableAdapters.docFTDCTableAdapter

                If Not command.LoadParameters("docFTDC") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTDC").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTDC").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    ' Legge TUTTI i DATI
                    adp.Fill(dsCEM.docFTDC)

                Else

                    ' Legge quelli SOLO della macchina corrente
                    adp.FillByMacchinaGUID(dsCEM.docFTDC, gMacchinaGUID)

                End If

            End Using

        End If

#End Region

#Region " 13) migrazione FTDC_DAT "

        If command.ChildTables.Contains("docFTDCDato") Then

            Using adp As New cemfuDataSetTableAdapters.docFTDCDatoTableAdapter

                If Not command.LoadParameters("docFTDCDato") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTDCDato").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTDCDato").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.docFTDCDato)

                Else

                    adp.FillByMacchinaGUID(dsCEM.docFTDCDato, gMacchinaGUID)

                End If

            End Using

        End If

#End Region

#Region " 14) docFTDF "

        ' DF: Dichiarazione del fabbricante
        If command.ChildTables.Contains("docFTDF") Then

            Using adp As New cemfuDataSetTableAdapters.docFTDFTableAdapter

                If Not command.LoadParameters("docFTDF") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTDF").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTDF").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    ' Legge TUTTI i DATI 
                    adp.Fill(dsCEM.docFTDF)

                Else

                    ' Legge quelli SOLO della macchina corrente
                    adp.FillByMacchinaGUID(dsCEM.docFTDF, gMacchinaGUID)

                End If

            End Using

        End If

#End Region

#Region " 15) docFTMC "

        ' MC: Marcatura CE
        If command.ChildTables.Contains("docFTMC") Then

            Using adp As New cemfuDataSetTableAdapters.docFTMCTableAdapter

                If Not command.LoadParameters("docFTMC") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTMC").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTMC").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    ' Legge TUTTI i DATI
                    adp.Fill(dsCEM.docFTMC)

                Else

                    ' Legge quelli SOLO della macchina corrente
                    adp.FillByMacchinaGUID(dsCEM.docFTMC, gMacchinaGUID)

                End If

            End Using

        End If

#End Region

#Region " 16) migrazione FTMC_DAT "

        If command.ChildTables.Contains("docFTMCDato") Then

            Using adp As New cemfuDataSetTableAdapters.docFTMCDatoTableAdapter

                If Not command.LoadParameters("docFTMCDato") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTMCDato").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTMCDato").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.docFTMCDato)

                Else

                    adp.FillByMacchinaGUID(dsCEM.docFTMCDato, gMacchinaGUID)

                End If

            End Using

        End If

#End Region

#Region " 16.1) docFTLM " ' Limiti di applicazione

        If command.ChildTables.Contains("docFTLM") Then

            Using adp As New cemfuDataSetTableAdapters.docFTLMTableAdapter

                If Not command.LoadParameters("docFTLM") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTLM").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTLM").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.docFTLM)

                Else

                    adp.FillByMacchinaGUID(dsCEM.docFTLM, gMacchinaGUID)

                End If

            End Using

        End If

#End Region

#Region " 16.2) docFTEsterno " ' Cliente finale

        ' EX: Cliente finale
        If command.ChildTables.Contains("docFTEsterno") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.docFTEsternoTableAdapter

                If Not command.LoadParameters("docFTEsterno") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("docFTEsterno").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("docFTEsterno").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    ' Poiché la tabella docFTEsterno è una DUMMY per le macchine (il legame è
                    ' necessariamente diretto), se il chiamante chiede tutto bisogna riempire
                    ' i dati per quelli non associati.
                    adp.FillByMacchinaGUIDNull(dsCEM.docFTEsterno)

                Else

                    ' Legge quelli SOLO della macchina corrente
                    adp.FillByParentMacchina(dsCEM.docFTEsterno, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If

#End Region

#Region " 17) fraBLOB "

        ' BLOb
        If command.ChildTables.Contains("fraBLOB") Then

#Disable Warning BC42016
            Using adp As New cemfuDataSetTableAdapters.fraBLOBTableAdapter

                If Not command.LoadParameters("fraBLOB") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("fraBLOB").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("fraBLOB").FillLoadOption
                End If

                ' Mirrors the sheets: rows with no machine when there is no key, and the machine's
                ' rows when there is one.
                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.FillByMacchinaGUIDNull(dsCEM.fraBLOB)

                Else

                    adp.FillByMacchinaGUID(dsCEM.fraBLOB, gMacchinaGUID)

                End If

            End Using
#Enable Warning BC42016
        End If

#End Region

#Region " relRTFAllegato "


#Disable Warning BC42016
        If command.ChildTables.Contains("relRTFAllegato") Then

            Using adp As New cemfuDataSetTableAdapters.relRTFAllegatoTableAdapter

                If Not command.LoadParameters("relRTFAllegato") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("relRTFAllegato").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("relRTFAllegato").FillLoadOption
                End If

                ' Nothing is loaded when there is no machine; this table is only ever read for one
                ' machine.
                If Not (gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing) Then
                    adp.FillByMacchinaGUID(dsCEM.relRTFAllegato, gMacchinaGUID)
                End If

            End Using

        End If

#Enable Warning BC42016

#End Region

#Region " 18) Norma e Requisito "


#Disable Warning BC42016
        ' With a machine, FillByMacchinaGUIDRel runs first and the FullExport-dependent query then
        ' adds its rows. The ClearBeforeFill option of "Norma" therefore affects only the first of
        ' the two queries.
        If command.ChildTables.Contains("Norma") Then

            ' Non filtra per Macchina per poter agganciare e fare visualizzare le sottonorme
            Using adp As New cemfuDataSetTableAdapters.NormaTableAdapter

                If Not command.LoadParameters("Norma") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("Norma").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("Norma").FillLoadOption
                End If

                If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                    adp.Fill(dsCEM.Norma)

                Else

                    ' Legge tutte quelle assegnate e non alla macchina.
                    adp.FillByMacchinaGUIDRel(dsCEM.Norma, gMacchinaGUID)
                    ' This second query adds to the rows from FillByMacchinaGUIDRel, so clearing is
                    ' turned off before it runs.
                    adp.ClearBeforeFill = False
                    If boExportAll Then
                        adp.FillByMacchinaGUID(dsCEM.Norma, gMacchinaGUID)
                    Else
                        adp.FillByMacchinaGUIDPers(dsCEM.Norma, gMacchinaGUID)
                    End If

                End If

            End Using

            ' Nested inside the Norma block, so Requisito loads only when "Norma" is requested as
            ' well.
            If command.ChildTables.Contains("Requisito") Then

                Using adp2 As New cemfuDataSetTableAdapters.RequisitoTableAdapter

                    If Not command.LoadParameters("Requisito") Is Nothing Then
                        adp2.ClearBeforeFill = command.LoadParameters("Requisito").ClearBeforeFill
                        adp2.GetAdapter.FillLoadOption = command.LoadParameters("Requisito").FillLoadOption
                    End If

                    If gMacchinaGUID = Guid.Empty Or command.KeyValue Is Nothing Then

                        adp2.Fill(dsCEM.Requisito)

                    Else

                        ' Legge tutte quelle assegnate e non alla macchina.
                        If boExportAll Then
                            adp2.FillByMacchinaGUID(dsCEM.Requisito, gMacchinaGUID)
                        Else
                            adp2.FillByMacchinaGUIDPers(dsCEM.Requisito, gMacchinaGUID)
                        End If

                    End If

                End Using

            End If

        End If

#Enable Warning BC42016

#End Region

        ' Legge l'header necessario per creare le DO per la generazione delle stampe
        If command.ChildTables.Contains("ReportHeaderViewer") And gFilterFascicoloTecnico <> Guid.Empty Then

            ' Both conditions must hold. The header is read by the GUID of the first sheet found
            ' in section 8, so without a machine or without sheets it is never loaded.
            Using adp As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter

                If Not command.LoadParameters("ReportHeaderViewer") Is Nothing Then
                    adp.ClearBeforeFill = command.LoadParameters("ReportHeaderViewer").ClearBeforeFill
                    adp.GetAdapter.FillLoadOption = command.LoadParameters("ReportHeaderViewer").FillLoadOption
                End If

                adp.FillByDocGUID(dsCEM.ReportHeaderViewer, gFilterFascicoloTecnico)

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Ignores the command key: the Select below has only a Case Else. It reads the sheets with no
    ''' machine and, only when at least one comes back, the Raccolta rows of types FT3, FT2, FT1 and
    ''' FT0. Only the helper's KeyType is read here.
    ''' </summary>
    <Obsolete("Funzione obsoleta, bisognerebbe usare doRaccolta.Fill")> _
    Private Sub priFillByRaccolta(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand)

        Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.FascicoloTecnicoRow, _
                                                          cemfuDataSet.FascicoloTecnicoDataTable)(command, _
                                                                             AddressOf cmdhelper_FilterRaccolta)

            Dim cemds As cemfuDataSet = TryCast(ds, cemfuDataSet)
            Dim objLocale As Object = Nothing
            ' The locale defaults to the app localisation, or to "IT" when that is empty. A
            ' "Locale" configuration entry overrides it after upper-casing, so "en" becomes "EN".
            Dim sLocale As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)

            Using adpft As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                If Not command.LoadParameters(String.Empty) Is Nothing Then

                    ' Legge l'eventuale locale da codificare
                    objLocale = command.LoadParameters(String.Empty).Configuration("Locale")

                    adpft.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    adpft.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption

                    If objLocale IsNot Nothing Then
                        sLocale = objLocale.ToString.ToUpperInvariant
                    End If

                End If
                Select Case cmdhelper.KeyType
                    Case Else
                        If adpft.FillByMacchinaGUIDNull(cemds.FascicoloTecnico) > 0 Then
                            Using adp As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
                                ' The locale-filtered query runs only when a Locale entry is
                                ' configured. Otherwise every Raccolta row of those types is read,
                                ' whatever the app localisation.
                                If objLocale Is Nothing Then
                                    adp.FillByTipoList(cemds.Raccolta, "FT3;FT2;FT1;FT0", ";")
                                Else
                                    adp.FillByTipoListAndLocale(cemds.Raccolta, sLocale, "FT3;FT2;FT1;FT0", ";")
                                End If
                            End Using
                        End If
                End Select

            End Using

        End Using


    End Sub

#End Region

#Region " Funzioni della Update "

    ''' <summary>
    ''' Saves in a fixed order: Raccolta inserts and updates, then sheet inserts and updates, then
    ''' blobs and the requested detail tables, and finally the deletes of sheets, blobs and
    ''' Raccolta. A BeforeUpdate veto skips all writes, but AfterUpdate still runs. The result of
    ''' each step is logged into command.ReturnValue.
    ''' </summary>
    Public Function Update(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Update

        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then

            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.FascicoloTecnicoRow, _
                                                              cemfuDataSet.FascicoloTecnicoDataTable)(command, _
                                                                              AddressOf cmdhelper_FilterMacchina)


                Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)
                Dim iRowsAffected As Integer = 0
                ' The log collects per-table counts, for example " (  UPDATE.FascicoloTecnico=3
                ' UPDATE.docFTDC=1 )  DELETE.FascicoloTecnico=0", and exception messages are
                ' appended after them.
                Dim sbLog As New StringBuilder(" ( ")

                ' No transaction wraps these steps: after a failure, the steps already saved stay
                ' saved. Every exception is caught and kept in LastException, and CommandState
                ' becomes Aborted for both kinds. Nothing is rethrown, so callers must
                ' check CommandState.
                Try
                    Using adp As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter

                        If command.ChildTables.Contains("Raccolta") Then

                            Using adpRaccolta As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
                                ' ModifiedCurrent Or Added sends only new and changed rows,
                                ' leaving deleted ones for the delete pass at the end.
                                iRowsAffected = adpRaccolta.Update(dsCEM.Raccolta.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                                sbLog.AppendFormat(" UPDATE.Raccolta={0}", iRowsAffected)
                            End Using

                        End If

                        ' Sheet inserts and updates run before the detail tables, whose rows carry
                        ' the same GUID as their sheet. Sheet deletes run after the detail tables.
                        iRowsAffected = adp.Update(dsCEM.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                        sbLog.AppendFormat(" UPDATE.FascicoloTecnico={0}", iRowsAffected)

                        If command.ChildTables.Contains("fraBLOB") Then

                            Using adpfraBLOB As New cemfuDataSetTableAdapters.fraBLOBTableAdapter
                                iRowsAffected = adpfraBLOB.Update(dsCEM.fraBLOB.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                                sbLog.AppendFormat(" UPDATE.fraBLOB={0}", iRowsAffected)
                            End Using

                        End If

                        If command.ChildTables.Contains("docFTAS") Then

                            ' docFTAS
                            Using adpAS As New cemfuDataSetTableAdapters.docFTASTableAdapter
                                ' The detail tables pass Added, ModifiedCurrent and Deleted in one
                                ' call, so their deletes happen here, before the sheet deletes
                                ' below.
                                iRowsAffected = adpAS.Update _
                                    (dsCEM.docFTAS.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted))
                                sbLog.AppendFormat(" UPDATE.docFTAS={0}", iRowsAffected)
                            End Using
                        End If

                        If command.ChildTables.Contains("docFTVR") Then

                            ' docFTVR is saved by its own data object using a copied command.
                            ' Whatever that command returns in ReturnValue is appended to the log
                            ' as text.
                            Dim dobjVR As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVR", True, False)

                            Dim cmdVR As DataObjectCommand = command.GetCopy(String.Concat(command.Name, ".docFTVR"), "docFTVR", Nothing)
                            dobjVR.Update(ds, cmdVR)

                            If Not cmdVR.ReturnValue Is Nothing Then
                                sbLog.Append(cmdVR.ReturnValue.ToString)
                            End If

                        End If

                        If command.ChildTables.Contains("docFTDC") Then

                            ' docFTDC
                            Using adpDC As New cemfuDataSetTableAdapters.docFTDCTableAdapter
                                iRowsAffected = adpDC.Update _
                                    (dsCEM.docFTDC.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                                sbLog.AppendFormat(" UPDATE.docFTDC={0}", iRowsAffected)
                            End Using

                        End If

                        If command.ChildTables.Contains("docFTDF") Then

                            ' docFTDF
                            Using adpDF As New cemfuDataSetTableAdapters.docFTDFTableAdapter
                                iRowsAffected = adpDF.Update _
                                    (dsCEM.docFTDF.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                                sbLog.AppendFormat(" UPDATE.docFTDF={0}", iRowsAffected)
                            End Using

                        End If

                        If command.ChildTables.Contains("docFTMC") Then

                            ' docFTMC
                            Using adpMC As New cemfuDataSetTableAdapters.docFTMCTableAdapter
                                iRowsAffected = adpMC.Update _
                                    (dsCEM.docFTMC.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                                sbLog.AppendFormat(" UPDATE.docFTMC={0}", iRowsAffected)
                            End Using

                        End If

                        If command.ChildTables.Contains("docFTLM") Then

                            ' docFTLM
                            Using adpLM As New cemfuDataSetTableAdapters.docFTLMTableAdapter
                                iRowsAffected = adpLM.Update _
                                    (dsCEM.docFTLM.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                                sbLog.AppendFormat(" UPDATE.docFTLM={0}", iRowsAffected)
                            End Using

                        End If

                        If command.ChildTables.Contains("docFTEsterno") Then

                            ' docFTEsterno
                            Using adpEsterno As New cemfuDataSetTableAdapters.docFTEsternoTableAdapter
                                iRowsAffected = adpEsterno.Update _
                                    (dsCEM.docFTEsterno.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.Deleted Or DataViewRowState.ModifiedCurrent))
                                sbLog.AppendFormat(" UPDATE.docFTEsterno={0}", iRowsAffected)
                            End Using

                        End If

                        ' The bracket closes the insert/update part of the log. From here only
                        ' deletes run: sheets first, then blobs, then Raccolta.
                        sbLog.Append(" ) ")

                        ' Cancellazione delle schede del fascicolo tecnico
                        iRowsAffected = adp.Update(dsCEM.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Deleted))
                        sbLog.AppendFormat(" DELETE.FascicoloTecnico={0}", iRowsAffected)

                        If command.ChildTables.Contains("fraBLOB") Then

                            Using adpfraBLOB As New cemfuDataSetTableAdapters.fraBLOBTableAdapter
                                iRowsAffected = adpfraBLOB.Update(dsCEM.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Deleted))
                                sbLog.AppendFormat(" DELETE.fraBLOB={0}", iRowsAffected)
                            End Using

                        End If

                        If command.ChildTables.Contains("Raccolta") Then

                            Using adpRaccolta As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
                                iRowsAffected = adpRaccolta.Update(dsCEM.Raccolta.Select(Nothing, Nothing, DataViewRowState.Deleted))
                                sbLog.AppendFormat(" DELETE.Raccolta={0}", iRowsAffected)
                            End Using

                        End If

                    End Using

                Catch ex As DBConcurrencyException
                    ' DBConcurrencyException is raised by the adapter when an update or delete
                    ' affects no database row. Both catch branches record the same way: the
                    ' message goes into the log, the exception into LastException, and the state
                    ' becomes Aborted.
                    sbLog.Append(" ")
                    sbLog.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = Enums.enDataObjectCommandState.Aborted
                Catch ex As Exception
                    sbLog.Append(" ")
                    sbLog.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = Enums.enDataObjectCommandState.Aborted
                Finally
                    ' Runs on success and on failure alike, so ReturnValue always ends up holding
                    ' the log text.
                    command.ReturnValue = sbLog.ToString
                End Try

            End Using

        End If

        ' Runs even when BeforeUpdate vetoed the save or a step failed.
        DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function

#End Region

#Region " Funzioni della Execute "

    ''' <summary>
    ''' Runs a command chosen by name after an optional clone preparation. "createdefaultft" builds
    ''' the default sheet tree, "getmacchine" returns a filtered view of the machines, "orderft"
    ''' fills, reorders and saves the tree, and "fillindex" builds the export index. Any other name
    ''' only goes through the clone preparation and the Before/After hooks.
    ''' </summary>
    Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet).Execute

        If DataObjectHelper.BeforeExecute(Me, ds, command) Then

            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.FascicoloTecnicoRow, _
                                                              cemfuDataSet.FascicoloTecnicoDataTable)(command, _
                                                                              AddressOf cmdhelper_FilterMacchina)

                Dim cemds As cemfuDataSet = TryCast(ds, cemfuDataSet)

                ' A plain DataSet, or Nothing, is replaced by an empty cemfuDataSet, so
                ' getmacchine still has tables to fill. Other commands then work on that empty
                ' set.
                If cemds Is Nothing Then
                    cemds = New cemfuDataSet
                End If

                ' Clone preparation runs only when the helper reports a clone, the first child
                ' table is this table, and the key is a single non-empty sheet GUID. A VR2 or VX2
                ' sheet also brings along every sheet whose docFTVR row points to it through
                ' GUID_SchemaVR. For example, a VR2 with two CR2 children yields three rows.
                If cmdhelper.IsClone AndAlso command.ChildTables.Count > 0 AndAlso _
                    command.ChildTables(0) = Table AndAlso _
                    cmdhelper.KeyType = Enums.enKeyType.Item AndAlso _
                    cmdhelper.SingleRecord <> Guid.Empty Then

                    Dim cemRow As cemfuDataSet.FascicoloTecnicoRow = cemds.FascicoloTecnico.FindByGUID(cmdhelper.SingleRecord)

                    If Not cemRow Is Nothing Then

                        Dim lisFT As New List(Of cemfuDataSet.FascicoloTecnicoRow) From {cemRow}

                        If Not cemRow.IsTipoNull AndAlso (cemRow.Tipo = "VR2" Or cemRow.Tipo = "VX2") Then

                            Dim aRowVR As cemfuDataSet.docFTVRRow() = _
                                CType(cemds.docFTVR.Select(String.Format(" GUID_SchemaVR = '{0}' ", cemRow.GUID)), cemfuDataSet.docFTVRRow())

                            If Not aRowVR Is Nothing AndAlso aRowVR.Length > 0 Then
                                For Each rowVR As cemfuDataSet.docFTVRRow In aRowVR
                                    ' Only docFTVR rows whose sheet is in the table are added. A
                                    ' docFTVR row without a matching sheet is skipped.
                                    If Not rowVR.FascicoloTecnicoRow Is Nothing Then
                                        lisFT.Add(rowVR.FascicoloTecnicoRow)
                                    End If
                                Next
                            End If

                        End If

                        ' The rows are stored under "<command name>.FascicoloTecnico" in the
                        ' Configuration of this table's LoadParameters entry.
                        command.LoadParameters(Table).Configuration(String.Format("{0}.{1}", command.Name, Table)) = lisFT.ToArray

                    End If

                End If

                ' The name is compared in lower case, so "OrderFT" and "orderft" run the same
                ' branch. Unknown names match no case.
                Select Case command.Name.ToLowerInvariant

                    Case "createdefaultft"

                        Dim bRes As Boolean = False

                        ' Runs only with a Parent key, which is the machine, and with the
                        ' process-schema DataSet in ReturnValue. On any failure ReturnValue
                        ' becomes Nothing; on success it still holds that DataSet.
                        If cmdhelper.KeyType = Enums.enKeyType.Parent Then

                            ' With a Parent key, Filter returns the machine's sheets already in
                            ' memory. CreateDefaultFT reuses them rather than adding duplicates.
                            Dim aFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow() = cmdhelper.Filter(cemds.FascicoloTecnico)
                            ' ReturnValue must hold a DataSet with one of the schema tables
                            ' CreateDefaultFT looks for. Anything else leaves bRes False.
                            If Not command.ReturnValue Is Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then
                                bRes = CreateDefaultFT(cemds, command, aFascicoloTecnico, DirectCast(command.ReturnValue, DataSet))
                            End If

                        End If

                        If Not bRes Then
                            command.ReturnValue = Nothing
                        End If

                    Case "getmacchine"

                        ' The key text is used unchanged as a DataView RowFilter expression. A
                        ' missing or empty key leaves the view unfiltered.
                        Dim sFilter As String = String.Empty
                        If Not command.KeyValue Is Nothing Then
                            sFilter = command.KeyValue.ToString
                        End If

                        Using adp As New cemfuDataSetTableAdapters.MacchinaProgettoViewTableAdapter
                            adp.Fill(cemds.MacchinaProgettoView)
                            If Not String.IsNullOrEmpty(sFilter) Then
                                cemds.MacchinaProgettoView.DefaultView.RowFilter = sFilter
                            End If
                            ' The caller receives the table's DefaultView, not a copy. The rows
                            ' stay in cemds after the adapter is disposed.
                            command.ReturnValue = cemds.MacchinaProgettoView.DefaultView
                        End Using


                    Case "orderft"

                        ' Riordina l'albero del FT

                        If Not command.KeyValue Is Nothing Then

                            ' DirectCast needs a boxed Guid here. A GUID string in KeyValue raises
                            ' InvalidCastException, unlike priFillByMacchina, which accepts
                            ' strings.
                            Dim gGUIDMacchina As Guid = DirectCast(command.KeyValue, Guid)

                            ' The steps run in order: Fill loads the tree with this same command,
                            ' so its ChildTables decide what is loaded; OrderFT places unplaced
                            ' rows; Update saves them. ReturnValue becomes True only when at least
                            ' one row was placed. Integer.MinValue from a failed OrderFT is not
                            ' above zero, so nothing is saved in that case.
                            If gGUIDMacchina <> Guid.Empty Then

                                ' Deve prima riempire il FT
                                Fill(cemds, command)

                                ' Riordina le schede
                                If OrderFT(gGUIDMacchina, cemds) > 0 Then

                                    ' Salva le modifiche sul FT
                                    Update(cemds, command)
                                    command.ReturnValue = True

                                End If

                            End If

                        End If


                    ' When ReturnValue already holds a clIndexDataset, FillIndex adds to it
                    ' instead of starting a new one.
                    Case "fillindex"

                        ' Costruisce la tabella degli indici dell'albero del FT
                        command.ReturnValue = FillIndex(ds, command)

                End Select

            End Using

        End If

        DataObjectHelper.AfterExecute(Me, ds, command)

        Return ds

    End Function

#End Region

#Region " Companions Management "

    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing

    Public ReadOnly Property Companions() As System.Collections.Generic.List(Of Jallavik.DataObjects.Library.Interfaces.IDataObjectCompanion) Implements Jallavik.DataObjects.Library.Interfaces.IDataObjectParent.Companions
        Get
            ' The list is created on first access with room for ten entries. Later calls return
            ' the same list.
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    ''' <summary>
    ''' Holds the factory that Fill, Update, priCreateSingleFTExtended and FillIndex use to create
    ''' other data objects. It must be set before any of those run.
    ''' </summary>
    Private cFactoryParent As Jallavik.DataObjects.Library.DataObjectFactory = Nothing

    Public Property FactoryParent() As Jallavik.DataObjects.Library.DataObjectFactory Implements Jallavik.DataObjects.Library.Interfaces.IDataObjectParent.FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

#End Region

    Private sDataObjectTable As String = String.Empty

    ''' <summary>
    ''' Whenever the stored name is empty, the getter sets it to "FascicoloTecnico". Assigning an
    ''' empty string therefore restores the default on the next read.
    ''' </summary>
    Public Property Table() As String Implements IDataObject.Table
        Get
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "FascicoloTecnico"
            End If
            Return sDataObjectTable
        End Get
        Set(ByVal value As String)
            sDataObjectTable = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a DataTable.Select expression from the helper's key type. Item matches one GUID and
    ''' Parent matches GUIDP_Macchina. The list types match by substring, and any other type selects
    ''' every row.
    ''' </summary>
    Private Sub cmdhelper_FilterMacchina(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.FascicoloTecnicoRow, cemfuDataSet.FascicoloTecnicoDataTable), _
                                         ByVal e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.FascicoloTecnicoRow, cemfuDataSet.FascicoloTecnicoDataTable))

        Dim sWhere As String = String.Empty

        Select Case sender.KeyType

            Case Enums.enKeyType.Item
                sWhere = String.Format(" GUID = '{0}' ", sender.SingleRecord)

            Case Enums.enKeyType.Parent
                sWhere = String.Format(" GUIDP_Macchina = '{0}' ", sender.SingleRecord)

            Case Enums.enKeyType.ItemList
                ' A row matches when the text of its GUID appears anywhere in the list. With list
                ' "g1;g2", rows g1 and g2 match and g3 does not.
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)

            Case Enums.enKeyType.ParentList
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Macchina,'System.String') + '%' ", sender.MultipleRecords)

            Case Else
                sWhere = String.Empty


        End Select

        ' Effettua la select delle schede
        If e.State = DataViewRowState.None Then
            ' State None means no state filter, so the current rows are taken. Otherwise only rows
            ' in the requested row states are returned, unsorted.
            e.Rows = CType(e.Table.Select(sWhere), cemfuDataSet.FascicoloTecnicoRow())
        Else
            e.Rows = CType(e.Table.Select(sWhere, String.Empty, e.State), cemfuDataSet.FascicoloTecnicoRow())
        End If

    End Sub


    ''' <summary>
    ''' Same expressions as cmdhelper_FilterMacchina, except that the parent column is
    ''' GUIDP_Raccolta.
    ''' </summary>
    Private Sub cmdhelper_FilterRaccolta(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.FascicoloTecnicoRow, cemfuDataSet.FascicoloTecnicoDataTable), _
                                         ByVal e As Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.FascicoloTecnicoRow, cemfuDataSet.FascicoloTecnicoDataTable))

        Dim sWhere As String = String.Empty

        Select Case sender.KeyType

            Case Enums.enKeyType.Item
                sWhere = String.Format(" GUID = '{0}' ", sender.SingleRecord)

            Case Enums.enKeyType.Parent
                sWhere = String.Format(" GUIDP_Raccolta = '{0}' ", sender.SingleRecord)

            Case Enums.enKeyType.ItemList
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)

            Case Enums.enKeyType.ParentList
                sWhere = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Raccolta,'System.String') + '%' ", sender.MultipleRecords)

            Case Else
                sWhere = String.Empty

        End Select

        ' Effettua la select delle schede
        If e.State = DataViewRowState.None Then
            e.Rows = CType(e.Table.Select(sWhere), cemfuDataSet.FascicoloTecnicoRow())
        Else
            e.Rows = CType(e.Table.Select(sWhere, String.Empty, e.State), cemfuDataSet.FascicoloTecnicoRow())
        End If

    End Sub

#Region " Funzioni di ausilio al caricamento del fascicolo tecnico "

    ''' <summary>
    ''' Builds or refreshes a machine's default sheet tree from a schema table of checked rows. Pass
    ''' one turns the checked GRU rows into an '&amp;'-joined group string and the PER rows into
    ''' XML. Pass two walks the remaining rows in ID order and creates the sheets, putting each
    ''' child under the header rows stored in tbFascicoli. Returns False only when ds has none of
    ''' the four schema tables.
    ''' </summary>
    Public Function CreateDefaultFT(ByVal dsCEM As cemfuDataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                    ByVal rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow(), _
                                    ByVal dsTipoSchemaProcesso As DataSet) As Boolean

        Dim boRes As Boolean = False
        ' KeyValue is converted with CType, so it must hold a Guid or be Nothing. A missing key
        ' leaves Guid.Empty, and new sheets then get no machine.
        Dim gMacchinaGUID As Guid = If(command.KeyValue Is Nothing, Guid.Empty, CType(command.KeyValue, Guid))
        Dim tbTipoSchemaProcesso As DataTable = Nothing
        Dim sWhereGruppi As String = String.Empty
        Dim sWhereProcessi As String = String.Empty
        ' The limits row is a checked LM2 row. Its presence decides below whether FT2 and FT3
        ' create an LM2 sheet or hide an existing one.
        Dim sWhereLimiti As String = " ( Tipo = 'LM2' ) AND ( Check = 1 OR Check = -1 ) "

        ' The first table name found wins. The first two accept GRU and PER group rows, while the
        ' two MacchinaDomanda tables accept only GRU rows.
        If dsTipoSchemaProcesso.Tables.Contains("TipoSchemaProcessoRegMac2023") Then

            tbTipoSchemaProcesso = dsTipoSchemaProcesso.Tables("TipoSchemaProcessoRegMac2023")
            sWhereGruppi = " ( Tipo LIKE 'GRU%' OR Tipo LIKE 'PER%' ) AND ( Check = 1 OR Check = -1 ) "
            sWhereProcessi = " Tipo NOT LIKE 'GRU%' AND Tipo NOT LIKE 'PER%' "

        ElseIf dsTipoSchemaProcesso.Tables.Contains("TipoSchemaProcesso") Then

            tbTipoSchemaProcesso = dsTipoSchemaProcesso.Tables("TipoSchemaProcesso")
            sWhereGruppi = " ( Tipo LIKE 'GRU%' OR Tipo LIKE 'PER%' ) AND ( Check = 1 OR Check = -1 ) "
            sWhereProcessi = " Tipo NOT LIKE 'GRU%' AND Tipo NOT LIKE 'PER%' "

        ElseIf dsTipoSchemaProcesso.Tables.Contains("MacchinaDomanda02") Then

            tbTipoSchemaProcesso = dsTipoSchemaProcesso.Tables("MacchinaDomanda02")
            sWhereGruppi = " Tipo LIKE 'GRU%' AND ( Check = 1 OR Check = -1 ) "
            sWhereProcessi = " Tipo NOT LIKE 'GRU%' "

        ElseIf dsTipoSchemaProcesso.Tables.Contains("MacchinaDomanda01") Then

            tbTipoSchemaProcesso = dsTipoSchemaProcesso.Tables("MacchinaDomanda01")
            sWhereGruppi = " Tipo LIKE 'GRU%' AND ( Check = 1 OR Check = -1 ) "
            sWhereProcessi = " Tipo NOT LIKE 'GRU%' "

        End If

        If Not tbTipoSchemaProcesso Is Nothing Then

            ' Aggiunge i gruppi tematici
            Dim sbGruppi As StringBuilder = Nothing
            Dim sGruppiTematici As String = String.Empty

            Try
                ' Groups are read sorted by ID, then CI. The order in which the groups are joined
                ' into the string follows that sort.
                Dim rowsGruppi As DataRow() = tbTipoSchemaProcesso.Select(sWhereGruppi, " ID ASC, CI ASC ")

                If Not rowsGruppi Is Nothing AndAlso rowsGruppi.Length > 0 Then

                    Dim dsRES As DataSet = Nothing

                    For Each rowTSP As DataRow In rowsGruppi

                        Dim sTipo As String = If(rowTSP.IsNull("Tipo"), String.Empty, rowTSP("Tipo").ToString.ToUpperInvariant)
                        ' Check values 1 and -1 both count as checked, thanks to Math.Abs. Null
                        ' counts as 0.
                        Dim iFlgUso As Integer = If(rowTSP.IsNull("Check"), 0, Math.Abs(CType(rowTSP("Check"), Integer)))

                        If iFlgUso = 1 Then

                            If sTipo.StartsWith("GRU") Then

                                ' Each group adds "&" and its trimmed CI, with "EHSR" replaced by
                                ' "RESS". Example: GRU1 with CI "EHSR 1.1" and GRU2 with CI "EHSR
                                ' 3" give "&RESS 1.1&RESS 3&RESS 2&" once the closing "&" is added
                                ' after the loop.
                                Dim sCI As String = rowTSP("CI").ToString.Trim

                                If sCI.Contains("EHSR") Then
                                    sCI = sCI.Replace("EHSR", "RESS")
                                End If

                                If sbGruppi Is Nothing Then

                                    sbGruppi = New StringBuilder(1024)

                                End If

                                sbGruppi.Append("&")
                                sbGruppi.Append(sCI)

                                ' A group Tipo ending in "2" adds an extra "&RESS 2" right after
                                ' its own CI.
                                If sTipo.EndsWith("2") Then

                                    sbGruppi.Append("&RESS 2")

                                End If

                            ElseIf sTipo.StartsWith("PER") Then

                                Dim tbPericolo As DataTable = Nothing

                                If dsRES Is Nothing Then

                                    ' The PER rows go into a throwaway DataSet "Selezione" with a
                                    ' single norPericolo table. It is created on the first PER row
                                    ' and reused for the later ones.
                                    dsRES = New DataSet("Selezione")
                                    tbPericolo = New DataTable("norPericolo")
                                    tbPericolo.Columns.Add("CI", GetType(String))
                                    tbPericolo.Columns.Add("Localizzazione", GetType(String))
                                    tbPericolo.Columns.Add("RootGuid", GetType(Guid))
                                    dsRES.Tables.Add(tbPericolo)

                                Else

                                    tbPericolo = dsRES.Tables("norPericolo")

                                End If

                                Dim sTitoloTSP As String = rowTSP("CI").ToString.Trim
                                Dim sL18NTSP As String = If(rowTSP.IsNull("DS"), BaseApp.Localisation.ToUpperInvariant, rowTSP("DS").ToString.Trim)
                                ' A null or empty GUID leaves RootGuid as DBNull in the new row. A
                                ' null DS falls back to the upper-cased app localisation.
                                Dim gRootGuidTSP As Guid = CType(If(rowTSP.IsNull("GUID"), Guid.Empty, rowTSP("GUID")), Guid)
                                Dim rowNew As DataRow = tbPericolo.NewRow
                                rowNew("CI") = sTitoloTSP
                                rowNew("Localizzazione") = sL18NTSP
                                If gRootGuidTSP <> Guid.Empty Then
                                    rowNew("RootGuid") = gRootGuidTSP
                                End If
                                tbPericolo.Rows.Add(rowNew)

                            End If

                        End If

                    Next

                    ' The closing "&" means every group, the last one included, is wrapped in "&"
                    ' on both sides.
                    If Not sbGruppi Is Nothing Then sbGruppi.Append("&")

                    If Not dsRES Is Nothing Then

                        Using sw As New StringWriter()

                            ' The XML is written without schema. This text, and not sbGruppi, is
                            ' what the VR2 case passes on as GruppoTematico.
                            dsRES.WriteXml(sw, XmlWriteMode.IgnoreSchema)
                            sw.Flush()
                            sw.Close()
                            sGruppiTematici = sw.ToString

                        End Using

                    End If

                End If

            Catch ex As Exception
                ' Errors in the group pass are logged and not rethrown. sbGruppi and
                ' sGruppiTematici may be partly built, and the sheet pass still runs.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            ' The rows are processed in ID order, and the order matters. VR1 looks up the "S10"
            ' entry added by an FT row, and CR2 looks up "VR2". Dictionary.Item throws when the
            ' key is missing, and Add throws when a key comes twice, so the schema must have an FT
            ' row before these rows and at most one row per key.
            Dim rowsProcessi As DataRow() = tbTipoSchemaProcesso.Select(sWhereProcessi, " ID ASC ")
            Dim rowsLimiti As DataRow() = tbTipoSchemaProcesso.Select(sWhereLimiti, " ID ASC ")
            Dim rowLimiti As DataRow = If(Not rowsLimiti Is Nothing AndAlso rowsLimiti.Length > 0, rowsLimiti(0), Nothing)

            If Not rowsProcessi Is Nothing AndAlso rowsProcessi.Length > 0 Then

                Dim tbFascicoli As New Dictionary(Of String, cemfuDataSet.FascicoloTecnicoRow)(rowsProcessi.Length)
                Dim rowFascicoloGruppo As cemfuDataSet.FascicoloTecnicoRow = Nothing
                ' The counter object gives the running number used in each CI. Its changes are
                ' saved by clcm.Update only after the whole loop has finished.
                Dim clcm As New clContatore(BaseApp.Current.ConnectionMan.MyConnection("Counter").ConnectionString, dsCEM)

                For Each rowTSP As DataRow In rowsProcessi

                    Dim sTipo As String = If(rowTSP.IsNull("Tipo"), String.Empty, rowTSP("Tipo").ToString.ToUpperInvariant)
                    Dim iFlgUso As Integer = If(rowTSP.IsNull("Check"), 0, Math.Abs(CType(rowTSP("Check"), Integer)))

                    ' These four keys are cleared on every row so that values from one row are not
                    ' applied to the next one. GruppoTematico is not cleared here and keeps the
                    ' last value set.
                    command.LoadParameters(String.Empty).Configuration("CI") = Nothing
                    command.LoadParameters(String.Empty).Configuration("Titolo") = Nothing
                    command.LoadParameters(String.Empty).Configuration("DS") = Nothing
                    command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = Nothing

                    Select Case sTipo

                        ' FT1 creates the header and then S10, S50 and S20 under it. S10 is first
                        ' looked for among existing S10/S30 rows and made visible; only when none
                        ' exists is a new one created.
                        Case "FT1"

                            ' Fascicolo Tecnico
                            Dim ftDummy As cemfuDataSet.FascicoloTecnicoRow = Nothing
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Fascicolo tecnico")
                            ' GUIDP_FT is still Nothing at this point, so the header gets the root
                            ' indexes NodoSX 1 and NodoDX 2.
                            rowFascicoloGruppo = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo)
                            tbFascicoli.Add(sTipo, rowFascicoloGruppo)

                            ' Valutazione dei rischi
                            command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                            ' From here on GUIDP_FT holds the header GUID, so each new sheet is
                            ' placed inside the header by priAppendSingleItemToFTParent.
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni dei rischi RESS All. I Dir. 98/37/CE")
                            ftDummy = priShowHideFT(dsCEM.FascicoloTecnico, command, "S10", True)
                            If ftDummy Is Nothing Then
                                ftDummy = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S10")
                            End If
                            tbFascicoli.Add("S10", ftDummy)

                            ' Valutazione dei rischi personalizzati
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni dei rischi personalizzate")
                            ' priCreateSingleFT reuses a matching sheet from rowsFascicoloTecnico.
                            ' Running the command twice on one machine therefore unhides the
                            ' existing S50 and S20 rows instead of adding new ones.
                            tbFascicoli.Add("S50", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S50"))

                            ' Dichiarazioni
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Dichiarazioni")
                            tbFascicoli.Add("S20", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S20"))

                        ' Like FT1, plus the optional LM2 sheet and an S60 sheet. The same steps
                        ' repeat for FT3 with different titles.
                        Case "FT2"

                            ' Fascicolo Tecnico
                            Dim ftDummy As cemfuDataSet.FascicoloTecnicoRow = Nothing
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Fascicolo tecnico")
                            rowFascicoloGruppo = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo)
                            tbFascicoli.Add(sTipo, rowFascicoloGruppo)

                            ' I limiti esistono SOLO per la direttiva macchine
                            If Not rowLimiti Is Nothing Then

                                ' Limiti della macchina
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Limiti macchina")
                                ' GUIDP_FT is set again here because the LM2 branch runs before
                                ' the general assignment below.
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                tbFascicoli.Add("LM2", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "LM2"))

                            Else

                                ' Se non esistono, li nasconde!
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "LM2")

                            End If

                            ' Valutazione dei rischi
                            command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni dei rischi RESS All. I Dir. 2006/42/CE")
                            ftDummy = priShowHideFT(dsCEM.FascicoloTecnico, command, "S10", True)
                            If ftDummy Is Nothing Then
                                ftDummy = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S10")
                            End If
                            tbFascicoli.Add("S10", ftDummy)

                            ' Valutazione dei rischi personalizzati
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni dei rischi personalizzate")
                            tbFascicoli.Add("S50", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S50"))

                            ' Valutazione dei rischi CheckList
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni check list")
                            tbFascicoli.Add("S60", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S60"))

                            ' Dichiarazioni
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Dichiarazioni")
                            tbFascicoli.Add("S20", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S20"))

                        Case "FT3"

                            ' Fascicolo Tecnico
                            Dim ftDummy As cemfuDataSet.FascicoloTecnicoRow = Nothing
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Documentazione tecnica")
                            rowFascicoloGruppo = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo)
                            tbFascicoli.Add(sTipo, rowFascicoloGruppo)

                            ' I limiti esistono SOLO per la direttiva macchine
                            If Not rowLimiti Is Nothing Then

                                ' Limiti della macchina
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Limiti macchina")
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                tbFascicoli.Add("LM2", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "LM2"))

                            Else

                                ' Se non esistono, li nasconde!
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "LM2")

                            End If

                            ' Valutazione dei rischi
                            command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni dei rischi RESS All. III Regolamento (UE) 2023/1230")
                            ftDummy = priShowHideFT(dsCEM.FascicoloTecnico, command, "S10", True)
                            If ftDummy Is Nothing Then
                                ftDummy = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S10")
                            End If
                            tbFascicoli.Add("S10", ftDummy)

                            ' Valutazione dei rischi personalizzati
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni dei rischi personalizzate")
                            tbFascicoli.Add("S50", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S50"))

                            ' Valutazione dei rischi CheckList
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Valutazioni check list")
                            tbFascicoli.Add("S60", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S60"))

                            ' Dichiarazioni
                            command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Dichiarazioni")
                            tbFascicoli.Add("S20", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S20"))

                        ' An unchecked S50 row hides the existing S50 sheet; "AX" is the
                        ' priShowHideFT group that selects Tipo S50.
                        Case "S50"

                            If iFlgUso <> 1 Then
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "AX")
                            End If

                        Case "S60"

                            ' An unchecked S60 row hides the existing S60 sheet through the "CKL"
                            ' group.
                            If iFlgUso <> 1 Then
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "CKL")
                            End If

                        Case "N01", "N02"

                            ' Needs rowFascicoloGruppo from an earlier FT row. A checked row
                            ' creates the sheet under that header, and an unchecked one hides the
                            ' existing sheet of that Tipo.
                            If iFlgUso = 1 Then
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Selezione norme")
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                tbFascicoli.Add(sTipo, priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo))
                            Else
                                priShowHideFT(dsCEM.FascicoloTecnico, command, sTipo)
                            End If


                        Case "VR1", "AS2"

                            ' The CI is the formatted prefix plus the next counter value; a
                            ' counter value of 7 makes "AR1-001/{0}" produce "AR1-001/7". The
                            ' sheet goes under S10 and receives the '&'-joined group string.
                            command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("AR1-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                            command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = tbFascicoli.Item("S10").GUID
                            If sbGruppi Is Nothing Then
                                command.LoadParameters(String.Empty).Configuration("GruppoTematico") = Nothing
                            Else
                                command.LoadParameters(String.Empty).Configuration("GruppoTematico") = sbGruppi.ToString
                            End If
                            ' Both AS2 and VR1 rows create a sheet of Tipo VR1 under the
                            ' dictionary key "VR1". One schema can therefore hold only one of
                            ' them.
                            tbFascicoli.Add("VR1", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "VR1"))

                        Case "VR2"

                            Dim rowVR1 As cemfuDataSet.FascicoloTecnicoRow = tbFascicoli.Item("S10")
                            ' The S10 header is renamed S30 before its VR2 child is created.
                            ' priShowHideFT's "S10" group and OrderFT both treat S30 as the same
                            ' header.
                            rowVR1.Tipo = "S30"
                            command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("AR2-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                            command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowVR1.GUID
                            ' VR2 receives the PER XML, not the '&' string. It gets no group when
                            ' that XML is empty.
                            If String.IsNullOrEmpty(sGruppiTematici) Then
                                command.LoadParameters(String.Empty).Configuration("GruppoTematico") = Nothing
                            Else
                                command.LoadParameters(String.Empty).Configuration("GruppoTematico") = sGruppiTematici
                            End If
                            tbFascicoli.Add("VR2", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo))

                        Case "CR2"
                            Dim rowVR2 As cemfuDataSet.FascicoloTecnicoRow = tbFascicoli.Item("VR2")
                            command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("CR2-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                            ' The VR2 GUID placed in GUIDP_FT both positions the CR2 sheet and, in
                            ' priCreateSingleFTExtended, becomes the docFTVR GUID_SchemaVR of the
                            ' CR2 sheet.
                            command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = tbFascicoli.Item("VR2").GUID
                            If sbGruppi Is Nothing Then
                                command.LoadParameters(String.Empty).Configuration("GruppoTematico") = Nothing
                            Else
                                command.LoadParameters(String.Empty).Configuration("GruppoTematico") = sbGruppi.ToString
                            End If
                            tbFascicoli.Add("CR2", priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo))

                        Case "DF1"

                            Dim rowDC As cemfuDataSet.FascicoloTecnicoRow = tbFascicoli.Item("S20")
                            Dim rowDF1 As cemfuDataSet.FascicoloTecnicoRow

                            ' An unchecked DF1 row builds the conformity branch: DC1 under S20, an
                            ' S40 header under the main header, and MC1 under S40, and it hides
                            ' the DF sheets. A checked row creates DF1 under S20 and hides the DC
                            ' and MC sheets. The S20 title is changed in both cases.
                            If iFlgUso = 0 Then

                                rowDC.Titolo = BaseApp.GetString("Dichiarazioni di conformità")
                                rowFascicoloGruppo.Titolo = BaseApp.GetString("Fascicolo tecnico")

                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("DC1-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDC.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "DC1")
                                ' CI is cleared so the S40 header created next gets no CI.
                                command.LoadParameters(String.Empty).Configuration("CI") = Nothing

                                ' Marcatura CE
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Marcatura CE")
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                ' S40 is stored in tbFascicoli so OrderFT and later rows can find
                                ' it, and MC1 is then placed inside it.
                                rowDF1 = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S40")
                                tbFascicoli.Add("S40", rowDF1)
                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("MC1-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("Titolo") = Nothing
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDF1.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "MC1")

                                ' Nasconde il ramo delle dichiarazioni del fabbricante (DF)
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "DF")

                            Else

                                rowDC.Titolo = BaseApp.GetString("Dichiarazioni del fabbricante")

                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("DF1-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDC.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "DF1")

                                ' Nasconde il ramo delle dichiarazioni di conformità (DC) e della marcatura CE (MC)
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "DC")
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "MC")

                            End If

                        Case "DF2"

                            Dim rowDC As cemfuDataSet.FascicoloTecnicoRow = tbFascicoli.Item("S20")
                            Dim rowDF2 As cemfuDataSet.FascicoloTecnicoRow

                            ' Same layout as DF1, using DC3 and MC2 when unchecked. When checked,
                            ' a DF2 sheet is created whose CI uses the DI2-001 prefix, and the
                            ' header title is changed too.
                            If iFlgUso = 0 Then

                                rowDC.Titolo = BaseApp.GetString("Dichiarazioni di conformità")
                                rowFascicoloGruppo.Titolo = BaseApp.GetString("Fascicolo tecnico")

                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("DC3-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDC.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "DC3")
                                command.LoadParameters(String.Empty).Configuration("CI") = Nothing

                                ' Marcatura CE
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Marcatura CE")
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                rowDF2 = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S40")
                                tbFascicoli.Add("S40", rowDF2)
                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("MC2-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("Titolo") = Nothing
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDF2.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "MC2")

                                ' Nasconde il ramo delle dichiarazioni del fabbricante (DF)
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "DF")

                            Else

                                rowDC.Titolo = BaseApp.GetString("Dichiarazioni di incorporazione")
                                rowFascicoloGruppo.Titolo = BaseApp.GetString("Documentazione tecnica pertinente")

                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("DI2-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDC.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "DF2")

                                ' Nasconde il ramo delle dichiarazioni di conformità (DC) e della marcatura CE (MC)
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "DC")
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "MC")

                            End If

                        Case "DF3"

                            Dim rowDC As cemfuDataSet.FascicoloTecnicoRow = tbFascicoli.Item("S20")
                            Dim rowDF3 As cemfuDataSet.FascicoloTecnicoRow

                            ' Same layout again, using DC4 and MC2 when unchecked. When checked, a
                            ' DF3 sheet is created with the DI3-001 prefix.
                            If iFlgUso = 0 Then

                                rowDC.Titolo = BaseApp.GetString("Dichiarazioni di conformità (UE) macchine/prodotti correlati")
                                rowFascicoloGruppo.Titolo = BaseApp.GetString("Documentazione tecnica")

                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("DC4-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDC.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "DC4")
                                command.LoadParameters(String.Empty).Configuration("CI") = Nothing

                                ' Marcatura CE
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Marcatura CE")
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                rowDF3 = priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "S40")
                                tbFascicoli.Add("S40", rowDF3)
                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("MC2-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("Titolo") = Nothing
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDF3.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "MC2")

                                ' Nasconde il ramo delle dichiarazioni del fabbricante (DF)
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "DF")

                            Else

                                rowDC.Titolo = BaseApp.GetString("Dichiarazioni di incorporazione (UE) quasi macchine")
                                rowFascicoloGruppo.Titolo = BaseApp.GetString("Documentazione tecnica")

                                command.LoadParameters(String.Empty).Configuration("CI") = BaseApp.GetStringFormat("DI3-001/{0}", clcm.GetCounter("FascicoloTecnico.CI"))
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowDC.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, "DF3")

                                ' Nasconde il ramo delle dichiarazioni di conformità (DC) e della marcatura CE (MC)
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "DC")
                                priShowHideFT(dsCEM.FascicoloTecnico, command, "MC")

                            End If

                        Case "MA1", "MA2"

                            ' The manual sheet is created under the header only for a checked row.
                            ' An unchecked row neither creates nor hides anything.
                            If iFlgUso = 1 Then

                                ' Manuale d'uso
                                command.LoadParameters(String.Empty).Configuration("Titolo") = BaseApp.GetString("Manuale d'uso")
                                command.LoadParameters(String.Empty).Configuration("GUIDP_FT") = rowFascicoloGruppo.GUID
                                priCreateSingleFT(dsCEM, command, rowsFascicoloTecnico, sTipo)

                            End If

                        ' LM2 rows do nothing here. Their sheet is created or hidden by the FT2
                        ' and FT3 cases through rowLimiti.
                        Case "LM2"

                    End Select

                Next

                ' Saves the counter values used by the sheets created above. It is not reached
                ' when the loop throws.
                clcm.Update()

                If Not sbGruppi Is Nothing Then

                    ' Carica anche i gruppi tematici dell'AS sulle VR, se no va in errore la visualizzazione
                    ' dell'oggetto AS ed AX.
                    Dim sFilterVR As String = String.Format(" GUIDP_Macchina = '{0}' AND " & _
                                                             "( Tipo = 'AS1' OR Tipo = 'AS2' OR Tipo = 'VR1' OR Tipo = 'CR2' ) ", _
                                                             gMacchinaGUID.ToString)
                    ' Uses the machine GUID from the key. With Guid.Empty the filter compares
                    ' against the all-zero text, which sheets with a null machine do not match.
                    Dim rowsVR As cemfuDataSet.FascicoloTecnicoRow() = CType(dsCEM.FascicoloTecnico.Select(sFilterVR), cemfuDataSet.FascicoloTecnicoRow())

                    If Not rowsVR Is Nothing AndAlso rowsVR.Length > 0 Then

                        For Each rowVR As cemfuDataSet.FascicoloTecnicoRow In rowsVR

                            ' 1) docFTAS
                            Dim rowsAS As cemfuDataSet.docFTASRow() = rowVR.GetdocFTASRows

                            If Not rowsAS Is Nothing AndAlso rowsAS.Length > 0 Then

                                For Each rowAS As cemfuDataSet.docFTASRow In rowsAS

                                    ' Every docFTAS row of these sheets gets the '&'-joined group
                                    ' string, replacing any value it had.
                                    rowAS.GruppoTematico = sbGruppi.ToString

                                Next

                            End If

                            ' 2) docFTVR
                            Dim rowsVR2 As cemfuDataSet.docFTVRRow() = rowVR.GetdocFTVRRows

                            If Not rowsVR2 Is Nothing AndAlso rowsVR2.Length > 0 Then

                                For Each rowVR2 As cemfuDataSet.docFTVRRow In rowsVR2

                                    Dim gMacchinaNorma As Guid = If(rowVR2.IsGUID_NormaNull, Guid.Empty, rowVR2.GUID_Norma)

                                    ' docFTVR rows get the group string only when their GUID_Norma
                                    ' equals one of four GUIDs that BaseApp.Current.GlobalGUID
                                    ' returns for fixed names. Other rows keep their value.
                                    If gMacchinaNorma = BaseApp.Current.GlobalGUID("2006/42/CE") Or _
                                        gMacchinaNorma = BaseApp.Current.GlobalGUID("2006/42/EC") Or _
                                        gMacchinaNorma = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230") Or _
                                        gMacchinaNorma = BaseApp.Current.GlobalGUID("Regulation (EU) 2023/1230") Then
                                        rowVR2.GruppoTematico = sbGruppi.ToString
                                    End If

                                Next

                            End If

                        Next

                    End If

                End If

            End If

            ' True whenever a schema table was found, even when the group pass logged an error or
            ' no sheet row matched.
            boRes = True
        End If

        Return boRes

    End Function

    ''' <summary>
    ''' Repairs the nested-set tree of a machine and returns how many rows were placed, or
    ''' Integer.MinValue when an exception was logged. Pass one indexes the header rows by key, pass
    ''' two places headers whose NodoSX and NodoDX are both 0, and pass three places the machine's
    ''' remaining unplaced rows under the header that matches their Tipo. Rows that already have
    ''' indexes are never moved.
    ''' </summary>
    Public Function OrderFT(ByVal gGUIDMacchina As Guid, ByRef dsCEM As cemfuDataSet) As Integer

        Dim iRes As Integer = 0

        Try

            ' Riempie il dictionary degli header disponibili
            Dim dicHeader As New Dictionary(Of String, cemfuDataSet.FascicoloTecnicoRow)(10)

            ' Walks every row of the table, whatever its machine. Reading Tipo on a deleted row
            ' raises an exception, which the catch turns into Integer.MinValue.
            For Each rwFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow In dsCEM.FascicoloTecnico.Rows

                Dim sTipoFT As String = If(rwFascicoloTecnico.IsTipoNull, String.Empty, rwFascicoloTecnico.Tipo.ToUpperInvariant)

                Select Case sTipoFT
                    Case "FT1", "FT2", "FT3"
                        ' Only the first row of each header kind is kept. FT1, FT2 and FT3 share
                        ' the key "FT", and S10 and S30 share "S10".
                        If Not dicHeader.ContainsKey("FT") Then
                            dicHeader.Add("FT", rwFascicoloTecnico)
                        End If
                    Case "S10", "S30"
                        If Not dicHeader.ContainsKey("S10") Then
                            dicHeader.Add("S10", rwFascicoloTecnico)
                        End If
                    Case "S20", "S40", "S50", "S60"
                        If Not dicHeader.ContainsKey(sTipoFT) Then
                            dicHeader.Add(sTipoFT, rwFascicoloTecnico)
                        End If
                    Case "VR2", "VX2"
                        ' A VR2 or VX2 row is stored once under its Tipo, for the first row only,
                        ' and once under "<guid>.<Tipo>". The second key lets every VR2 and VX2 be
                        ' visited in the next pass.
                        Dim sKey As String = String.Format("{0}.{1}", rwFascicoloTecnico.GUID.ToString, sTipoFT)
                        If Not dicHeader.ContainsKey(sTipoFT) Then
                            dicHeader.Add(sTipoFT, rwFascicoloTecnico)
                        End If
                        If Not dicHeader.ContainsKey(sKey) Then
                            dicHeader.Add(sKey, rwFascicoloTecnico)
                        End If
                End Select

            Next

            ' Appende gli elementi del fascicolo al loro Header di appartenenza
            For Each rwFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow In dicHeader.Values

                ' Null indexes count as 0. Only headers with both indexes at 0 are placed; the
                ' others keep their place.
                Dim iNodoSX As Integer = If(rwFascicoloTecnico.IsNodoSXNull, 0, rwFascicoloTecnico.NodoSX)
                Dim iNodoDX As Integer = If(rwFascicoloTecnico.IsNodoDXNull, 0, rwFascicoloTecnico.NodoDX)
                Dim sTipoFT As String = If(rwFascicoloTecnico.IsTipoNull, String.Empty, rwFascicoloTecnico.Tipo.ToUpperInvariant)

                If iNodoSX = 0 AndAlso iNodoDX = 0 Then

                    Dim rowFTParent As cemfuDataSet.FascicoloTecnicoRow = Nothing

                    Select Case sTipoFT
                        Case "FT1", "FT2", "FT3"
                            ' FT headers take the root slot 1/2 directly, without shifting other
                            ' rows.
                            rwFascicoloTecnico.NodoSX = 1
                            rwFascicoloTecnico.NodoDX = 2
                        Case "S10", "S20", "S30", "S40", "S50", "S60"
                            If Not dicHeader.TryGetValue("FT", rowFTParent) Then
                                rowFTParent = Nothing
                            End If
                        Case "VR2"
                            If Not dicHeader.TryGetValue("S10", rowFTParent) Then
                                rowFTParent = Nothing
                            End If
                        Case "VX2"
                            If Not dicHeader.TryGetValue("S50", rowFTParent) Then
                                rowFTParent = Nothing
                            End If
                    End Select

                    ' The parent's slot is widened and the returned pair is the new child's slot.
                    ' Example: with FT at (1,2), S10 gets (2,3) and FT becomes (1,4).
                    If Not rowFTParent Is Nothing Then

                        ' Aggiorna gli indici del parent
                        Dim tplNodi As Tuple(Of Integer, Integer) = priAppendSingleItemToFTParent(dsCEM, rowFTParent)

                        rwFascicoloTecnico.NodoSX = tplNodi.Item1
                        rwFascicoloTecnico.NodoDX = tplNodi.Item2

                        iRes += 1

                    End If

                End If

            Next

            ' Verifica il resto degli elementi per verificare che siano agganciati all'albero dei FT, in caso contrario li aggancia all'ultimo header della macchina.
            ' In teoria qua dovrebbe ricadere solo tutto ciò che non è riconosciuto nel precedente for
            Dim sFilter As String = String.Format(" ( NodoSX = 0 )  AND ( NodoDX = 0 ) AND ( GUIDP_Macchina = '{0}' ) ", _
                                                  gGUIDMacchina.ToString)
            ' Selects only this machine's rows whose indexes are both 0. Header rows placed in the
            ' pass above now carry non-zero indexes and drop out.
            Dim rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow() = _
                        CType(dsCEM.FascicoloTecnico.Select(sFilter), cemfuDataSet.FascicoloTecnicoRow())

            For Each rwFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow In rowsFascicoloTecnico

                Dim sTipoFT As String = If(rwFascicoloTecnico.IsTipoNull, String.Empty, rwFascicoloTecnico.Tipo.ToUpperInvariant)
                Dim rowFTParent As cemfuDataSet.FascicoloTecnicoRow = Nothing

                Select Case sTipoFT.ToUpper

                    Case "AS1", "AS2", "VR1", "VR2"
                        If Not dicHeader.TryGetValue("S10", rowFTParent) Then
                            rowFTParent = Nothing
                        End If

                    Case "CR2"
                        ' A CR2 sheet goes under the sheet named in its docFTVR GUID_SchemaVR.
                        ' When that is empty, it goes under the first VR2 header, and
                        ' GUID_SchemaVR is set to that header. When neither exists, it falls back
                        ' to S10.
                        Dim rowVR As cemfuDataSet.docFTVRRow = dsCEM.docFTVR.FindByGUID(rwFascicoloTecnico.GUID)
                        If Not rowVR Is Nothing Then
                            Dim gGUIDSchemaVR As Guid = If(rowVR.IsGUID_SchemaVRNull, Guid.Empty, rowVR.GUID_SchemaVR)
                            If gGUIDSchemaVR <> Guid.Empty Then
                                rowFTParent = dsCEM.FascicoloTecnico.FindByGUID(gGUIDSchemaVR)
                            ElseIf Not dicHeader.TryGetValue("VR2", rowFTParent) Then
                                rowFTParent = Nothing
                            Else
                                rowVR.GUID_SchemaVR = rowFTParent.GUID
                            End If
                        End If
                        If rowFTParent Is Nothing Then
                            If Not dicHeader.TryGetValue("S10", rowFTParent) Then
                                rowFTParent = Nothing
                            End If
                        End If

                    Case "DC1", "DC2", "DC3", "DC4", "DF1", "DF2", "DI2", "DF3"
                        If Not dicHeader.TryGetValue("S20", rowFTParent) Then
                            rowFTParent = Nothing
                        End If

                    Case "MC1", "MC2"
                        If Not dicHeader.TryGetValue("S40", rowFTParent) Then
                            rowFTParent = Nothing
                        End If

                    Case "AX1", "AX2", "VX1", "VX2", "CK1"
                        If Not dicHeader.TryGetValue("S50", rowFTParent) Then
                            rowFTParent = Nothing
                        End If

                    Case "CKL"
                        If Not dicHeader.TryGetValue("S60", rowFTParent) Then
                            rowFTParent = Nothing
                        End If

                    Case "LM2"
                        If Not dicHeader.TryGetValue("FT", rowFTParent) Then
                            rowFTParent = Nothing
                        End If

                End Select

                ' Any row still without a parent, including unknown Tipo values, is placed under
                ' the FT header. Without an FT header the row stays at 0/0 and is not counted.
                If rowFTParent Is Nothing AndAlso Not dicHeader.TryGetValue("FT", rowFTParent) Then
                    rowFTParent = Nothing
                End If

                If Not rowFTParent Is Nothing Then

                    ' Aggiorna gli indici del parent
                    Dim tplNodi As Tuple(Of Integer, Integer) = priAppendSingleItemToFTParent(dsCEM, rowFTParent)

                    rwFascicoloTecnico.NodoSX = tplNodi.Item1
                    rwFascicoloTecnico.NodoDX = tplNodi.Item2

                    iRes += 1

                End If

            Next

        Catch ex As Exception

            ' Rows changed before the exception keep their new indexes; only the count is lost.
            iRes = Integer.MinValue
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return iRes

    End Function

#End Region

#Region " Funzioni di gestione della visibilità delle schede "

    ''' <summary>
    ''' Hides the selected rows, since boIsVisible defaults to False.
    ''' </summary>
    Private Function priShowHideFT(ByVal tableSource As cemfuDataSet.FascicoloTecnicoDataTable, _
                                   ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                   ByVal sTipoFT As String) As cemfuDataSet.FascicoloTecnicoRow
        Return priShowHideFT(tableSource, command, sTipoFT, False)
    End Function

    ''' <summary>
    ''' Selects the machine's rows of a Tipo group, then hands them to the row overload, which sets
    ''' Stato and returns the first row. KeyValue must be Nothing or a Guid. Nothing selects rows
    ''' with no machine.
    ''' </summary>
    Private Function priShowHideFT(ByVal tableSource As cemfuDataSet.FascicoloTecnicoDataTable, _
                                   ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                   ByVal sTipoFT As String, ByVal boIsVisible As Boolean) As cemfuDataSet.FascicoloTecnicoRow
        If tableSource Is Nothing Then
            Throw New ArgumentNullException("tableSource")
        End If

        Dim gMacchinaGUID As Guid = If(command.KeyValue Is Nothing, Guid.Empty, CType(command.KeyValue, Guid))

        Dim sbFilter As New StringBuilder(1024)
        If gMacchinaGUID = Guid.Empty Then
            sbFilter.Append(" GUIDP_Macchina IS NULL ")
        Else
            sbFilter.AppendFormat(" GUIDP_Macchina = '{0}' ", gMacchinaGUID.ToString)
        End If

        ' The codes are groups. "MC" covers MC1, MC2 and the S40 header, "DF" covers three DF
        ' types, and "S10" also covers the renamed S30. A code not listed adds no Tipo condition,
        ' so every sheet of the machine is selected.
        Select Case sTipoFT.ToUpperInvariant
            Case "MC"
                sbFilter.Append(" AND ( Tipo = 'MC1' OR Tipo = 'MC2' OR Tipo = 'S40' ) ")
            Case "DF"
                sbFilter.Append(" AND ( Tipo = 'DF1' OR Tipo = 'DF2' OR Tipo = 'DF3' ) ")
            Case "DC"
                sbFilter.Append(" AND ( Tipo = 'DC1' OR Tipo = 'DC2' OR Tipo = 'DC3' OR Tipo = 'DC4' ) ")
            Case "AX"
                sbFilter.Append(" AND ( Tipo = 'S50' ) ")
            Case "CKL"
                sbFilter.Append(" AND ( Tipo = 'S60' ) ")
            Case "N01"
                sbFilter.Append(" AND ( Tipo = 'N01' ) ")
            Case "N02"
                sbFilter.Append(" AND ( Tipo = 'N02' ) ")
            Case "S10"
                sbFilter.Append(" AND (( Tipo = 'S10' ) OR ( Tipo = 'S30' )) ")
            Case "LM2"
                sbFilter.Append(" AND ( Tipo = 'LM2' ) ")
        End Select

        Dim rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow() = _
            CType(tableSource.Select(sbFilter.ToString), cemfuDataSet.FascicoloTecnicoRow())

        ' DataTable.Select returns an empty array when nothing matches. The row overload then
        ' returns Nothing, which CreateDefaultFT reads as "not found".
        If rowsFascicoloTecnico Is Nothing Then
            Return Nothing
        Else
            ' The Tipo filtering is already done by the expression. An empty code makes the row
            ' overload accept every selected row; for example, the "S10" group would otherwise
            ' miss S30 rows.
            sTipoFT = String.Empty
            Return priShowHideFT(rowsFascicoloTecnico, command, sTipoFT, boIsVisible)
        End If

    End Function

    Private Function priShowHideFT(ByVal rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow(), _
                                   ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                   ByVal sTipoFT As String) As cemfuDataSet.FascicoloTecnicoRow
        Return priShowHideFT(rowsFascicoloTecnico, command, sTipoFT, False)
    End Function

    ''' <summary>
    ''' Sets Stato on the given rows and returns the first one whose Tipo matches, or Nothing. An
    ''' empty sTipoFT matches every row. Otherwise it is compared with the upper-cased Tipo, so
    ''' callers pass codes in upper case.
    ''' </summary>
    Private Function priShowHideFT(ByVal rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow(), _
                                  ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                  ByVal sTipoFT As String, ByVal boIsVisible As Boolean) As cemfuDataSet.FascicoloTecnicoRow

        Dim rowRes As cemfuDataSet.FascicoloTecnicoRow = Nothing

        If rowsFascicoloTecnico Is Nothing Then
            Throw New ArgumentNullException("rowsFascicoloTecnico")
        End If

        Try

            For Each rowFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow In rowsFascicoloTecnico

                Dim sTipoFTCur As String = If(rowFascicoloTecnico.IsTipoNull, String.Empty, rowFascicoloTecnico.Tipo.ToUpperInvariant)
                Dim sStatoFTCur As String = If(rowFascicoloTecnico.IsStatoNull, String.Empty, rowFascicoloTecnico.Stato.ToUpperInvariant)

                If String.IsNullOrEmpty(sTipoFT) OrElse sTipoFTCur = sTipoFT Then

                    If rowRes Is Nothing Then
                        rowRes = rowFascicoloTecnico
                    End If

                    ' Showing turns HID into CRE and leaves any other state alone. Hiding turns
                    ' any state other than HID into HID.
                    If sStatoFTCur = "HID" AndAlso boIsVisible Then
                        rowFascicoloTecnico.Stato = "CRE"
                    ElseIf sStatoFTCur <> "HID" AndAlso Not boIsVisible Then
                        rowFascicoloTecnico.Stato = "HID"
                    End If

                End If

            Next

        Catch ex As Exception
            ' A failure is logged and Nothing is returned. Rows changed before the failure keep
            ' their new Stato.
            rowRes = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return rowRes

    End Function

    Private Function priCreateSingleFT(ByVal dsCEM As cemfuDataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, ByVal sTipoFT As String) As cemfuDataSet.FascicoloTecnicoRow
        ' Passing Nothing makes the main overload look up existing sheets of that Tipo for the
        ' key's machine itself.
        Return priCreateSingleFT(dsCEM, command, Nothing, sTipoFT)
    End Function

    ''' <summary>
    ''' Reuses or creates one sheet of a Tipo and then makes sure its detail row exists. When rows
    ''' are passed in, only those are searched for reuse. A reused row is made visible but does not
    ''' receive the CI, Titolo or parent values from Configuration.
    ''' </summary>
    Private Function priCreateSingleFT(ByVal dsCEM As cemfuDataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                       ByVal rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow(), ByVal sTipoFT As String) As cemfuDataSet.FascicoloTecnicoRow

        Dim rowRes As cemfuDataSet.FascicoloTecnicoRow = Nothing

        ' 0) Legge la lista dei FT per la macchina
        If rowsFascicoloTecnico Is Nothing Then

            Dim gMacchinaGUID As Guid = If(command.KeyValue Is Nothing, Guid.Empty, CType(command.KeyValue, Guid))
            Dim sFilterFT As String = If(gMacchinaGUID = Guid.Empty, _
                                        String.Format(" Tipo = '{0}' AND GUIDP_Macchina IS NULL ", sTipoFT), _
                                        String.Format(" Tipo = '{0}' AND GUIDP_Macchina = '{1}' ", sTipoFT, gMacchinaGUID.ToString))

            ' The key must be Nothing or a Guid; a missing key searches among the sheets with no
            ' machine.
            rowsFascicoloTecnico = CType(dsCEM.FascicoloTecnico.Select(sFilterFT), cemfuDataSet.FascicoloTecnicoRow())

        End If

        ' 1) I vari FT come Dummy con lo stato a nascosto
        If Not rowsFascicoloTecnico Is Nothing AndAlso rowsFascicoloTecnico.Length > 0 AndAlso _
            Not String.IsNullOrEmpty(sTipoFT) AndAlso sTipoFT <> "USR" Then
            ' Reuse applies only to a non-empty Tipo other than USR. USR sheets are always created
            ' new.
            rowRes = priShowHideFT(rowsFascicoloTecnico, command, sTipoFT, True)
        End If

        ' 2) Non esiste, quindi crea una nuova riga.
        If rowRes Is Nothing Then

            ' The new sheet gets a fresh GUID, which priCreateSingleFTExtended also uses as the
            ' key of its detail row.
            Dim gFascicoloGUID As Guid = Guid.NewGuid
            Dim gMacchinaGUID As Guid = If(command.KeyValue Is Nothing, Guid.Empty, CType(command.KeyValue, Guid))

            ' These values are set by the caller just before the call, as CreateDefaultFT does. A
            ' key left at Nothing leaves the matching column null.
            Dim objCI As Object = command.LoadParameters(String.Empty).Configuration("CI")
            Dim objTitolo As Object = command.LoadParameters(String.Empty).Configuration("Titolo")
            Dim objDS As Object = command.LoadParameters(String.Empty).Configuration("DS")
            Dim objGUIDP_FT As Object = command.LoadParameters(String.Empty).Configuration("GUIDP_FT")

            ' 2.1 ) Crea il FT
            rowRes = CType(dsCEM.FascicoloTecnico.NewRow, cemfuDataSet.FascicoloTecnicoRow)

            ' GUID
            rowRes.GUID = gFascicoloGUID

            ' GUIDP_Macchina
            If gMacchinaGUID <> Guid.Empty Then
                rowRes.GUIDP_Macchina = gMacchinaGUID
            Else
                rowRes.SetGUIDP_MacchinaNull()
            End If

            ' Tipo
            If Not String.IsNullOrEmpty(sTipoFT) Then
                rowRes.Tipo = sTipoFT
            Else
                rowRes.SetTipoNull()
            End If

            ' CI
            If Not objCI Is Nothing Then
                rowRes.CI = objCI.ToString
            Else
                rowRes.SetCINull()
            End If

            ' NodoSX e NodoDX
            If objGUIDP_FT Is Nothing Then
                ' With no parent the sheet takes the root slot 1/2, and no other row is shifted.
                rowRes.NodoSX = 1
                rowRes.NodoDX = 2
            Else
                ' GUIDP_FT must hold a Guid. When that GUID is not found in the table,
                ' priAppendSingleItemToFTParent returns the root slot 1/2. The new row is not yet
                ' in the table, so the shift does not move it.
                Dim tplNodi As Tuple(Of Integer, Integer) = priAppendSingleItemToFTParent(dsCEM, CType(objGUIDP_FT, Guid))
                rowRes.NodoSX = tplNodi.Item1
                rowRes.NodoDX = tplNodi.Item2
            End If

            ' Stato
            rowRes.Stato = "CRE"

            ' Revisione
            rowRes.Revisione = "00"

            ' Titolo
            If Not objTitolo Is Nothing Then
                rowRes.Titolo = objTitolo.ToString
            Else
                rowRes.SetTitoloNull()
            End If

            ' DS
            If Not objDS Is Nothing Then
                rowRes.DS = objDS.ToString
            Else
                rowRes.SetDSNull()
            End If

            'Locale
            rowRes.Localizzazione = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)
#Disable Warning BC42016
            ' Adding the row leaves it in the Added state, so Update's insert pass writes it.
            dsCEM.FascicoloTecnico.AddFascicoloTecnicoRow(rowRes)
#Enable Warning BC42016

        End If

        ' 3) Nel caso in cui sia una scheda diagnostica crearla nella collezione adeguata in modo
        ' che venga gestita.
        If Not rowRes Is Nothing Then
            ' Runs for reused and new sheets alike. An existing detail row is kept and not
            ' replaced.
            priCreateSingleFTExtended(dsCEM, command, rowRes, sTipoFT)
        End If

        Return rowRes

    End Function

    ''' <summary>
    ''' Creates the detail row for a sheet when none exists: docFTVR for the VR/AS/AX/CK types,
    ''' docFTDC, docFTDF, docFTMC or docFTLM for the others. Each detail row shares the sheet's
    ''' GUID. Returns that row, or Nothing for other types, USR, or a sheet with no machine.
    ''' </summary>
    Private Function priCreateSingleFTExtended(ByVal dsCEM As cemfuDataSet, _
                                               ByVal command As Jallavik.DataObjects.Library.DataObjectCommand, _
                                               ByVal rowFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow, _
                                               ByVal sTipoFT As String) As DataRow

        Dim rowResult As DataRow = Nothing
        ' The machine comes through the sheet's relation, so it must already be in dsCEM.Macchina.
        ' When it is not, no detail row is made.
        Dim rowMacchina As cemfuDataSet.MacchinaRow = If(rowFascicoloTecnico.IsGUIDP_MacchinaNull, Nothing, rowFascicoloTecnico.MacchinaRow)

        ' Crea le schede VR e CK se richiesto
        If Not rowMacchina Is Nothing AndAlso Not String.IsNullOrEmpty(sTipoFT) AndAlso sTipoFT <> "USR" Then

            ' Legge la direttiva associata. Siccome all'inizio non è impostata allora bisogna prenderla dalla GUID globale di Default.
            Dim gDirettiva As Guid = If(rowMacchina Is Nothing OrElse rowMacchina.IsGUIDDirettivaNull, _
                                        BaseApp.Current.GlobalGUID("Direttiva"), _
                                        rowMacchina.GUIDDirettiva)

            ' Se possibile crea la Scheda di Analisi del Rischio associata
            Select Case sTipoFT.ToUpperInvariant

                Case "VR1", "VR2", "CR2", "VX1", "VX2", "CK1", "AS2", "AX1", "AX2", "CKL"

                    Dim rowVerifica As cemfuDataSet.docFTVRRow = dsCEM.docFTVR.FindByGUID(rowFascicoloTecnico.GUID)
                    Dim objGruppoTematico As Object = Nothing
                    Dim objCR2Parent As Object = Nothing

                    If rowVerifica Is Nothing Then

                        ' Legge GruppoTematico impostato dalla CreateDefaultFT
                        objGruppoTematico = command.LoadParameters(String.Empty).Configuration("GruppoTematico")

                        ' Crea la verifica del rischio
                        rowVerifica = DirectCast(dsCEM.docFTVR.NewdocFTVRRow, cemfuDataSet.docFTVRRow)
                        rowVerifica.GUID = rowFascicoloTecnico.GUID
                        If gDirettiva = Guid.Empty Then
                            rowVerifica.SetGUID_NormaNull()
                        Else
                            rowVerifica.GUID_Norma = gDirettiva
                        End If
                        rowVerifica.SetGUID_norPericoloNull()
                        ' A CR2 row points its GUID_SchemaVR to the parent in GUIDP_FT, which is
                        ' the VR2 sheet. Other types take the machine's schema, or a fixed GUID
                        ' written in the code when the machine has none.
                        If sTipoFT = "CR2" Then
                            objCR2Parent = command.LoadParameters(String.Empty).Configuration("GUIDP_FT")
                            If Not objCR2Parent Is Nothing Then
                                rowVerifica.GUID_SchemaVR = CType(objCR2Parent, Guid)
                            Else
                                rowVerifica.SetGUID_SchemaVRNull()
                            End If
                        ElseIf Not rowMacchina.IsGUID_SchemaVRNull Then
                            rowVerifica.GUID_SchemaVR = rowMacchina.GUID_SchemaVR
                        Else
                            rowVerifica.GUID_SchemaVR = New Guid("e0bfb465-461a-43ef-ba58-8bd838cdc10e")
                        End If
                        ' Now is local time, and the end date, signature and role start out null.
                        rowVerifica.dtDoc = Now
                        rowVerifica.SetdtFineNull()
                        rowVerifica.SetFirmaNull()
                        rowVerifica.SetMansioneNull()
                        If objGruppoTematico Is Nothing Then
                            rowVerifica.SetGruppoTematicoNull()
                        Else
                            rowVerifica.GruppoTematico = objGruppoTematico.ToString
                        End If
                        dsCEM.docFTVR.AdddocFTVRRow(rowVerifica)

                        ' Non-CR2 rows are then passed to docFTVR's "CreateDefaultVR" command,
                        ' keyed by the new row's GUID. This happens only for rows created here.
                        If sTipoFT <> "CR2" Then

                            Dim doVR As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVR")
                            Using cmdPer As New DataObjectCommand("CreateDefaultVR", rowVerifica.GUID, {"docFTVR"})
                                doVR.Execute(dsCEM, cmdPer)
                            End Using

                        End If

                    End If

                    rowResult = rowVerifica

                Case "DC1", "DC2", "DC3", "DC4"

                    ' Crea le dichiarazioni di conformità
                    Dim rowBX As cemfuDataSet.docFTDCRow = dsCEM.docFTDC.FindByGUID(rowFascicoloTecnico.GUID)

                    If rowBX Is Nothing Then

                        rowBX = dsCEM.docFTDC.NewdocFTDCRow
                        rowBX.GUID = rowFascicoloTecnico.GUID
                        If gDirettiva = Guid.Empty Then
                            rowBX.SetGUID_NormaNull()
                        Else
                            rowBX.GUID_Norma = gDirettiva
                        End If
                        rowBX.dtDoc = Now

                        ' Copia i dati della macchina
                        If Not rowMacchina Is Nothing Then

                            ' Commercial name, serial and use are copied from the machine only
                            ' where the detail field is null and the machine has a value. DF and
                            ' MC below copy the same three fields.
                            If rowBX.IsDenoCommercialeNull() And Not rowMacchina.IsDenoCommercialeNull() Then
                                rowBX.DenoCommerciale = rowMacchina.DenoCommerciale
                            End If
                            If rowBX.IsMatricolaNull() And Not rowMacchina.IsMatricolaNull() Then
                                rowBX.Matricola = rowMacchina.Matricola
                            End If
                            If rowBX.IsUsoNull() And Not rowMacchina.IsUsoNull() Then
                                rowBX.Uso = rowMacchina.Uso
                            End If

                        End If
                        dsCEM.docFTDC.AdddocFTDCRow(rowBX)

                    End If

                    rowResult = rowBX

                Case "DF1", "DF2", "DI2", "DF3"

                    ' Crea le dichiarazioni del fabbricante
                    Dim rowBX As cemfuDataSet.docFTDFRow = dsCEM.docFTDF.FindByGUID(rowFascicoloTecnico.GUID)

                    If rowBX Is Nothing Then

                        rowBX = dsCEM.docFTDF.NewdocFTDFRow
                        rowBX.GUID = rowFascicoloTecnico.GUID
                        If gDirettiva = Guid.Empty Then
                            rowBX.SetGUID_NormaNull()
                        Else
                            rowBX.GUID_Norma = gDirettiva
                        End If
                        rowBX.dtDoc = Now

                        ' Copia i dati della macchina
                        If Not rowMacchina Is Nothing Then

                            If rowBX.IsDenoCommercialeNull() And Not rowMacchina.IsDenoCommercialeNull() Then
                                rowBX.DenoCommerciale = rowMacchina.DenoCommerciale
                            End If

                            If rowBX.IsMatricolaNull() And Not rowMacchina.IsMatricolaNull() Then
                                rowBX.Matricola = rowMacchina.Matricola
                            End If

                            If rowBX.IsUsoNull() And Not rowMacchina.IsUsoNull() Then
                                rowBX.Uso = rowMacchina.Uso
                            End If

                        End If

                        dsCEM.docFTDF.AdddocFTDFRow(rowBX)

                    End If

                    rowResult = rowBX

                Case "MC1", "MC2"

                    ' Crea la marcatura CE
                    Dim rowBX As cemfuDataSet.docFTMCRow = dsCEM.docFTMC.FindByGUID(rowFascicoloTecnico.GUID)

                    If rowBX Is Nothing Then

                        rowBX = dsCEM.docFTMC.NewdocFTMCRow
                        rowBX.GUID = rowFascicoloTecnico.GUID
                        If gDirettiva = Guid.Empty Then
                            rowBX.SetGUID_NormaNull()
                        Else
                            rowBX.GUID_Norma = gDirettiva
                        End If
                        rowBX.dtDoc = Now

                        ' Copia i dati della macchina
                        If Not rowMacchina Is Nothing Then

                            If rowBX.IsDenoCommercialeNull() And Not rowMacchina.IsDenoCommercialeNull() Then
                                rowBX.DenoCommerciale = rowMacchina.DenoCommerciale
                            End If

                            If rowBX.IsMatricolaNull() And Not rowMacchina.IsMatricolaNull() Then
                                rowBX.Matricola = rowMacchina.Matricola
                            End If

                            If rowBX.IsUsoNull() And Not rowMacchina.IsUsoNull() Then
                                rowBX.Uso = rowMacchina.Uso
                            End If

                        End If
                        dsCEM.docFTMC.AdddocFTMCRow(rowBX)

                    End If

                    rowResult = rowBX

                Case "LM2"

                    ' Crea i limiti della macchina
                    Dim rowBX As cemfuDataSet.docFTLMRow = dsCEM.docFTLM.FindByGUID(rowFascicoloTecnico.GUID)

                    If rowBX Is Nothing Then

                        ' The limits row copies no machine fields, only its GUID, Norma and date.
                        rowBX = dsCEM.docFTLM.NewdocFTLMRow
                        rowBX.GUID = rowFascicoloTecnico.GUID
                        If gDirettiva = Guid.Empty Then
                            rowBX.SetGUID_NormaNull()
                        Else
                            rowBX.GUID_Norma = gDirettiva
                        End If
                        rowBX.dtDoc = Now
                        dsCEM.docFTLM.AdddocFTLMRow(rowBX)

                    End If

                    rowResult = rowBX

            End Select

        End If

        Return rowResult

    End Function

    ''' <summary>
    ''' Looks up the parent by GUID. A GUID not found in the table yields the root slot 1/2.
    ''' </summary>
    Private Function priAppendSingleItemToFTParent(ByRef dsCEM As cemfuDataSet, _
                                                   ByVal gGUIDFTParent As Guid) As Tuple(Of Integer, Integer)

        Return priAppendSingleItemToFTParent(dsCEM, dsCEM.FascicoloTecnico.FindByGUID(gGUIDFTParent))

    End Function

    ''' <summary>
    ''' Opens a slot for a new child just inside the parent's right edge and returns it; the caller
    ''' must store it on the child. Example: parent (1,4) with child (2,3). The new child gets
    ''' (4,5), and every row with NodoDX &gt;= 4 or NodoSX &gt; 4 of the same machine moves by 2, so
    ''' the parent becomes (1,6). A null parent gives 1/2 and shifts nothing.
    ''' </summary>
    Private Function priAppendSingleItemToFTParent(ByRef dsCEM As cemfuDataSet, _
                                                   ByVal rowFTParent As cemfuDataSet.FascicoloTecnicoRow) As Tuple(Of Integer, Integer)

        Dim iNodoSX As Integer = 0
        Dim iNodoDX As Integer = 0

        If Not rowFTParent Is Nothing Then

            ' 1) Crea lo spazio per il nuovo nodo che viene aggiunto appena prima della struttura parente, mentre
            '    tutto ciò che viene dopo in termini di indice, slitta.
            Const rowsFTFilter As String = " NodoDX >= {0} {1} "
            Const rowsFTMoreFilter As String = " NodoSX > {0} {1} "

            ' Aggiunge anche il filtro per GUIDP_Macchina per ridurre il set dati ed effettuare modifiche solo su
            ' parent sicuramente appartenenti alla stessa macchina (meglio in questo caso avere un'esclusione
            ' che un'inclusione).
            Dim sFilterMacchina As String = String.Format(" AND ( GUIDP_Macchina = '{0}' )", rowFTParent.GUIDP_Macchina)
            ' The new child starts at the parent's current NodoDX, so it becomes the parent's last
            ' child.
            Dim iFascicoloSX As Integer = rowFTParent.NodoDX
            Dim iFascicoloDX As Integer = iFascicoloSX + 1
            Dim sFTFilter As String = String.Format(rowsFTFilter, iFascicoloSX, sFilterMacchina)

            Dim rowsFascicoloTecnico As cemfuDataSet.FascicoloTecnicoRow() = _
                CType(dsCEM.FascicoloTecnico.Select(sFTFilter), cemfuDataSet.FascicoloTecnicoRow())

            If Not rowsFascicoloTecnico Is Nothing AndAlso rowsFascicoloTecnico.Length > 0 Then
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In rowsFascicoloTecnico
                    ' Every row of this machine with NodoDX at or after the slot moves its right
                    ' edge by 2. This includes the parent and its ancestors, which then enclose
                    ' the new child.
                    rowFT.NodoDX = rowFT.NodoDX + 2
                Next
            End If

            sFTFilter = String.Format(rowsFTMoreFilter, iFascicoloSX, sFilterMacchina)
            rowsFascicoloTecnico = CType(dsCEM.FascicoloTecnico.Select(sFTFilter), cemfuDataSet.FascicoloTecnicoRow())
            If Not rowsFascicoloTecnico Is Nothing AndAlso rowsFascicoloTecnico.Length > 0 Then
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In rowsFascicoloTecnico
                    ' Rows that start after the slot move their left edge by 2 as well, keeping
                    ' later siblings' ranges intact.
                    rowFT.NodoSX = rowFT.NodoSX + 2
                Next
            End If

            ' Assegna gli indici per il solo elemento parent
            iNodoSX = iFascicoloSX
            iNodoDX = iFascicoloDX

        Else

            ' Utilizza gli indici del ROOT 
            iNodoSX = 1
            iNodoDX = 2

        End If

        Return New Tuple(Of Integer, Integer)(iNodoSX, iNodoDX)

    End Function

#End Region

#Region " Funzioni di costruzione delle tabelle degli indici "

    ''' <summary>
    ''' Lists the sheets to export into a clIndexDataset. Each sheet is given a new GUID, the
    ''' old-to-new mapping is recorded, and the ';'-joined list of old GUIDs is stored under
    ''' "FascicoloTecnico". The requested detail data objects are then run with the same index, and
    ''' delete commands for the listed sheets are added. The sheets are chosen by key: a subtree, an
    ''' explicit list, or the indexed machines.
    ''' </summary>
    Public Function FillIndex(ByVal ds As System.Data.DataSet, ByVal command As Jallavik.DataObjects.Library.DataObjectCommand) As clIndexDataset

        ' Riempie un Dataset contenente la lista di tutte le schede di sicurezza e/o requisiti
        ' con le informazioni per poterli gestire fino alla fine

        Dim sGUIDList As String = String.Empty
        Dim gGUID As Guid = Guid.Empty

        ' A boxed Guid selects one sheet's subtree. Text with ';' is a list of sheet GUIDs. Text
        ' without ';' is parsed as one GUID, and non-GUID text throws FormatException.
        If Not command.KeyValue Is Nothing Then
            If TypeOf (command.KeyValue) Is Guid Then
                gGUID = DirectCast(command.KeyValue, Guid)
            Else
                sGUIDList = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(sGUIDList) AndAlso Not sGUIDList.Contains(";") Then
                    gGUID = New Guid(sGUIDList)
                    sGUIDList = String.Empty
                End If
            End If
        End If

        ' An index passed in ReturnValue is extended, so one index can gather the machines and
        ' then their sheets.
        Dim dicIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)

        If dicIndex Is Nothing Then

            dicIndex = New clIndexDataset

        End If

        ' Costruisce la select della CI
        Dim sbSQL As New StringBuilder("SELECT GUID, GUIDP_Macchina, NodoSX, NodoDX")
        Dim sbFrom As New StringBuilder(" FROM FascicoloTecnico")
        Dim sSort As String = String.Empty
        Dim boFillRes As Boolean = False
        Dim sSplitList As String = Nothing


        If Not String.IsNullOrEmpty(sGUIDList) Then


            ' The list is sent as the @GUIDList parameter to dbo.F_Split with ';' as separator,
            ' not inlined in the text.
            sbFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@GUIDList, ';') ) ")
            sSplitList = sGUIDList
            boFillRes = True

        ElseIf gGUID = Guid.Empty Then

            ' Il chiamante vuole tutte le macchine esportate.
            Dim sParentList As Object = dicIndex("Macchina")

            ' With no key, the sheets of every machine listed in the index under "Macchina" are
            ' read, sorted by machine and NodoSX.
            If Not String.IsNullOrEmpty(sParentList) Then

                sbFrom.Append(" WHERE GUIDP_Macchina IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@GUIDList, ';') ) ")
                sSplitList = sParentList.ToString
                sSort = " ORDER BY GUIDP_Macchina ASC, NodoSX ASC "
                boFillRes = True

            Else

                ' Without a machine list, only the sheets of the last machine added to the index
                ' are read.
                sbFrom.AppendFormat(" WHERE GUIDP_Macchina = '{0}' ", dicIndex.GetLastItemGUID("Macchina").ToString)
                sSort = " ORDER BY NodoSX "
                boFillRes = True
            End If

        Else

            ' Effettua una select con i nodi compresi tra definiti per il gGUID e lo visualizza
            sbFrom.AppendFormat(" WHERE GUID = '{0}' OR ", gGUID.ToString)
            ' The sheet itself plus every row strictly inside its NodoSX..NodoDX range for the
            ' same machine. Example: a sheet at (2,7) also brings the rows at (3,4) and (5,6).
            sbFrom.AppendFormat(" ( NodoSX > (SELECT NodoSX FROM FascicoloTecnico WHERE GUID = '{0}') AND ", gGUID.ToString)
            sbFrom.AppendFormat("   NodoDX < (SELECT NodoDX FROM FascicoloTecnico WHERE GUID = '{0}') AND ", gGUID.ToString)
            sbFrom.AppendFormat("   GUIDP_Macchina = (SELECT GUIDP_Macchina FROM FascicoloTecnico WHERE GUID = '{0}') ) ", gGUID.ToString)
            sSort = " ORDER BY NodoSX "
            boFillRes = True
        End If

        ' sbFrom is never Nothing here, so the SQL always consists of the select, the from clause
        ' and any sort.
        If sbFrom IsNot Nothing Then
            sbSQL.Append(sbFrom.ToString)
            If Not String.IsNullOrEmpty(sSort) Then
                sbSQL.Append(sSort)
            End If
        End If

        ' Progress is logged as 0 before the query and as 1 after it.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("documenti")), 0)

        Dim sbGUIDS As StringBuilder = Nothing

        Using cnt As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doFascicoloTecnico.FillIndex").ConnectionString)

            cnt.Open()

            Using cmd As New SqlCommand(sbSQL.ToString, cnt)

                If sSplitList IsNot Nothing Then
                    ' Only the list cases set sSplitList. The other cases carry their GUID inline
                    ' in the text and need no parameter.
                    cmd.Parameters.AddWithValue("@GUIDList", sSplitList)
                End If

                Dim drd As SqlDataReader = cmd.ExecuteReader

                Do While drd.Read

                    Dim gGUIDFT As Guid = CType(drd("GUID"), Guid)
                    Dim gGUIDNewFT As Guid = Guid.NewGuid
                    ' A null machine becomes Guid.Empty, and the new machine GUID then stays Empty
                    ' as well.
                    Dim gGUIDMacchina As Guid = CType(BaseApp.NotNull(Of Object)(drd("GUIDP_Macchina"), Guid.Empty), Guid)
                    ' The machine's new GUID comes from the index, so the machine must have been
                    ' indexed before its sheets.
                    Dim gGUIDNewMacchina As Guid = If(gGUIDMacchina = Guid.Empty, Guid.Empty, dicIndex.FindReplaceGUID(gGUIDMacchina))

                    dicIndex.AddIndexRow(gGUIDFT, _
                                         gGUIDMacchina, _
                                         CType(drd("NodoSX"), Integer), _
                                         CType(drd("NodoDX"), Integer), _
                                         gGUIDNewFT, _
                                         gGUIDNewMacchina, _
                                         "GUIDP_Macchina", _
                                         "FascicoloTecnico")

                    ' The old-to-new pair is kept in the index so that the detail tables indexed
                    ' next can map their references to the sheet.
                    dicIndex.AppendReplaceGUID(gGUIDFT, gGUIDNewFT)

                    ' Accoda tutto anche nella stringa lista
                    If sbGUIDS Is Nothing Then
                        ' Builds "g1;g2;g3" with no trailing separator. The list holds the old
                        ' GUIDs as read.
                        sbGUIDS = New StringBuilder(1024)
                    Else
                        sbGUIDS.Append(";")
                    End If
                    sbGUIDS.Append(gGUIDFT.ToString)

                Loop

                drd.Close()

            End Using

            cnt.Close()

        End Using

        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("documenti")), 1)

        ' Salva le info di avanzamento...
        command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("documenti")), 1)

        If Not sbGUIDS Is Nothing Then
            ' Salva la lista di tutte le schede
            ' Questa determina le RTF da esportare ed importare tutte le volte che si trasferisce una macchina in
            ' modo differente
            Dim sLISTFT As String = sbGUIDS.ToString
            ' This list is what the detail data objects and the delete commands below work from.
            dicIndex("FascicoloTecnico") = sLISTFT

            ' Richiama tutte le altre tabelle dati del Fascicolo Tecnico che necessitano di indici
            If command.ChildTables.Contains("docFTAS") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTAS")

                If Not dobjdoManager Is Nothing Then

                    ' Each detail data object gets its own "FillIndex" copy of the command with
                    ' the same Progress, and the shared index is placed in ReturnValue.
                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            If command.ChildTables.Contains("docFTVR") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTVR")

                If Not dobjdoManager Is Nothing Then

                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            If command.ChildTables.Contains("docFTEsterno") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTEsterno")

                If Not dobjdoManager Is Nothing Then

                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            If command.ChildTables.Contains("docFTDC") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTDC")

                If Not dobjdoManager Is Nothing Then

                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            If command.ChildTables.Contains("docFTDF") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTDF")

                If Not dobjdoManager Is Nothing Then

                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            If command.ChildTables.Contains("docFTMC") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTMC")

                If Not dobjdoManager Is Nothing Then

                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            If command.ChildTables.Contains("docFTLM") Then

                Dim dobjdoManager As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("docFTLM")

                If Not dobjdoManager Is Nothing Then

                    Dim cmdInner As DataObjectCommand = command.GetCopy("FillIndex", command.Progress, Nothing)
                    cmdInner.ReturnValue = dicIndex
                    dobjdoManager.Execute(ds, cmdInner)

                End If

            End If

            ' Se ha caricato un subset di dati allora bisogna cancellare gli oggetti da importare
            If boFillRes Then

                ' Every branch that picks sheets sets boFillRes, so these deletes are added
                ' whenever at least one sheet was read. Each one inlines the ';'-joined GUID list
                ' into the SQL text.
                dicIndex.AppendDeleteCommand( _
                    String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "FascicoloTecnico", "GUID", sLISTFT, ";"), _
                    BaseApp.GetString("documenti"))

                ' The relRTFAllegato and Statistiche deletes pass the two largest Integer values
                ' as their first argument; the sheet delete above passes none.
                dicIndex.AppendDeleteCommand( _
                    Integer.MaxValue - 1, _
                    String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sLISTFT, ";"), _
                    String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("documenti")))


                dicIndex.AppendDeleteCommand( _
                    Integer.MaxValue, _
                    String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sLISTFT, ";"), _
                    String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("documenti")))

            End If

        End If

        ' Returns the same index instance that came in through ReturnValue, or the new one.
        Return dicIndex


    End Function

#End Region

End Class
