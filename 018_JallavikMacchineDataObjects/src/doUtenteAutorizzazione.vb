' Loads, saves and indexes UtenteAutorizzazione rows of a cemfuDataSet, each row tied to a parent
' Utente through GUIDP_Utente. Fill and Update share one key rule: the command's key type picks a
' table-adapter query for loading, and cmdhelper_Filter turns the same key into a DataTable.Select
' expression for choosing the rows to save. Each public entry point runs between a
' DataObjectHelper Before/After pair, and the Before call decides whether the body runs at all.
' Execute routes a "fillindex" command to FillIndex, which reads GUIDs straight from the database
' into a clIndexDataset, gives each row a new mapping GUID and queues delete commands for the rows
' it found.
Imports System.Text
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Macchine.Datasets

''' <summary>
''' The attribute binds this data object to the "cemfu.sqlclient" source and the
''' UtenteAutorizzazione entity.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "UtenteAutorizzazione")> Public Class doUtenteAutorizzazione
    Implements Interfaces.IDataObject (Of DataSet)

    ''' <summary>
    ''' Created lazily by Companions, so it stays Nothing until that property is first read.
    ''' </summary>
    Private lisCompanions As List(Of Interfaces.IDataObjectCompanion) = Nothing
    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' Empty means "use the default name", which the Table getter fills in.
    ''' </summary>
    Private sDataObjectTable As String = String.Empty

#Region " Public Methods "

#Region " IDataObject(Of DataSet) Implementation "

    Public Function Fill(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject (Of DataSet).Fill

        ' The body runs only when BeforeFill returns True, but AfterFill below runs either way.
        If DataObjectHelper.BeforeFill(Me, ds, command) Then

            ' The helper exposes the command's KeyType and key values, and it calls
            ' cmdhelper_Filter whenever rows have to be picked from the table.
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.UtenteAutorizzazioneRow, cemfuDataSet.UtenteAutorizzazioneDataTable)(command, AddressOf cmdhelper_Filter)
                Dim oDS As cemfuDataSet = TryCast(ds, cemfuDataSet)

                Dim rowsAffected As Integer = 0

                Using adapter As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                    ' Load options are copied onto the adapter only when the command carries them;
                    ' otherwise the adapter keeps its own ClearBeforeFill and FillLoadOption.
                    If command.LoadParameters() IsNot Nothing Then
                        adapter.ClearBeforeFill = command.LoadParameters().ClearBeforeFill
                        adapter.GetAdapter.FillLoadOption = command.LoadParameters().FillLoadOption
                    End If

                    Select Case cmdhelper.KeyType
                        ' A single key loads either one authorisation by its GUID (Item) or all
                        ' authorisations of one user (Parent).
                        Case enKeyType.Item
                            rowsAffected = adapter.FillByAutorizzazioneGUID(oDS.UtenteAutorizzazione, cmdhelper.SingleRecord)

                        Case enKeyType.Parent
                            rowsAffected = adapter.FillByUtenteGUID(oDS.UtenteAutorizzazione, cmdhelper.SingleRecord)

                        Case enKeyType.ItemList
                            ' List keys are one string of GUIDs joined by ";", for example
                            ' "g1;g2", and they are passed to the list queries with that
                            ' separator.
                            rowsAffected = adapter.FillByItemList(oDS.UtenteAutorizzazione, cmdhelper.MultipleRecords, ";")

                        Case enKeyType.ParentList
                            rowsAffected = adapter.FillByParentList(oDS.UtenteAutorizzazione, cmdhelper.MultipleRecords, ";")

                        Case Else
                            ' caso ALL_ROWS
                            rowsAffected = adapter.Fill(oDS.UtenteAutorizzazione)

                    End Select

                End Using

            End Using

        End If

        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    Public Function Update(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject (Of DataSet).Update

        If DataObjectHelper.BeforeUpdate(Me, ds, command) Then

            ' Rows are chosen through cmdhelper_Filter, so only rows matching the command's key
            ' are written in the update phase.
            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.UtenteAutorizzazioneRow, cemfuDataSet.UtenteAutorizzazioneDataTable)(command, AddressOf cmdhelper_Filter)
                Dim oDS As cemfuDataSet = TryCast(ds, cemfuDataSet)

                Dim rowsAffected As Integer = 0

                ' The builder collects counters as
                ' "{TOTAL.<Table>=n;UPDATE.<Table>=n;DELETE.<Table>=n;}". For example, 3 matching
                ' rows of which 2 were saved give
                ' "{TOTAL.UtenteAutorizzazione=3;UPDATE.UtenteAutorizzazione=2;}".
                Dim sb As New StringBuilder("{")

                Try
                    ' aggiornamento

                    Dim rr As Global.Jallavik.Macchine.Datasets.cemfuDataSet.UtenteAutorizzazioneRow() = cmdhelper.Filter(oDS.UtenteAutorizzazione)
                    If rr IsNot Nothing AndAlso rr.Length > 0 Then
                        ' conto il numero totale 
                        sb.AppendFormat("TOTAL.{0}={1};", Table, rr.Length)
                        ' With exactly one matching row, the row is sent only if its state shows a
                        ' change, so an unchanged single row adds only the TOTAL entry.
                        If rr.Length = 1 Then
                            Dim dr As Global.Jallavik.Macchine.Datasets.cemfuDataSet.UtenteAutorizzazioneRow = rr(0)
                            If dr.RowState <> DataRowState.Unchanged Then
                                ' per velocizzare, faccio l'update solo se e' necessario

                                ' aggiorno il singolo record
                                Using adapter As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                                    rowsAffected = adapter.Update(dr)
                                End Using

                                ' aggiungo sempre il numero di record aggiornati
                                sb.AppendFormat("UPDATE.{0}={1};", Table, rowsAffected)

                            End If
                        Else
                            ' With several matches, the rows are filtered again to keep only added
                            ' or modified ones, so unchanged rows never reach the adapter.
                            Dim rru As Global.Jallavik.Macchine.Datasets.cemfuDataSet.UtenteAutorizzazioneRow() = cmdhelper.Filter(oDS.UtenteAutorizzazione, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

                            If rru IsNot Nothing AndAlso rru.Length > 0 Then

                                ' aggiorno l'intera lista
                                Using adapter As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                                    rowsAffected = adapter.Update(rru)
                                End Using

                                ' aggiungo sempre il numero di record aggiornati
                                sb.AppendFormat("UPDATE.{0}={1};", Table, rowsAffected)

                            End If
                        End If
                    End If

                    ' cancellazione
                    Dim rrd As Global.Jallavik.Macchine.Datasets.cemfuDataSet.UtenteAutorizzazioneRow() = oDS.UtenteAutorizzazione.Select(String.Empty, String.Empty, DataViewRowState.Deleted)

                    ' Deleted rows are taken from the whole table with an empty filter, not
                    ' through cmdhelper_Filter, so every pending deletion is sent regardless of
                    ' the command's key. A second TOTAL entry with the deleted count is written
                    ' before the DELETE entry.
                    If rrd IsNot Nothing AndAlso rrd.Length > 0 Then

                        sb.AppendFormat("TOTAL.{0}={1};", Table, rrd.Length)

                        ' cancello l'intera lista
                        Using adapter As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                            rowsAffected = adapter.Update(rrd)
                        End Using

                        ' aggiungo sempre il numero di record cancellati
                        sb.AppendFormat("DELETE.{0}={1};", Table, rowsAffected)

                    End If

                  Catch ex As DBConcurrencyException
                    ' On failure the message follows a "!" inside the braces, for example
                    ' "{TOTAL.UtenteAutorizzazione=1;!message}". The command is marked Aborted and
                    ' keeps the exception for the caller.
                    sb.Append("!")
                    sb.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                  Catch ex As System.Exception
                    sb.Append("!")
                    sb.Append(ex.Message)
                    command.LastException = ex
                    command.CommandState = enDataObjectCommandState.Aborted
                  Finally
                    ' The Finally block closes the brace and stores the text on success as well as
                    ' on failure, so ReturnValue always holds the counters gathered so far.
                    sb.Append("}")
                    command.ReturnValue = sb.ToString
                End Try

            End Using

        End If

        DataObjectHelper.AfterUpdate(Me, ds, command)

        Return ds

    End Function

    Public Function Execute(ds As System.Data.DataSet, command As DataObjectCommand) As DataSet Implements Interfaces.IDataObject(Of DataSet).Execute

        If DataObjectHelper.BeforeExecute(Me, ds, command) Then

            ' Lower-casing makes the match case-insensitive, so "FillIndex" and "FILLINDEX" both
            ' reach FillIndex. Names that match no case leave the command untouched.
            Dim sCommandName As String = command.Name.ToLowerInvariant
            Select Case sCommandName

                ' STANDARD COMMAND NAMES: 
                '
                '       FillIndex
                '
                Case "fillindex"
                    ' The index returned here replaces ReturnValue, so a later FillIndex call
                    ' given the same command extends the same index.
                    command.ReturnValue = FillIndex(ds, command)

            End Select

        End If

        DataObjectHelper.AfterExecute(Me, ds, command)

        Return ds

    End Function

    Public ReadOnly Property Companions As List(Of Interfaces.IDataObjectCompanion) Implements Interfaces.IDataObject(Of DataSet).Companions
        Get
            If lisCompanions Is Nothing Then
                ' The initial capacity of 10 only presizes the list and does not limit how many
                ' companions it can hold.
                lisCompanions = New List(Of Interfaces.IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent As DataObjectFactory Implements Interfaces.IDataObject(Of DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    Public Property Table As String Implements Interfaces.IDataObject(Of DataSet).Table
        Get
            ' Setting Table to Nothing or an empty string restores "UtenteAutorizzazione" on the
            ' next read. This value also names the counters in Update's ReturnValue.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "UtenteAutorizzazione"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property

#End Region


    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.UtenteAutorizzazioneRow, cemfuDataSet.UtenteAutorizzazioneDataTable), ByVal e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.UtenteAutorizzazioneRow, cemfuDataSet.UtenteAutorizzazioneDataTable))
        Dim sCriteria As String = String.Empty
        ' Builds a DataTable.Select expression mirroring the adapter queries used by Fill.
        Select Case sender.KeyType
            Case enKeyType.Item
                sCriteria = String.Format(" GUID = '{0}'", sender.SingleRecord)
            Case enKeyType.Parent
                sCriteria = String.Format(" GUIDP_Utente = '{0}'", sender.SingleRecord)
            Case enKeyType.ItemList
                ' List keys test whether the row's GUID text appears inside the list string. For
                ' example, with "g1;g2", a row whose GUID is g2 matches because "g1;g2" LIKE
                ' '%g2%'.
                sCriteria = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)
            Case enKeyType.ParentList
                sCriteria = String.Format(" '{0}' LIKE '%' + CONVERT(GUIDP_Utente,'System.String') + '%' ", sender.MultipleRecords)
            Case Else
                ' An empty expression makes Select return every row, matching the all-rows fill.
                sCriteria = String.Empty
        End Select
        ' se non c'è un filtro diretto si restituiscono tutte le righe
        If e.State = DataViewRowState.None Then
            e.Rows = e.Table.Select(sCriteria, e.Order)
        Else
            e.Rows = e.Table.Select(sCriteria, e.Order, e.State)
        End If
    End Sub

    Public Function FillIndex(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As clIndexDataset
        ' ottengo il valore della chiave in entrambe le forme: sia Guid, sia stringa, se si tratta di una lista
        Dim KeyValueString As String = String.Empty
        Dim KeyValueGUID As Guid = Guid.Empty
        ' A Guid key is used as is. A string without ";" is parsed into a Guid and then cleared,
        ' so afterwards a non-empty KeyValueString always means a list, and a non-empty
        ' KeyValueGUID means a single item. Text that is not a GUID makes New Guid throw.
        If command.KeyValue IsNot Nothing Then
            If TypeOf command.KeyValue Is Guid Then
                ' guid singolo
                KeyValueGUID = DirectCast(command.KeyValue, Guid)
            Else
                ' se non è guid, è una stringa
                KeyValueString = command.KeyValue.ToString

                If Not String.IsNullOrEmpty(KeyValueString) Then
                    ' guid singolo o sono sempre sicuro che non ci sia ?
                    If Not KeyValueString.Contains(";") Then
                        ' guid singolo
                        KeyValueGUID = New Guid(KeyValueString)
                        ' in questo modo so sempre se in KeyValueGUID ho valore o no
                        KeyValueString = String.Empty
                    End If
                    ' le liste sono gestite dopo in modo specifico
                End If
            End If
        End If

        ' controllo se l'indice sia stato fornito uscendo
        Dim cIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)

        ' se non è l'oggetto atteso lo creo da zero
        If cIndex Is Nothing Then
            cIndex = New clIndexDataset
        End If

        Dim sql As New System.Text.StringBuilder("SELECT GUID, GUIDP_Utente")
        Dim fr As New System.Text.StringBuilder(" FROM UtenteAutorizzazione")
        Dim bKeyFilterApplied As Boolean = False
        Dim sSplitList As String = Nothing

        ' Three cases follow. A list key filters by GUID, passing the list as @list to
        ' dbo.F_Split. With no key, the filter uses the parent Utente entries already in the
        ' index. A single key filters by GUID.
        If Not String.IsNullOrEmpty(KeyValueString) Then
            ' selezione lista
            fr.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, ';') ) ")
            sSplitList = KeyValueString
            bKeyFilterApplied = True
        ElseIf KeyValueGUID = Guid.Empty Then

            Dim oParent As Object = cIndex.Item("Utente")

            ' When the index already holds a ";"-separated list of Utente GUIDs, every
            ' authorisation of those users is selected. Otherwise only the last Utente GUID
            ' recorded in the index is used.
            If Not String.IsNullOrEmpty(oParent) Then
                ' Parent è una lista
                fr.Append(" WHERE GUIDP_Utente IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@list, ';') ) ")
                sSplitList = oParent.ToString
                bKeyFilterApplied = True
            Else
                ' parent non presente o singola
                fr.AppendFormat(" WHERE GUIDP_Utente = '{0}' ", cIndex.GetLastItemGUID("Utente").ToString)
                bKeyFilterApplied = True
            End If

        Else
            ' selezione singolo oggetto
            ' NOTA: questo non è consentito dall'interfaccia, ma è il funzionamento consueto col db
            fr.AppendFormat(" WHERE GUID = '{0}' ", KeyValueGUID.ToString)
            bKeyFilterApplied = True
        End If

        If fr IsNot Nothing Then
            ' solo se non ci sono errori
            sql.Append(fr.ToString)
        End If

        ' The progress entry is logged with 0 before the query and with 1 after it.
        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("autorizzazioni utente")), 0)

        Dim sb As Text.StringBuilder = Nothing

        Using cnDB As New SqlClient.SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doUtenteAutorizzazione.FillIndex").ConnectionString)
            cnDB.Open()

            Using cmdDB As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql.ToString, cnDB)
                ' @list is added only for the two list filters, which are the only ones whose SQL
                ' refers to it.
                If sSplitList IsNot Nothing Then
                    cmdDB.Parameters.AddWithValue("@list", sSplitList)
                End If
                Dim rdr As SqlClient.SqlDataReader = cmdDB.ExecuteReader
                While rdr.Read
                    ' NOTICE: i Guid duplicati vengono gestiti automaticamente
                    Dim KeyItemGUID As Guid = CType(rdr("GUID"), Guid)
                    ' Each row found gets a brand-new mapping GUID, while the parent's mapping is
                    ' looked up among replacements already recorded in the index. Parents must
                    ' therefore be indexed first for their mapping to be found.
                    Dim KeyItemMapGUID As Guid = Guid.NewGuid
                    Dim KeyParentGUID As Guid = CType(rdr("GUIDP_Utente"), Guid)
                    Dim KeyParentMapGUID As Guid = cIndex.FindReplaceGUID(KeyParentGUID)
                    ' aggiungo tutte le righe necessarie
                    '   al relativo indice
                    '   agli array per le ricerche veloci
                    '   alla lista dei Guid trovati (come stringa)
                    cIndex.AddIndexRow(KeyItemGUID, KeyParentGUID, KeyItemMapGUID, KeyParentMapGUID, "GUIDP_Utente", "UtenteAutorizzazione")
                    ' AddIndexRow automaticamente gestisce anche l'aggiunta a 
                    ' GUIDReplaceSource e GUIDReplaceDest, dovute all'eventuale
                    ' sostituzione ad una eventuale cronologia interna
                    cIndex.AppendReplaceGUID(KeyItemGUID, KeyItemMapGUID)
                    ' The first GUID creates the builder and later ones are prefixed with ";",
                    ' giving "g1;g2;g3" with no leading separator.
                    If sb Is Nothing Then
                        sb = New Text.StringBuilder(1024)
                    Else
                        sb.Append(";")
                    End If
                    sb.Append(KeyItemGUID.ToString)
                End While
                rdr.Close()
            End Using
            cnDB.Close()
        End Using

        App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("autorizzazioni utente")), 1)

        ' When the query returns no rows the builder stays Nothing, so neither the item list nor
        ' any delete command is recorded.
        If sb IsNot Nothing Then
            Dim sList As String = sb.ToString

            ' The item list is stored under this entity's name, which is how dependent objects can
            ' find their parents here, as this method does with "Utente".
            cIndex.Item("UtenteAutorizzazione") = sList

            ' Every branch above sets bKeyFilterApplied, so delete commands are added whenever
            ' rows were found. The list is written literally into each statement. Three statements
            ' are queued: one for the authorisations, one for the relRTFAllegato rows whose
            ' GUIDP_RTFField is in the list, and one for the Statistiche rows. The last two pass
            ' 2147483646 and Integer.MaxValue as their first argument.
            If bKeyFilterApplied Then
                cIndex.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "UtenteAutorizzazione", "GUID", sList, ";"), App.BaseApp.GetString("autorizzazioni utente"))
                cIndex.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", sList, ";"), String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("autorizzazioni utente")))
                cIndex.AppendDeleteCommand(Integer.MaxValue, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", sList, ";"), String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("autorizzazioni utente")))
            End If
        End If

        Return cIndex
    End Function

#End Region

End Class
