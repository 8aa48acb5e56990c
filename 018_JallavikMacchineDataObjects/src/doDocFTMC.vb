' Loads, saves and indexes docFTMC records of a cemfuDataSet, together with the related
' FascicoloTecnico, docFTMCDato, Norma, ReportHeaderViewer and Macchina tables, through the typed
' table adapters and the DataObjectHelper Before/After hooks. Fill and FillIndex read
' command.KeyValue the same way: a Guid or a single GUID string selects one record, a
' semicolon-separated string selects a list, and no key selects the whole table. Update writes
' inserts and changes from parent to child and deletes from child to parent, and collects the row
' counts in command.ReturnValue. Execute routes the FillIndex command, which records keys in a
' shared clIndexDataset, queues delete statements and passes the same index dataset to the
' docFTMCDato data object.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Text

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.DataObjectHelper
Imports Jallavik.DataObjects.Library.Enums

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets.cemfuDataSet

Imports Jallavik.Framework
Imports Jallavik.Framework.App.BaseApp


#End Region 'Imports

#Region " doDocFTMC "

''' <summary>
''' The attribute pairs the class with "cemfu.sqlclient" and "docFTMC", the same name the Table
''' property falls back to.
''' </summary>
<DataObjectAttribute("cemfu.sqlclient", "docFTMC")> _
Public Class doDocFTMC
  Implements IDataObject(Of DataSet)

#Region " Create Fill Update Delete "

#Region " m_companions "

  ''' <summary>
  ''' Companions hands out this same list instance, so callers add or remove companions directly on
  ''' it.
  ''' </summary>
  Private m_companions As List(Of IDataObjectCompanion) = New List(Of IDataObjectCompanion)
  ''' <summary>
  ''' Stays Nothing until set; FillIndex calls Create on it when docFTMCDato is among the child
  ''' tables.
  ''' </summary>
  Private fFactoryParent As DataObjectFactory = Nothing
  Private sDataObjectTable As String

#End Region

