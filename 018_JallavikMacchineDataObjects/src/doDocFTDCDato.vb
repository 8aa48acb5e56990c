Imports System.Data.SqlClient
Imports System.Text
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.Constants
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Models
Imports Jallavik.Macchine.Datasets.cemfuDataSet

''' <summary>
''' Data object for the docFTDCDato table, registered for the "cemfu.sqlclient" provider.
''' Besides Fill and Update, Execute offers the FillIndex, ToView and FromView commands.
''' </summary>
<DataObject("cemfu.sqlclient", "docFTDCDato")>
Public Class doDocFTDCDato
    Implements IDataObject(Of DataSet)

#Region "Fields"

    ' Confanioni del DO
    Private m_companions As New List(Of IDataObjectCompanion)
    Private fFactoryParent As DataObjectFactory = Nothing

    ' Cache delle proprietà
    Private sDataObjectTable As String

#End Region

    ''' <summary>
    ''' Operazioni ed elaborazioni prima della lettura dei dati
    ''' </summary>
    ''' <param name="command"></param>
    ''' <remarks></remarks>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

        ' The custom code needs a cemfuDataSet. Any other DataSet type gives Nothing here.
        Dim cds As cemfuDataSet = TryCast(ds, cemfuDataSet)
        Dim cmd As String = String.Empty
        Dim pID As Guid = Guid.Empty

        If DataObjectHelper.BeforeFill(Me, cds, command) Then

#Region "Custom Code"

            ' Lettura in base al tipo di chiave passato
            If command.KeyValue IsNot Nothing Then
                If TypeOf command.KeyValue Is Guid Then
                    pID = CType(command.KeyValue, Guid)
                Else
                    cmd = command.KeyValue.ToString
                    ' A key containing ";" is kept as a list for FillByItemList. An empty
                    ' string leaves both cmd and pID empty, which loads the whole table.
                    If Not String.IsNullOrEmpty(cmd) AndAlso Not cmd.Contains(";") Then
                        ' An unparseable single key returns at once, without loading anything
                        ' and without running AfterFill.
                        If Not Guid.TryParse(cmd, pID) Then
                            ' Se la stringa KeyValue non è una lista di Guid e non è una Guid -> Errore
                            Return ds
                        Else
                            cmd = String.Empty
                        End If
                    End If
                End If
            End If

            Using ta As New cemfuDataSetTableAdapters.docFTDCDatoTableAdapter
                ' Proprietà del TableAdapter (se è stata richiesta dal chiamante)
                If command.LoadParameters(String.Empty) IsNot Nothing Then
                    ' Options from the unnamed load parameters decide whether the table is
                    ' cleared first and how loaded rows merge with rows already in it.
                    ta.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                    ta.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                End If

                ' A list key takes precedence over a single GUID. With no key at all, every
                ' row is loaded.
                If Not String.IsNullOrEmpty(cmd) Then
                    ta.FillByItemList(cds.docFTDCDato, cmd, ";")
                ElseIf pID = Guid.Empty Then
                    ta.Fill(cds.docFTDCDato)
                Else
                    ta.FillByDCDato(cds.docFTDCDato, pID)
                End If
            End Using

#End Region

        End If

        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Companion tramite cui vengono implementate logiche di
    ''' business aggiuntive dell'oggetto.
    ''' </summary>
    Public ReadOnly Property Companions() As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            Return m_companions
        End Get
    End Property

    ''' <summary>
    ''' Operazioni ed elaborazioni prima del salvataggio dei dati
    ''' </summary>
    ''' <param name="ds">
    ''' Eventuale dataset da cui acquisire le modifiche da salvare
    ''' </param>
    ''' <param name="command">
    ''' Parametri dell'operazione richiesta
    ''' </param>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

        Dim cds As cemfuDataSet = TryCast(ds, cemfuDataSet)

        If DataObjectHelper.BeforeUpdate(Me, cds, command) Then