#Region " Fill "

  ''' <summary>
  ''' Fills docFTMC and then each requested child table, all driven by the KeyValues/KeyID pair
  ''' worked out at the start.
  ''' </summary>
  Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

    ' Every fill below writes into the typed tables of this cast, so ds has to be a cemfuDataSet
    ' for them to work.
    Dim cemfuDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)
    If DataObjectHelper.BeforeFill(Me, cemfuDataSet, command) Then

      Dim KeyValues As String = String.Empty
      Dim KeyID As Guid = Guid.Empty
      Dim KeyGUIDNorma As Guid = Guid.Empty
      ' Fallback Norma key, replaced only when a single-key load finds its row with a non-null
      ' GUID_Norma; list and full-table loads keep this value.
      Dim GUIDNorma As Guid = New Guid("d2b152f0-f6e7-44db-ac36-d1d35eb460cc")
      Dim rowdoc As cemfuDataSet.docFTMCRow = Nothing

      ' Example: a Guid or the string of one GUID sets KeyID and leaves KeyValues empty; "g1;g2"
      ' stays in KeyValues as a list; Nothing or an empty string leaves both empty, which means a
      ' full load.
      If Not IsNothing(command.KeyValue) Then
        'command.KeyValue = Guid
        If TypeOf command.KeyValue Is Guid Then
          KeyID = CType(command.KeyValue, Guid)
        Else
          KeyValues = command.KeyValue.ToString
          'se keyvalues non contiene ; devo cercare una riga di Norma specifica e descendants
          If Not String.IsNullOrEmpty(KeyValues) AndAlso Not KeyValues.Contains(";") Then
            ' A single value that is not a GUID returns at once, with nothing filled and AfterFill
            ' not called.
            If Not Guid.TryParse(KeyValues, KeyID) Then
              Return ds
            End If
            'se KeyValues è un id o un GUID lo annullo, è sempre "vuoto" se solo Guid
            KeyValues = String.Empty
          End If
        End If
      End If

      Using adapter As New docFTMCTableAdapter
        ' The unindexed LoadParameters apply to docFTMC; each child table below uses the entry
        ' indexed by its own table name.
        If Not IsNothing(command.LoadParameters) Then
          adapter.ClearBeforeFill = command.LoadParameters.ClearBeforeFill
          adapter.GetAdapter.FillLoadOption = command.LoadParameters.FillLoadOption
        End If

        ' The list case has priority, then the empty key loads everything, and otherwise exactly
        ' one record is loaded by its GUID.
        If Not String.IsNullOrEmpty(KeyValues) Then
          adapter.FillByItemList(cemfuDataSet.docFTMC, KeyValues, ";")
        ElseIf KeyID = Guid.Empty Then
          adapter.Fill(cemfuDataSet.docFTMC)
        Else
          'salvo la guid della norma in docFTMC per poter leggere l'eventuale child
          adapter.FillByMCGUID(cemfuDataSet.docFTMC, KeyID)
          ' FindByGUID finds the row only if the fill just loaded it or it was already in the
          ' table; a missing or deleted row keeps the fallback Norma key.
          rowdoc = cemfuDataSet.docFTMC.FindByGUID(KeyID)
          If Not IsNothing(rowdoc) AndAlso rowdoc.RowState <> DataRowState.Deleted Then
            If Not rowdoc.IsGUID_NormaNull Then
              GUIDNorma = rowdoc.GUID_Norma
            End If
          End If

        End If
      End Using

      If command.ChildTables.Contains("FascicoloTecnico") Then
        Using adapter As New FascicoloTecnicoTableAdapter
          If Not IsNothing(command.LoadParameters("FascicoloTecnico")) Then
            adapter.ClearBeforeFill = command.LoadParameters("FascicoloTecnico").ClearBeforeFill
            adapter.GetAdapter.FillLoadOption = command.LoadParameters("FascicoloTecnico").FillLoadOption
          End If

          If Not String.IsNullOrEmpty(KeyValues) Then
            adapter.FillByItemList(cemfuDataSet.FascicoloTecnico, KeyValues, ";")
          ElseIf KeyID = Guid.Empty Then
            adapter.Fill(cemfuDataSet.FascicoloTecnico)
          Else
            ' Single key: FascicoloTecnico is loaded by the same KeyID as the document.
            adapter.FillByGUID(cemfuDataSet.FascicoloTecnico, KeyID)
            Dim rowFascicolo As cemfuDataSet.FascicoloTecnicoRow = Nothing
            ' The parent row is reachable through the relation only once the FascicoloTecnico row
            ' is loaded, which is why this lookup follows the fill.
            If Not IsNothing(rowdoc) Then rowFascicolo = rowdoc.FascicoloTecnicoRow
            If Not IsNothing(rowFascicolo) AndAlso rowFascicolo.RowState <> DataRowState.Deleted Then
              If Not rowFascicolo.IsGUIDP_MacchinaNull Then
                Dim GUIDP_Macchina As Guid = rowFascicolo.GUIDP_Macchina
              End If
            End If
          End If
        End Using
      End If

      If command.ChildTables.Contains("docFTMCDato") Then
        Using adapter As New docFTMCDatoTableAdapter
          If Not IsNothing(command.LoadParameters("docFTMCDato")) Then
            adapter.ClearBeforeFill = command.LoadParameters("docFTMCDato").ClearBeforeFill
            adapter.GetAdapter.FillLoadOption = command.LoadParameters("docFTMCDato").FillLoadOption
          End If

          If Not String.IsNullOrEmpty(KeyValues) Then
            ' In the list case the detail rows are filtered on their parent keys, so the same
            ' semicolon list of docFTMC GUIDs selects them.
            adapter.FillByParentList(cemfuDataSet.docFTMCDato, KeyValues, ";")
          ElseIf KeyID = Guid.Empty Then
            adapter.Fill(cemfuDataSet.docFTMCDato)
          Else
            adapter.FillByMCGUID(cemfuDataSet.docFTMCDato, KeyID)
          End If
        End Using
      End If

      If command.ChildTables.Contains("Norma") Then
        Using adapter As New NormaTableAdapter
          If Not IsNothing(command.LoadParameters("Norma")) Then
            adapter.ClearBeforeFill = command.LoadParameters("Norma").ClearBeforeFill
            adapter.GetAdapter.FillLoadOption = command.LoadParameters("Norma").FillLoadOption
          End If
          ' GUIDNorma starts non-empty, so this skips the load only when the document row carries
          ' an empty GUID_Norma.
          If Not GUIDNorma = Guid.Empty Then
            adapter.FillByNormaGUID(cemfuDataSet.Norma, GUIDNorma)
          End If
        End Using
      End If

      'carico il viewer dei dati per il report
      'se fill index passo keyID a empty e non carico nulla
      If command.ChildTables.Contains("ReportHeaderViewer") AndAlso Not KeyID = Guid.Empty Then
        Using adapter As New ReportHeaderViewerTableAdapter
          If Not IsNothing(command.LoadParameters("ReportHeaderViewer")) Then
            adapter.ClearBeforeFill = command.LoadParameters("ReportHeaderViewer").ClearBeforeFill
            adapter.GetAdapter.FillLoadOption = command.LoadParameters("ReportHeaderViewer").FillLoadOption
          End If
          ' Reached only for a single key; an index-style load with no KeyID loads no report
          ' header.
          adapter.FillByDocGUID(cemfuDataSet.ReportHeaderViewer, KeyID)

          Dim viewerrow As ReportHeaderViewerRow = cemfuDataSet.ReportHeaderViewer.FindByDocGUID(KeyID)
          ' When the header row has flLinea set, its MacchinaGUID is used to load the Macchina
          ' rows through FillByLineaGUID.
          If Not IsNothing(viewerrow) AndAlso viewerrow.RowState <> DataRowState.Deleted AndAlso Not viewerrow.IsflLineaNull AndAlso viewerrow.flLinea Then
            Dim GuidMacchina As Guid = viewerrow.MacchinaGUID
            Using AdapterMacc As New MacchinaTableAdapter
              AdapterMacc.FillByLineaGUID(cemfuDataSet.Macchina, GuidMacchina)
            End Using
          End If

        End Using
      End If

    End If

    ' Runs whether or not BeforeFill allowed the load.
    DataObjectHelper.AfterFill(Me, ds, command)

    Return ds

  End Function