#Region "Custom Code"

            Dim iCount As Integer = 0
            Dim sReturn As String = " returns "

            ' salvataggio delle modifiche
            Try
                Using ta As New cemfuDataSetTableAdapters.docFTDCDatoTableAdapter
                    ' Added and modified rows are saved in a first pass and deleted rows in a
                    ' second. If the first pass throws, no delete is attempted.
                    iCount = ta.Update(cds.docFTDCDato.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    sReturn &= " docFTDCDato=" & iCount

                    ' Both counts are appended under the same label, with a double space after
                    ' "returns". For example, 3 saved and 1 deleted give " returns
                    ' docFTDCDato=3 docFTDCDato=1".
                    iCount = ta.Update(cds.docFTDCDato.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sReturn &= " docFTDCDato=" & iCount
                End Using

            Catch cex As DBConcurrencyException
                ' Collisione
                sReturn &= " " & cex.Message
                ' Errors are recorded on the command instead of being rethrown, and
                ' AfterUpdate still runs.
                command.LastException = cex
                command.CommandState = enDataObjectCommandState.Aborted

            Catch ex As Exception
                sReturn &= " " & ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted

            Finally
                ' valore di ritorno dell'operazione
                command.ReturnValue = sReturn

            End Try

#End Region

        End If

        ' Runs whether or not BeforeUpdate allowed the save.
        DataObjectHelper.AfterUpdate(Me, cds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Operazioni ed elaborazioni della chiamata
    ''' </summary>
    ''' <param name="ds">
    ''' Eventuale dataset da cui acquisire le modifiche da salvare
    ''' </param>
    ''' <param name="command">
    ''' nome del comando richiesto
    ''' </param>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

        Dim cds As cemfuDataSet = TryCast(ds, cemfuDataSet)
        If cds Is Nothing Then
            cds = New cemfuDataSet
        End If

        If DataObjectHelper.BeforeExecute(Me, cds, command) Then

            ' Verifica della proprietà dell'oggetto Name
            ' del command e lancio dell'opportuna funzione

            Select Case command.Name.ToLower

                ' Names are matched in lower case. An unknown name runs only the Before and
                ' After hooks.
                Case "fillindex"
                    ' The commands receive the caller's ds, not cds. A cemfuDataSet created
                    ' above is only what Execute returns.
                    command.ReturnValue = FillIndex(ds, command)

                Case "toview"
                    command.ReturnValue = ToView(ds, command)

                Case "fromview"
                    command.ReturnValue = FromView(ds, command)

            End Select

        End If

        DataObjectHelper.AfterExecute(Me, cds, command)

        Return cds

    End Function

    ''' <summary>
    ''' Oggetto proprietario del DO, del quale questo oggetto estende le funzionalità
    ''' </summary>
    Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return fFactoryParent
        End Get
        Set(ByVal value As DataObjectFactory)
            fFactoryParent = value
        End Set
    End Property

    ''' <summary>
    ''' Tabella di lavoro del DO
    ''' </summary>
    Public Property Table() As String Implements IDataObject(Of DataSet).Table
        Get
            ' An empty or null value falls back to "docFTDCDato", so setting an empty string
            ' restores the default.
            If String.IsNullOrEmpty(sDataObjectTable) Then

                sDataObjectTable = "docFTDCDato"

            End If
            Return sDataObjectTable
        End Get
        Set(ByVal value As String)
            sDataObjectTable = value
        End Set
    End Property

    ''' <summary>
    ''' Numerazione ed elenco delle entità del Dataset
    ''' </summary>
    ''' <param name="ds">Dataset del quale acquisire le informazioni</param>
    ''' <param name="command">Parametri della chiamata</param>
    Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset

        Dim cmd As String = String.Empty
        Dim pGUID As Guid = Guid.Empty

        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                pGUID = CType(command.KeyValue, Guid)
            Else
                cmd = command.KeyValue.ToString
                If Not String.IsNullOrEmpty(cmd) AndAlso Not cmd.Contains(";") Then
                    ' Unlike Fill, a single key that is not a Guid throws FormatException here
                    ' instead of returning quietly.
                    pGUID = New Guid(cmd)
                    cmd = String.Empty
                End If
            End If
        End If

        ' The index arrives through ReturnValue so that several data objects add to the same
        ' instance. A new one is started only when none is passed.
        Dim idx As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
        If idx Is Nothing Then
            idx = New clIndexDataset
        End If

        Dim sqlFld As New StringBuilder("SELECT GUID, GUIDP_docFTDC")
        Dim sqlFrom As New StringBuilder(" FROM docFTDCDato")
        Dim bContinue As Boolean = False
        Dim sList As String = Nothing

        ' Acquisizione del filtro
        If Not String.IsNullOrEmpty(cmd) Then
            sqlFrom.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@pList, @pSplitter) ) ")
            sList = cmd
            bContinue = True
        ElseIf pGUID = Guid.Empty Then
            ' Aggiorno gli elementi per tutti le righe indicate (con GUID passati) oppure per il padre
            Dim oParents As Object = idx.Item("docFTDC")

            If Not String.IsNullOrEmpty(CStr(oParents)) Then
                sqlFrom.Append(" WHERE GUIDP_docFTDC IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@pList, @pSplitter) ) ")
                sList = CStr(oParents)
                bContinue = True
            Else
                ' With no parent list, only the children of the last docFTDC item in the index
                ' are read. The Guid text holds only hex digits and dashes, so it is placed in
                ' the SQL directly.
                sqlFrom.AppendFormat(" WHERE GUIDP_docFTDC = '{0}' ", idx.GetLastItemGUID("docFTDC").ToString)
                bContinue = True
            End If
        Else
            sqlFrom.AppendFormat(" WHERE GUID = '{0}' ", pGUID.ToString)
            bContinue = True
        End If

        If sqlFrom IsNot Nothing Then
            sqlFld.Append(sqlFrom.ToString)
        End If

        ' Logging FillIndex
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, BaseApp.GetString("dati dichiarazioni di conformità").ToLowerInvariant), 0)

        ' Preparazione della negoziazione
        Dim sValues As StringBuilder = Nothing
        Using cnT As New SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doDocFTDCDato.FillIndex").ConnectionString)
            cnT.Open()

            ' Creazione dell'oggetto command
            Using cmT As New SqlCommand(sqlFld.ToString, cnT)
                ' The parameters are added only for the list filters. The single-GUID filters
                ' carry the value as a literal.
                If sList IsNot Nothing Then
                    cmT.Parameters.AddWithValue("@pList", sList)
                    cmT.Parameters.AddWithValue("@pSplitter", ";")
                End If

                ' Preparazione della schedatura
                Dim drT As SqlDataReader = cmT.ExecuteReader()
                Dim pGUIDp As Guid
                Dim pGUIDo As Guid
                Dim pOLD As Guid

                ' Lettura del dataset primario
                While drT.Read

                    ' New GUID
                    pOLD = CType(drT.Item("GUID"), Guid)
                    ' Each source row gets a fresh GUID for the copy. AppendReplaceGUID below
                    ' records the old-to-new pair for this row.
                    pGUIDo = Guid.NewGuid
                    pGUIDp = CType(drT.Item("GUIDP_docFTDC"), Guid)

                    ' Scrittura dell'indice della tabella docFTDCDato
                    idx.AddIndexRow(pOLD,
                                    pGUIDp,
                                    pGUIDo,
                                    idx.FindReplaceGUID(pGUIDp),
                                    "GUIDP_docFTDC",
                                    "docFTDCDato")

                    ' Scrittura della entry della tabella secondaria
                    idx.AppendReplaceGUID(pOLD, pGUIDo)

                    ' Aggiornamento della lista di GUID da ritornare
                    If sValues Is Nothing Then
                        sValues = New StringBuilder(1024)
                    Else
                        sValues.Append(";")
                    End If
                    sValues.Append(pOLD.ToString)

                End While

                drT.Close()
            End Using
            cnT.Close()
        End Using

        ' The progress bar reaches completion only when the query runs without an exception.
        BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(FILLINDEX_MASK, BaseApp.GetString("dati dichiarazioni di conformità").ToLowerInvariant), 1)

        ' When the query returns no rows, nothing is written to the index and no delete
        ' commands are added.
        If sValues IsNot Nothing Then
            Dim sReturn As String = sValues.ToString

            ' The same list is stored in the index and embedded in the delete commands below.
            ' It holds only Guid text and semicolons: three rows give three GUIDs joined by
            ' two semicolons. The relation deletes use priority Integer.MaxValue - 1, one
            ' below the statistics deletes at Integer.MaxValue.
            idx.Item("docFTDCDato") = sReturn

            ' Per compatibilità con oggetti Companion: se eseguo un aggiornamento di un elemento (chiave specificata) non previsto,
            ' allora l'eliminazione delle tabelle correlate va gestita qui nel Commando astratto perché non è presente un padre dalla cui
            ' tabella prelevare l'informazione.
            ' Se invece è previsto lo standard, allora il comando di anagrafica viene emulato e come GUID viene passato un numero di GUID
            ' alla destinazione (in maniera predittiva): tanti quanti sono i figli previsti o attesi (ad esempio, per dataIFF CECKNN e VERKGr)
            If bContinue Then

                ' Vengono elencate solo le tabelle figlie perchè la tabella cardine verrà cancellata automaticamente.
                ' Commands da eseguire per cancellare le tabelle di dettaglio
                idx.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                      "docFTDCDato", "GUID", sReturn, ";"),
                                        BaseApp.GetString("dati dichiarazioni di conformità"))

                ' Eliminazione delle eventuali relazioni con gli oggetti digitali (con priorità alta)
                idx.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                                          "relRTFAllegato", "GUIDP_RTFField", sReturn, ";"),
                                        String.Format(RELSFORATTACH_MASK, BaseApp.GetString("dati dichiarazioni di conformità")))

                ' Eliminazione delle eventuali righe di statistiche correlate (con priorità background)
                idx.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ",
                                                                     "Statistiche", "GUID", sReturn, ";"),
                                        String.Format(STATSFOR_MASK, BaseApp.GetString("dati dichiarazioni di conformità")))

            End If

        End If

        Return idx

    End Function

    ''' <summary>
    ''' Funzione di esportazione dei dati dal dataset al file XML dedicato
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ToView(ds As DataSet, command As DataObjectCommand) As Boolean

        ' Valore di ritono booleano
        Dim bReturn As Boolean = False

        ' Dataset da compilare
        Dim dsView As cemfuDataSet.docFTDCDatoViewDataTable = Nothing

        Try