#End Region

#Region " Companions "

  Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
    Get
      Return m_companions
    End Get
  End Property

#End Region

#Region " Update "

  ''' <summary>
  ''' Saves in dependency order: inserts and changes go parent first, deletes go child first, so
  ''' foreign keys hold at every step.
  ''' </summary>
  Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

    Dim cemfuDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)
    If DataObjectHelper.BeforeUpdate(Me, cemfuDataSet, command) Then

      Dim RowsAffected As Integer = 0
      Dim Message As String = " returns "

      Try
        'se l'utente ha scelto di permettere l'update gerarchico procedo in ordine di dipendenza
        'avendo prima salvato la parent, poi la child e così discendendo dall'alto verso il basso,
        'ottimizzazzione che vale la pena mettere in atto per database fortemente relazionali come nel nostro caso 

        Using da As New docFTMCTableAdapter

          If command.ChildTables.Contains("FascicoloTecnico") Then
            Using da2 As New FascicoloTecnicoTableAdapter
              ' FascicoloTecnico inserts and changes go first because docFTMC rows refer to
              ' FascicoloTecnico rows.
              RowsAffected = da2.Update(cemfuDataSet.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
              Message &= " FascicoloTecnico=" & RowsAffected
            End Using
          End If

          ' Select with a DataViewRowState filter returns only the rows in those states, so each
          ' Update call writes one kind of change.
          RowsAffected = da.Update(cemfuDataSet.docFTMC.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
          Message &= " docFTMC=" & RowsAffected

          If command.ChildTables.Contains("docFTMCDato") Then

            Using da1 As New docFTMCDatoTableAdapter
              ' Detail inserts and changes follow the docFTMC inserts they depend on.
              RowsAffected = da1.Update(cemfuDataSet.docFTMCDato.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
              Message &= " docFTMCDato=" & RowsAffected

              ' Detail deletes come before docFTMC deletes so that no detail row is left pointing
              ' at a removed document.
              RowsAffected = da1.Update(cemfuDataSet.docFTMCDato.Select(Nothing, Nothing, DataViewRowState.Deleted))
              Message &= " docFTMCDato=" & RowsAffected
            End Using

          End If

          ' Example message after a full save: " returns  FascicoloTecnico=1 docFTMC=2
          ' docFTMCDato=3 docFTMCDato=0 docFTMC=0 FascicoloTecnico=0"; docFTMCDato appears twice,
          ' first for inserts and changes, then for deletes.
          RowsAffected = da.Update(cemfuDataSet.docFTMC.Select(Nothing, Nothing, DataViewRowState.Deleted))
          Message &= " docFTMC=" & RowsAffected

          If command.ChildTables.Contains("FascicoloTecnico") Then
            Using da2 As New FascicoloTecnicoTableAdapter
              ' FascicoloTecnico deletes run last, after every row that could refer to them is
              ' gone.
              RowsAffected = da2.Update(cemfuDataSet.FascicoloTecnico.Select(Nothing, Nothing, DataViewRowState.Deleted))
              Message &= " FascicoloTecnico=" & RowsAffected
            End Using
          End If
        End Using

      Catch ex As System.Data.DBConcurrencyException
        ' Add concurrency error to return message for display by the client.
        '-------------------------------------------------------------------
        Dim dataRow As DataRow
        dataRow = ex.Row
        ' Shows the database, original and proposed values side by side; the database part comes
        ' out empty when the conflicting row is not a docFTMCRow or no longer exists.
        Message &= " " & ex.Message & Environment.NewLine & _
          "Database  : " & priGetRowData(priGetCurrentRowInDB(TryCast(dataRow, cemfuDataSet.docFTMCRow)), DataRowVersion.Default) & Environment.NewLine & _
          "Originale : " & priGetRowData(dataRow, DataRowVersion.Original) & Environment.NewLine & _
          "Proposta  : " & priGetRowData(dataRow, DataRowVersion.Current)

        command.LastException = ex
        'filtro per ovverride del messaggio usando commandState >= a 666
        'che fa comparire il messaggio di errore a prescindere nel client
        'per fare l'override nel SAVING dell'oggetto nella form
        command.CommandState = enDataObjectCommandState.Aborted

      Catch ex As Exception
        Message &= " " & ex.Message

        command.LastException = ex
        'filtro per ovverride del messaggio usando commandState >= a 666
        'che fa comparire il messaggio di errore a prescindere nel client
        'per fare l'override nel SAVING dell'oggetto nella form
        command.CommandState = enDataObjectCommandState.Aborted

      Finally
        ' Runs on success and on failure, so ReturnValue always carries the counts collected up to
        ' the point of failure.
        command.ReturnValue = Message
      End Try

    End If

    ' Called even when BeforeUpdate refused the update.
    DataObjectHelper.AfterUpdate(Me, cemfuDataSet, command)

    Return ds

  End Function

#Region " private Helper "

  ''' <summary>
  ''' Concatenates every column value of the requested version in braces, e.g. "{g1} {abc} {} "
  ''' where DBNull gives an empty pair.
  ''' </summary>
  Private Function priGetRowData(custRow As DataRow, RowVersion As DataRowVersion) As String

    Dim i As Integer = 0
    Dim rowItem As String = String.Empty

    ' Added rows have no Original version and deleted rows no Current version; the empty result
    ' avoids an exception when those are read.
    If IsNothing(custRow) OrElse Not custRow.HasVersion(RowVersion) Then Return rowItem

    While i < custRow.Table.Columns.Count
      rowItem &= "{" & custRow(i, RowVersion).ToString & "} "
      i += 1
    End While

    Return rowItem

  End Function

  ''' <summary>
  ''' Reloads the conflicting document into a separate table, so the dataset being saved is left
  ''' untouched.
  ''' </summary>
  Private Function priGetCurrentRowInDB(RowWithError As cemfuDataSet.docFTMCRow) As cemfuDataSet.docFTMCRow

    If IsNothing(RowWithError) Then Return Nothing
    Dim KeyGUID As Guid
    If RowWithError.RowState = DataRowState.Deleted Then
      ' A deleted row throws on reading current values, so its key comes from the Original
      ' version.
      KeyGUID = CType(RowWithError("GUID", DataRowVersion.Original), Guid)
    Else
      KeyGUID = RowWithError.GUID
    End If

    Dim MyConflictedData As cemfuDataSet.docFTMCDataTable = New cemfuDataSet.docFTMCDataTable
    Using da As New docFTMCTableAdapter
      da.FillByMCGUID(MyConflictedData, KeyGUID)
    End Using
    ' Returns Nothing when the record no longer exists in the database.
    Return MyConflictedData.FindByGUID(KeyGUID)

  End Function

#End Region

#End Region

#Region " Execute "

  ''' <summary>
  ''' Dispatches named commands; the name is compared in lower case, so "FillIndex" and "fillindex"
  ''' both match, and any other name does nothing between the Before and After hooks.
  ''' </summary>
  Public Function Execute( _
    ds As DataSet, _
    command As DataObjectCommand) _
    As DataSet Implements IDataObject(Of DataSet).Execute

    Dim cemfuDataSet As cemfuDataSet = TryCast(ds, cemfuDataSet)
    ' When ds is not a cemfuDataSet a new empty one is passed to the hooks and returned, while
    ' FillIndex still receives the original ds.
    If IsNothing(cemfuDataSet) Then cemfuDataSet = New cemfuDataSet
    If DataObjectHelper.BeforeExecute(Me, cemfuDataSet, command) Then

      Dim Method As String = command.Name.ToLower

      Select Case Method
        Case "fillindex"
          command.ReturnValue = FillIndex(ds, command)
      End Select

    End If

    DataObjectHelper.AfterExecute(Me, cemfuDataSet, command)

    Return CType(cemfuDataSet, DataSet)

  End Function

#End Region

#Region " Properties "

  Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
    Get
      Return fFactoryParent
    End Get
    Set(value As DataObjectFactory)
      fFactoryParent = value
    End Set
  End Property

  Public Property Table As String Implements IDataObject(Of DataSet).Table
    Get
      ' An empty or Nothing value, including one assigned through the setter, falls back to
      ' "docFTMC".
      If String.IsNullOrEmpty(sDataObjectTable) Then
        sDataObjectTable = "docFTMC"
      End If
      Return sDataObjectTable
    End Get
    Set(value As String)
      sDataObjectTable = value
    End Set
  End Property

#End Region

#End Region

#Region " Partial "

  ''' <summary>
  ''' Adds the selected docFTMC GUIDs to a clIndexDataset, passed in or created through
  ''' command.ReturnValue, and queues delete statements for them.
  ''' </summary>
  Public Function FillIndex(ds As DataSet, command As DataObjectCommand) As clIndexDataset

    '-------------------------- GESTIONE RIEMPIMENTO DEL DATASET DI INDICE -----------------------

    Dim KeyValues As String = String.Empty
    Dim KeyID As Guid = Guid.Empty

    If Not IsNothing(command.KeyValue) Then
      'command.KeyValue = Guid,

      If TypeOf command.KeyValue Is Guid Then
        KeyID = CType(command.KeyValue, Guid)
      Else
        KeyValues = command.KeyValue.ToString

        If Not String.IsNullOrEmpty(KeyValues) AndAlso Not KeyValues.Contains(";") Then
          ' A single value that is not a GUID returns the incoming index dataset, or a new one,
          ' without adding anything.
          If Not Guid.TryParse(KeyValues, KeyID) Then
            Dim cisUnchanged As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
            If cisUnchanged Is Nothing Then cisUnchanged = New clIndexDataset
            Return cisUnchanged
          End If
          KeyValues = String.Empty
        End If

      End If

    End If

    Dim cisDataset As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
    If cisDataset Is Nothing Then
      cisDataset = New clIndexDataset
    End If

    'Preparo per il multiUpdate (in attesa di data al multiple update)
    Dim strBuild As New Text.StringBuilder("SELECT GUID, GUID_Norma")
    Dim fromPart As New Text.StringBuilder(" FROM docFTMC")
    Dim itemListValue As Object = Nothing

    ' WithKeyValues stays False only for the unfiltered whole-table read, and then no delete
    ' statements are queued.
    Dim WithKeyValues As Boolean = False
    'Determino il tipo di fillindex da fare

    If Not String.IsNullOrEmpty(KeyValues) Then
      fromPart.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@ItemList, ';') ) ")
      itemListValue = KeyValues
      WithKeyValues = True
    ElseIf KeyID = Guid.Empty Then
      ' With no key, the list stored under "FascicoloTecnico" in the index dataset, if any,
      ' becomes the filter; with no such list there is no WHERE clause and every row is read.
      Dim docItemArray As Object = cisDataset("FascicoloTecnico")
      If Not String.IsNullOrEmpty(CType(docItemArray, String)) Then
        fromPart.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@ItemList, ';') ) ")
        itemListValue = CType(docItemArray, String)
        WithKeyValues = True
      End If
    Else
      ' Single key: the WHERE clause matches exactly that GUID.
      fromPart.AppendFormat(" WHERE GUID = '{0}' ", KeyID.ToString)
      WithKeyValues = True
    End If

    If Not IsNothing(fromPart) Then
      strBuild.Append(fromPart.ToString)
    End If

    ' Reports progress 0 before the query and 1 after it.
    App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("targhe di marcatura CE")), 0)
    Dim allGuid As StringBuilder = Nothing
    Using con As New SqlConnection(App.BaseApp.Current.ConnectionMan.MyConnection("doDocFTMC.FillIndex").ConnectionString)
      con.Open()
      Using sqlcmd As New SqlCommand(strBuild.ToString(), con)
        If Not IsNothing(itemListValue) Then
          sqlcmd.Parameters.AddWithValue("@ItemList", itemListValue)
        End If
        Dim resRead As SqlDataReader = sqlcmd.ExecuteReader()

        While resRead.Read()
          Dim GUIDKey As Guid = CType(resRead("GUID"), Guid)
          ' Each key gets an index row with its replacement GUID as returned by FindReplaceGUID.
          Dim GUIDReplKey As Guid = cisDataset.FindReplaceGUID(GUIDKey)
          cisDataset.AddIndexRow(GUIDKey, GUIDKey, GUIDReplKey, GUIDReplKey, "GUID", "docFTMC")

          ' Builds the semicolon list of keys read, e.g. "g1;g2;g3", without a leading separator.
          If IsNothing(allGuid) Then
            allGuid = New StringBuilder(1024)
          Else
            allGuid.Append(";")
          End If
          allGuid.Append(GUIDKey.ToString)
        End While

        resRead.Close()
      End Using
      con.Close()

    End Using
    App.BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("targhe di marcatura CE")), 1)
    command.Progress.UpdateProgressBar(String.Format(Constants.FILLINDEX_MASK, App.BaseApp.GetString("targhe di marcatura CE")), 1)

    ' allGuid stays Nothing when the query returns no rows, so nothing is stored, no child is
    ' indexed and no delete is queued.
    If Not IsNothing(allGuid) Then
      Dim listGuidString As String = allGuid.ToString
      '1. Tabelle Pure
      cisDataset("docFTMC") = listGuidString

      If command.ChildTables.Contains("docFTMCDato") Then
        Dim docFTMCDatoDO As IDataObject(Of DataSet) = Me.FactoryParent.Create(Of DataSet)("docFTMCDato")
        If Not docFTMCDatoDO Is Nothing Then
          ' The copied command keeps ChildTables and the other settings, clears KeyValue and
          ' carries the shared cisDataset, so both objects fill the same index.
          Dim cmdFillIndex As DataObjectCommand = command.GetCopy("FillIndex")
          cmdFillIndex.KeyValue = Nothing
          cmdFillIndex.ReturnValue = cisDataset
          docFTMCDatoDO.Execute(ds, cmdFillIndex)
        End If
      End If

      If WithKeyValues Then
        cisDataset.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "docFTMC", "GUID", listGuidString, ";"), App.BaseApp.GetString("targhe di marcatura CE"))
        ' The first arguments are the two largest Integer values; the queued statements remove
        ' attachment links and statistics rows tied to the same GUID list.
        cisDataset.AppendDeleteCommand(2147483646, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "relRTFAllegato", "GUIDP_RTFField", listGuidString, ";"), String.Format(Constants.RELSFORATTACH_MASK, App.BaseApp.GetString("targhe di marcatura CE")))
        cisDataset.AppendDeleteCommand(2147483647, String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", "Statistiche", "GUID", listGuidString, ";"), String.Format(Constants.STATSFOR_MASK, App.BaseApp.GetString("targhe di marcatura CE")))
      End If
    End If
    ' The same instance also remains reachable through any command whose ReturnValue it was.
    Return cisDataset

  End Function

#End Region 'Partial

End Class

#End Region