#Region "Preparazione delle variabili"

            ' Missing load parameters, a missing "ReportDC3Properties" table or a key that is
            ' not a Guid all end in the catch block, and the method returns False.
            Dim tblReportDC3 As DataTable = CType(command.LoadParameters(String.Empty).Configuration("ReportDC3Properties"), DataTable)
            Dim DataSet As cemfuDataSet = CType(ds, cemfuDataSet)
            Dim row As FascicoloTecnicoRow
            Dim pGuid As Guid


            ' Controlli preliminari
            If command.KeyValue Is Nothing OrElse Not TypeOf command.KeyValue Is Guid Then
                Throw New ArgumentNullException("Guid")
            End If
            If tblReportDC3 Is Nothing Then
                Throw New ArgumentNullException("tableReportDC3Properties")
            End If

            pGuid = CType(command.KeyValue, Guid)

            row = DataSet.FascicoloTecnico.FindByGUID(pGuid)
            If row Is Nothing Then
                Throw New ArgumentException("Wrong Guid")
            End If

            ' Upper-cased so that the Localizzazione filter on saved rows matches the form
            ' used in the view.
            Dim Locale As String = If(row.IsLocalizzazioneNull, BaseApp.Localisation.ToUpperInvariant, row.Localizzazione.ToUpperInvariant)
            Dim supportedLocale As String = BaseApp.Current.GetSupportedLocalisation(Locale, "DC")
            Dim TipoDocumento As String = If(row.IsTipoNull, "DC3", "DC3")                              ' Vale anche per le sottodichiarazioni

            dsView = DataSet.docFTDCDatoView

#End Region

            ' Lettura ed incapsulamento del contenuto del dataset speciale
            Dim sFilter As String = String.Format(" Locale = '{0}' AND Tipo = 'DIR' AND TipoDocumento = '{1}' AND flObsoleto = False ", supportedLocale, TipoDocumento)
            Dim sSort As String = " Ordine ASC "
            Dim drs As DataRow() = tblReportDC3.Select(sFilter, sSort)

            ' The view is rebuilt from scratch on each call, so earlier selections not saved
            ' in docFTDCDato are lost.
            If dsView.Rows.Count > 0 Then
                dsView.Rows.Clear()
            End If

            ' Inserimento delle righe generiche (non legate all'utente) nella tabella di lavoro collegata alla griglia
            If drs IsNot Nothing AndAlso drs.Length > 0 Then
                For Each dr As DataRow In drs

                    Dim newrow As cemfuDataSet.docFTDCDatoViewRow = dsView.NewdocFTDCDatoViewRow

                    ' Compilazione del record
                    newrow.ID = CType(dr.Item("ID"), Short)
                    newrow.CI = CType(dr.Item("CI"), String)
                    If Not dr.IsNull("DS") Then
                        newrow.DS = CType(dr.Item("DS"), String)
                    Else
                        newrow.SetDSNull()
                    End If
                    ' The row takes the record's locale while the catalog was filtered on
                    ' supportedLocale. FromView later selects view rows by this Locale.
                    newrow.Locale = Locale
                    newrow.Tipo = CType(dr.Item("Tipo"), String)
                    newrow.Ordine = CType(If(dr.IsNull("Ordine"), 0, dr.Item("Ordine")), Short)

                    If Not dr.IsNull("dtInizio") Then
                        newrow.dtInizio = CType(dr.Item("dtInizio"), Date)
                    End If
                    If Not dr.IsNull("dtFine") Then
                        newrow.dtFine = CType(dr.Item("dtFine"), Date)
                    End If

                    ' Default
                    newrow.flSelezione = False

                    dsView.AdddocFTDCDatoViewRow(newrow)

                Next
            End If


            ' Aggiornamento delle record selezionati dall'utente
            With DataSet.docFTDCDato
                sFilter = String.Format(" Localizzazione = '{0}' AND Tipo = 'DIR' AND GUIDP_docFTDC = '{1}' ", Locale, pGuid.ToString)
                sSort = " Ordine ASC "
                Dim rows As docFTDCDatoRow() = CType(.Select(sFilter, sSort), docFTDCDatoRow())
                If rows IsNot Nothing AndAlso rows.Length > 0 Then

                    For Each dRow As docFTDCDatoRow In rows

                        ' Rows.Find needs a primary key on the view table and looks the row up
                        ' by ID. A saved row whose ID matches a catalog row updates that row
                        ' instead of adding a second one.
                        Dim rtv As cemfuDataSet.docFTDCDatoViewRow = CType(dsView.Rows.Find(If(dRow.IsIDNull, 0, dRow.ID)), cemfuDataSet.docFTDCDatoViewRow)
                        If rtv IsNot Nothing Then
                            ' The saved CI, DS and Ordine take precedence over the catalog
                            ' values.
                            rtv.flSelezione = True

                            If Not dRow.IsCINull Then
                                rtv.CI = dRow.CI
                            End If
                            If Not dRow.IsDSNull Then
                                rtv.DS = dRow.DS
                            End If
                            If Not dRow.IsOrdineNull Then
                                rtv.Ordine = CType(dRow.Ordine, Short)
                            End If
                        Else

                            rtv = dsView.NewdocFTDCDatoViewRow

                            ' Compilazione del record
                            If Not dRow.IsIDNull Then
                                rtv.ID = CType(dRow.ID, Short)
                            Else
                                rtv.ID = 0S
                            End If

                            If Not dRow.IsCINull Then
                                rtv.CI = dRow.CI
                            Else
                                rtv.SetCINull()
                            End If
                            If Not dRow.IsDSNull Then
                                rtv.DS = dRow.DS
                            Else
                                rtv.SetDSNull()
                            End If
                            If Not dRow.IsLocalizzazioneNull Then
                                rtv.Locale = dRow.Localizzazione
                            Else
                                rtv.Locale = Locale
                            End If
                            If Not dRow.IsTipoNull Then
                                rtv.Tipo = dRow.Tipo
                            Else
                                rtv.Tipo = "DIR"
                            End If
                            If Not dRow.IsOrdineNull Then
                                rtv.Ordine = CType(dRow.Ordine, Short)
                            Else
                                rtv.Ordine = 0S
                            End If

                            If Not dRow.IsdtInizioNull Then
                                rtv.dtInizio = dRow.dtInizio
                            Else
                                rtv.SetdtInizioNull()
                            End If
                            If Not dRow.IsdtFineNull Then
                                rtv.dtFine = dRow.dtFine
                            Else
                                rtv.SetdtFineNull()
                            End If

                            ' Default
                            rtv.flSelezione = True

                            dsView.AdddocFTDCDatoViewRow(rtv)

                        End If

                    Next

                End If
            End With

            ' Tutto ok!
            bReturn = True

        Catch ex As Exception
            App.BaseApp.Current.GlobalLogger.Append(ex)
            bReturn = False
        Finally
            If dsView IsNot Nothing Then
                ' Leaves the view with no pending changes, also after a failure, when it may
                ' hold only part of the list.
                dsView.AcceptChanges()
            End If
        End Try

        Return bReturn

    End Function

    ''' <summary>
    ''' Funzione di importazione dei dati dal file XML al dataset
    ''' </summary>
    ''' <param name="ds">Dataset da compilare</param>
    ''' <param name="command">Comando di interfaccia verso il Data Object</param>
    ''' <returns>True se l'applicazione si è conclusa correttamente oppure False in caso di errore.</returns>
    ''' <remarks></remarks>
    Public Function FromView(ds As DataSet, command As DataObjectCommand) As Boolean

        ' Valore di ritono booleano
        Dim bReturn As Boolean = False

        ' Dataset di lavoro
        Dim dsView As cemfuDataSet.docFTDCDatoViewDataTable = Nothing

        Try

#Region "Preparazione delle variabili"

            Dim DataSet As cemfuDataSet = CType(ds, cemfuDataSet)
            Dim row As FascicoloTecnicoRow
            Dim pGuid As Guid

            ' Controlli preliminari
            If command.KeyValue Is Nothing OrElse Not TypeOf command.KeyValue Is Guid Then
                Throw New ArgumentNullException("Guid")
            Else
                pGuid = CType(command.KeyValue, Guid)

                row = DataSet.FascicoloTecnico.FindByGUID(pGuid)
                If row Is Nothing Then
                    Throw New ArgumentException("Wrong Guid")
                End If
            End If

            ' Same expression as in ToView, so the Locale filter on the view matches the rows
            ' ToView built.
            Dim Locale As String = If(row.IsLocalizzazioneNull, BaseApp.Localisation.ToUpperInvariant, row.Localizzazione.ToUpperInvariant)
            Dim tipoDC As String = If(Not row.IsTipoNull, row.Tipo, Nothing)

            ' In base al tipo di documento cerco la dichiarazione
            Dim lastIDs As Dictionary(Of Integer, List(Of cemfuDataSet.docFTDCDatoRow)) = Nothing
            With DataSet.docFTDCDato
                Dim sFilter As String = String.Format(" Localizzazione = '{0}' AND Tipo = 'DIR' AND GUIDP_docFTDC = '{1}' ", Locale, pGuid.ToString)
                Dim sSort As String = " Ordine ASC "
                Dim rows As docFTDCDatoRow() = CType(.Select(sFilter, sSort), docFTDCDatoRow())
                If rows IsNot Nothing AndAlso rows.Length > 0 Then

                    ' Vengono memorizzati gli ID delle voci trovate per poterle depurare
                    ' da eventuali valori di ID non validi o duplicate
                    For Each dRow As docFTDCDatoRow In rows
                        ' Saved rows are grouped by ID, with a null ID counted as 0, so
                        ' duplicates of one ID share a list.
                        Dim iID As Integer = If(dRow.IsIDNull, 0, dRow.ID)

                        If lastIDs Is Nothing Then
                            lastIDs = New Dictionary(Of Integer, List(Of cemfuDataSet.docFTDCDatoRow)) From {
                                {iID, New List(Of cemfuDataSet.docFTDCDatoRow) From {dRow}}
                            }
                        Else
                            Dim dr As List(Of cemfuDataSet.docFTDCDatoRow) = Nothing
                            If lastIDs.TryGetValue(iID, dr) Then
                                If dr Is Nothing Then
                                    dr = New List(Of cemfuDataSet.docFTDCDatoRow) From {dRow}
                                Else
                                    dr.Add(dRow)
                                End If
                                lastIDs(iID) = dr
                            Else
                                dr = New List(Of cemfuDataSet.docFTDCDatoRow) From {dRow}
                                lastIDs.Add(iID, dr)
                            End If
                        End If
                    Next
                End If

                dsView = DataSet.docFTDCDatoView
                ' Only selected view rows in the record's locale are written back. Unselected
                ' ones leave their saved rows in the deletion list.
                sFilter = String.Format(" Locale = '{0}' AND Tipo = 'DIR' AND flSelezione = True ", Locale)
                sSort = " Ordine ASC "
                Dim rowv As cemfuDataSet.docFTDCDatoViewRow() = CType(dsView.Select(sFilter, sSort), cemfuDataSet.docFTDCDatoViewRow())
                If rowv IsNot Nothing AndAlso rowv.Length > 0 Then
                    For Each vRow As cemfuDataSet.docFTDCDatoViewRow In rowv
                        ' Eventuale aggiornamento della voce di catalogo con i dati del Dataset in fase di sincronismo
                        Dim iID As Integer = vRow.ID

                        ' Controllo della presenza dell'ID nella lista dei documenti già
                        ' inseriti nel FTDC. nel caso di presenza di più ID uguali, solo il primo sarà
                        ' classificato come U e tutti gli altri eventuali come I
                        Dim bIns As Boolean = True
                        ' Removing the key keeps every saved row with this ID out of the
                        ' deletion pass below, duplicates included, and no new row is inserted
                        ' for it. Only selected IDs with no saved row reach the insert branch.
                        If lastIDs IsNot Nothing AndAlso lastIDs.ContainsKey(iID) Then
                            lastIDs.Remove(iID)

                            ' Aggiornamento non necessario
                            bIns = False
                        End If

                        If bIns Then
                            ' Nuova Inserzione per documento senza ID trovato
                            Dim newrow As cemfuDataSet.docFTDCDatoRow = .NewdocFTDCDatoRow

                            ' Generazione di un nuovo GUID
                            newrow.GUID = Guid.NewGuid
                            newrow.GUIDP_docFTDC = pGuid
                            ' The new row belongs to the technical file in pGuid and keeps the
                            ' catalog ID, so a later ToView can match it to its catalog row.
                            newrow.ID = iID

                            If Not vRow.IsCINull Then
                                newrow.CI = vRow.CI
                            Else
                                newrow.SetCINull()
                            End If
                            If Not vRow.IsDSNull Then
                                newrow.DS = vRow.DS
                            Else
                                newrow.SetDSNull()
                            End If
                            If Not vRow.IsLocaleNull Then
                                newrow.Localizzazione = vRow.Locale
                            Else
                                newrow.Localizzazione = Locale
                            End If
                            If Not vRow.IsTipoNull Then
                                newrow.Tipo = vRow.Tipo
                            Else
                                newrow.Tipo = "DIR"
                            End If
                            If Not vRow.IsOrdineNull Then
                                ' The view holds Ordine as Short and the data table as
                                ' Integer, so the value widens without loss.
                                newrow.Ordine = CType(vRow.Ordine, Integer)
                            Else
                                newrow.Ordine = 0
                            End If


                            If Not vRow.IsdtInizioNull Then
                                newrow.dtInizio = vRow.dtInizio
                            Else
                                newrow.SetdtInizioNull()
                            End If
                            If Not vRow.IsdtFineNull Then
                                newrow.dtFine = vRow.dtFine
                            Else
                                newrow.SetdtFineNull()
                            End If

                            .AdddocFTDCDatoRow(newrow)
                        End If
                    Next
                End If

                ' -----------------------------------------------------------------------
                ' Eliminazione delle righe residue mai selezionate tra quelle importate
                If lastIDs IsNot Nothing AndAlso lastIDs.Count > 0 Then
                    For Each akey As Integer In lastIDs.Keys

                        Dim lRows As List(Of docFTDCDatoRow) = lastIDs.Item(akey)
                        If lRows IsNot Nothing AndAlso lRows.Count > 0 Then
                            For Each lRow As docFTDCDatoRow In lRows
                                ' Deleting a row that was never saved removes it outright.
                                ' Rows already marked deleted are skipped.
                                If lRow IsNot Nothing AndAlso lRow.RowState <> DataRowState.Deleted Then
                                    lRow.Delete()
                                End If
                            Next
                        End If
                    Next
                End If

            End With

#End Region

            ' Tutto ok!
            bReturn = True

        Catch ex As Exception
            App.BaseApp.Current.GlobalLogger.Append(ex)
            bReturn = False
        Finally
            If dsView IsNot Nothing Then
                ' Only the view is accepted. The inserts and deletes made on docFTDCDato stay
                ' pending so that Update can save them. If an exception stops the method
                ' partway, the changes already made to docFTDCDato are kept.
                dsView.AcceptChanges()
            End If
        End Try

        Return bReturn

    End Function

End Class
