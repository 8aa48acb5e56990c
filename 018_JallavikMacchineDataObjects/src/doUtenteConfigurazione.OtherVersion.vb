Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Datasets
Imports System.Text
Imports System.IO

<DataObject("cemfu.sqlclient", "UtenteConfigurazione")>
Public Class doUtenteConfigurazione
   Implements IDataObject(Of DataSet)

   Private lisCompanions As List(Of IDataObjectCompanion)
   Private cFactoryParent As DataObjectFactory
   Private sDataObjectTable As String

   Private cContatore As clContatore

   ''' <summary>
   ''' Carica dalla base dati le configurazioni di sistema.
   ''' </summary>
   ''' <param name="ds">Il contenitore in cui inserire le righe trovate sulla base dati.</param>
   ''' <param name="command">Il comando da eseguire</param>
   ''' <returns>Un DataSet conettente i dati richiesti.</returns>
   ''' <remarks></remarks>
   Public Function Fill(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet _
      Implements IDataObject(Of DataSet).Fill

      ' The body runs only when BeforeFill returns True, while AfterFill at the end runs in
      ' either case.
      If DataObjectHelper.BeforeFill(Me, ds, command) Then

         Dim dsCEM As cemfuDataSet = TryCast(ds, cemfuDataSet)

         ' retro-compatibilità
         If Not priFillLegacy(dsCEM, command) Then

            ' Reached only when the command name is not one that priFillLegacy handles.
            Using helper As New DataObjectCommandHelper(Of cemfuDataSet.UtenteConfigurazioneRow, cemfuDataSet.UtenteConfigurazioneDataTable)(command, AddressOf cmdhelper_Filter)

               Dim irow As Integer = 0

               Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()

                  ' The default load options are applied before the keyed fill.
                  If command.LoadParameters(String.Empty) IsNot Nothing Then
                     da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                     da.GetAdapter().FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
                  End If

                  Select Case helper.KeyType

                     Case enKeyType.Item
                        irow = da.FillByConfigurazioneGUID(dsCEM.UtenteConfigurazione, helper.SingleRecord)

                     Case enKeyType.Parent
                        irow = da.FillByUtenteGUID(dsCEM.UtenteConfigurazione, helper.SingleRecord)

                     Case enKeyType.ItemList
                        ' The key list is passed with ';' as separator, the same separator used
                        ' for multiple keys elsewhere in this class.
                        irow = da.FillByItemList(dsCEM.UtenteConfigurazione, helper.MultipleRecords, ";")

                     Case enKeyType.ParentList
                        irow = da.FillByParentList(dsCEM.UtenteConfigurazione, helper.MultipleRecords, ";")

                     Case Else
                        irow = da.Fill(dsCEM.UtenteConfigurazione)

                  End Select

                  ' dobbiamo aggiungere anche i parametri configurati Globalmente, ovvero quelli che non hanno GUIDP_Utente impostato.
                  If command.LoadParameters(Me.Table) IsNot Nothing _
                     AndAlso command.LoadParameters(Me.Table).Configuration("Global") IsNot Nothing Then

                     ' These table-specific options replace the ones set above for the global
                     ' fill. If ClearBeforeFill is True here, the user rows just loaded are
                     ' cleared before the global rows are added.
                     da.ClearBeforeFill = command.LoadParameters(Me.Table).ClearBeforeFill
                     da.GetAdapter().FillLoadOption = command.LoadParameters(Me.Table).FillLoadOption

                     irow = irow + da.FillByGlobal(dsCEM.UtenteConfigurazione)
                  End If

               End Using

            End Using

         End If

      End If

      DataObjectHelper.AfterFill(Me, ds, command)
      Return ds

   End Function

   Public Function Update(ByVal ds As DataSet, ByVal command As DataObjectCommand) As DataSet _
      Implements IDataObject(Of DataSet).Update

      If DataObjectHelper.BeforeUpdate(Me, ds, command) Then

         Using helper As New DataObjectCommandHelper(Of cemfuDataSet.UtenteConfigurazioneRow, cemfuDataSet.UtenteConfigurazioneDataTable)(command, AddressOf cmdhelper_Filter)

            Dim dsCemfu As cemfuDataSet = TryCast(ds, cemfuDataSet)
            Dim irow As Integer = 0
            ' The summary is returned in command.ReturnValue. For example, two modified rows
            ' and one deleted row could give
            ' "{TOTAL.UtenteConfigurazione=2;UPDATE.UtenteConfigurazione=2;TOTAL.UtenteConfigurazione=1;DELETE.UtenteConfigurazione=1;}".
            ' After an error, "!" and the message come before the closing brace.
            Dim sbStat As New StringBuilder("{")

            Try
               ' Aggiorniamo con tutte le righe modificate
               Dim rows() As cemfuDataSet.UtenteConfigurazioneRow = helper.Filter(dsCemfu.UtenteConfigurazione)
               If rows IsNot Nothing AndAlso rows.Length > 0 Then
                  sbStat.AppendFormat("TOTAL.{0}={1};", Me.Table, rows.Length)
                  ' A lone row is sent in whatever state it has unless it is Unchanged. With
                  ' several rows, only inserted and modified rows are sent here, and deletions
                  ' wait for the step below.
                  If rows.Length = 1 Then
                     Dim row As cemfuDataSet.UtenteConfigurazioneRow = rows(0)
                     If row.RowState <> DataRowState.Unchanged Then
                        Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                           irow = da.Update(row)
                        End Using
                        sbStat.AppendFormat("UPDATE.{0}={1};", Me.Table, irow)
                     End If
                  Else
                     rows = helper.Filter(dsCemfu.UtenteConfigurazione, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                     If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                           irow = da.Update(rows)
                        End Using
                        sbStat.AppendFormat("UPDATE.{0}={1};", Me.Table, irow)
                     End If
                  End If
               End If

               ' Togliamo solo le righe modificate perchè cancellate fisicamente sulla base dati.
               Dim enumer As cemfuDataSet.UtenteConfigurazioneRow() = DirectCast(dsCemfu.UtenteConfigurazione.Select(String.Empty, String.Empty, DataViewRowState.Deleted), cemfuDataSet.UtenteConfigurazioneRow())
               ' Deleted rows are taken from the whole table, not through the helper filter,
               ' and are sent after the inserts and updates.
               If enumer IsNot Nothing AndAlso enumer.Length > 0 Then
                  sbStat.AppendFormat("TOTAL.{0}={1};", Me.Table, enumer.Length)
                  Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                     irow = da.Update(enumer)
                  End Using
                  sbStat.AppendFormat("DELETE.{0}={1};", Me.Table, irow)
               End If

            Catch ex As System.Data.DBConcurrencyException
               ' Errors are not rethrown; the caller learns of them through CommandState and
               ' LastException. Changes sent before the error stay on the database.
               sbStat.Append("!")
               sbStat.Append(ex.Message)
               command.LastException = ex
               command.CommandState = enDataObjectCommandState.Aborted
            Catch exgen As System.Exception
               sbStat.Append("!")
               sbStat.Append(exgen.Message)
               command.LastException = exgen
               command.CommandState = enDataObjectCommandState.Aborted
            Finally
               sbStat.Append("}")
               command.ReturnValue = sbStat.ToString()
            End Try

         End Using

      End If

      DataObjectHelper.AfterUpdate(Me, ds, command)
      Return ds

   End Function

   Public Function Execute(ByVal ds As System.Data.DataSet, ByVal command As DataObjectCommand) As System.Data.DataSet Implements IDataObject(Of System.Data.DataSet).Execute

      Dim cemDs As cemfuDataSet = TryCast(ds, cemfuDataSet)
      ' Handlers work on cemDs, but AfterExecute and the return use the ds that was passed in.
      ' Handler results therefore reach the caller through command.ReturnValue.
      If cemDs Is Nothing Then cemDs = New cemfuDataSet

      If DataObjectHelper.BeforeExecute(Me, cemDs, command) Then

         ' The name is matched in lower case. An unknown name does nothing beyond the before
         ' and after hooks.
         Select Case command.Name.ToLower()

            ' FillIndex replaces ReturnValue with the index dataset, reusing the one already
            ' there when it is a clIndexDataset.
            Case "fillindex" ' Ottimizzazione dell'indice delle preferenze
               command.ReturnValue = FillIndex(ds, command)

            Case "getmodelli"
               priGetModelli(cemDs, command)

            Case "setmodelli"
               priSetModelli(cemDs, command)

            Case "getfilesharing"
               priGetFileSharing(cemDs, command)

            Case "setfilesharing"
               priSetFileSharing(cemDs, command)

            Case "setdemodate"
               command.ReturnValue = priSetDemoDate(cemDs, command)

            Case "setgloballogger"
               priSetGlobalLogger(cemDs, command)

         End Select

      End If

      DataObjectHelper.AfterExecute(Me, ds, command)
      Return ds

   End Function

   Public ReadOnly Property Companions() As List(Of IDataObjectCompanion) Implements IDataObject(Of System.Data.DataSet).Companions
      Get
         If lisCompanions Is Nothing Then lisCompanions = New List(Of IDataObjectCompanion)(10)
         Return lisCompanions
      End Get
   End Property

   Public Property FactoryParent() As DataObjectFactory Implements IDataObject(Of System.Data.DataSet).FactoryParent
      Get
         Return cFactoryParent
      End Get
      Set(ByVal Value As DataObjectFactory)
         cFactoryParent = Value
      End Set
   End Property

   Public Property Table() As String Implements IDataObject(Of System.Data.DataSet).Table
      Get
         ' An empty or Nothing name falls back to "UtenteConfigurazione".
         If String.IsNullOrEmpty(sDataObjectTable) Then sDataObjectTable = "UtenteConfigurazione"
         Return sDataObjectTable
      End Get
      Set(ByVal value As String)
         sDataObjectTable = value
      End Set
   End Property

   ''' <summary>
   ''' Gestisce l'evento che applica eventuali filtri "specializzati" all'help bindato.
   ''' </summary>
   ''' <param name="sender">Helper generico sul cui comando è impostato il dataobject</param>
   ''' <param name="e">Parametri da/verso il chiamante dell'evento.</param>
   Private Sub cmdhelper_Filter(sender As DataObjectCommandHelper(Of cemfuDataSet.UtenteConfigurazioneRow, cemfuDataSet.UtenteConfigurazioneDataTable), e As DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.UtenteConfigurazioneRow, cemfuDataSet.UtenteConfigurazioneDataTable))

      ' qui arrivano solo Item, ItemList, Parent, ParentList
      ' perchè le NoFilterRowKey e UndefinedKey sono smartizzate a monte del dataobject.

      ' filtro sulla GUID di configurazione
      ' oppure sulla GUIDP_Utente da cui deriva la/le configurazioni utente )
      Dim sbfilter As New StringBuilder(1024)

      ' Dobbiamo ritornare la riga del contesto generale anche se richiesto 
      ' singolarmente o se richiesto per singola GUIDP_Utente
      Dim useGlobal As Boolean = False
      ' With the "Global" configuration, rows without GUIDP_Utente pass every filter. This
      ' keeps the global rows added by FillByGlobal alongside the requested ones.
      If sender.Parent.LoadParameters(Table) IsNot Nothing Then
         useGlobal = sender.Parent.LoadParameters(Table).Configuration("Global") IsNot Nothing
      End If

      Select Case sender.KeyType

         Case enKeyType.Item

            ' Filtro per GUID interno
            sbfilter.AppendFormat(" GUID = '{0}' ", sender.SingleRecord)
            If useGlobal Then sbfilter.Append(" OR GUIDP_Utente IS NULL ")

         Case enKeyType.Parent

            sbfilter.AppendFormat(" GUIDP_Utente = '{0}' ", sender.SingleRecord)
            If useGlobal Then sbfilter.Append(" OR GUIDP_Utente IS NULL ")

         Case enKeyType.ItemList

            ' Filtro per GUID interne
            sbfilter.AppendFormat(" ( '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ) ", sender.MultipleRecords)
            If useGlobal Then sbfilter.Append(" OR GUIDP_Utente IS NULL ")

         Case enKeyType.ParentList

            sbfilter.AppendFormat(" ( '{0}' LIKE '%' + CONVERT(ISNULL(GUIDP_Utente,''),'System.String') + '%' ) ", sender.MultipleRecords)
            If useGlobal Then sbfilter.Append(" OR GUIDP_Utente IS NULL ")

         Case Else
            ' Without "Global" the filter stays empty, and Select returns every row in the
            ' requested state.
            If useGlobal Then sbfilter.Append(" GUIDP_Utente IS NULL ")

      End Select

      ' DataViewRowState.None means no state was asked for, and Select then returns the current
      ' rows.
      If e.State = DataViewRowState.None Then
         e.Rows = DirectCast(e.Table.Select(sbfilter.ToString(), e.Order), cemfuDataSet.UtenteConfigurazioneRow())
      Else
         e.Rows = DirectCast(e.Table.Select(sbfilter.ToString(), e.Order, e.State), cemfuDataSet.UtenteConfigurazioneRow())
      End If

   End Sub

   ''' <summary>
   ''' Carica dalla base dati le configurazioni di sistema.
   ''' </summary>
   ''' <param name="ds">Il contenitore in cui inserire le righe trovate sulla base dati.</param>
   ''' <param name="command">Il comando da eseguire</param>
   ''' <returns>Un clIndexDataset conettente gli indici di sostituzione delle GUID.</returns>
   ''' <remarks></remarks>
   Public Function FillIndex(ByVal ds As DataSet, ByVal command As DataObjectCommand) As clIndexDataset

      ' Builds the GUID replacement index for an import. Every selected configuration gets a
      ' new GUID, its parent is mapped through the index, and deletes of the old rows are
      ' queued.
      Dim cKeyValue As String = String.Empty
      Dim gKeyValue As Guid = Guid.Empty
      ' Ci possono essere più chiavi se commiste a livello parentGUID
      If command.KeyValue IsNot Nothing Then
         ' A single GUID string is parsed with New Guid, which throws on malformed text. Only
         ' text containing ';' is kept as a list.
         If TypeOf (command.KeyValue) Is Guid Then
            gKeyValue = DirectCast(command.KeyValue, Guid)
         Else
            ' Possiamo avere più chiavi passate separate da ;
            cKeyValue = command.KeyValue.ToString()
            If Not String.IsNullOrEmpty(cKeyValue) AndAlso Not cKeyValue.Contains(";") Then
               gKeyValue = New Guid(cKeyValue)
               cKeyValue = String.Empty
            End If
         End If
      End If

      ' Reusing the index from ReturnValue makes parent replacements from tables indexed
      ' earlier, such as Utente, available to FindReplaceGUID.
      Dim dsIndex As clIndexDataset = TryCast(command.ReturnValue, clIndexDataset)
      If dsIndex Is Nothing Then dsIndex = New clIndexDataset()

      Dim sbSql As New StringBuilder("SELECT GUID, GUIDP_Utente")
      Dim sbWhere As New StringBuilder(" FROM UtenteConfigurazione")
      Dim bNeedDelete As Boolean = False
      Dim sKeysParam As String = Nothing
      If Not String.IsNullOrEmpty(cKeyValue) Then
         sbWhere.Append(" WHERE GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Keys, ';') ) ")
         sKeysParam = cKeyValue
         bNeedDelete = True

      ElseIf gKeyValue = Guid.Empty Then

         ' dsIndex("Utente") holds the ';' list of user GUIDs indexed earlier, stored the same
         ' way this method stores its own list under UtenteConfigurazione.
         Dim allParent As Object = dsIndex("Utente")
         If Not String.IsNullOrEmpty(CStr(allParent)) Then
            sbWhere.Append(" WHERE GUIDP_Utente IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@Keys, ';') ) ")
            sKeysParam = CStr(allParent)
            bNeedDelete = True
         Else
            ' In unica istruzione per ogni GUIDP_Utente  uguale a GUID ultima nuova in utente prendiamo solo 
            ' l'ultima configurazione ( presumibilmente per l'import con una utenza cloud ) altrimenti butta troppa roba...
            sbWhere.AppendFormat(" WHERE GUIDP_Utente = '{0}' ", dsIndex.GetLastItemGUID("Utente").ToString())
            bNeedDelete = True
         End If


      Else
         sbWhere.AppendFormat(" WHERE GUID = '{0}' ", gKeyValue.ToString())
         bNeedDelete = True
      End If

      If sbWhere IsNot Nothing Then
         sbSql.Append(sbWhere.ToString())
      End If

      ' Progress for this table is reported as 0 before the query and 1 after the reader is
      ' done.
      BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", _
      String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("configurazioni utente")), 0)

      Dim sbGuids As StringBuilder = Nothing
      Using con As New SqlClient.SqlConnection(BaseApp.Current.ConnectionMan.MyConnection("doUtenteConfigurazione.FillIndex").ConnectionString)
         con.Open()
         Using cmd As New SqlClient.SqlCommand(sbSql.ToString(), con)
            If sKeysParam IsNot Nothing Then cmd.Parameters.AddWithValue("@Keys", sKeysParam)
            Dim rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Do While rdr.Read()
               Dim gOldGUID As Guid = CType(rdr("GUID"), Guid)
               Dim gnewGUID As Guid = Guid.NewGuid()
               Dim gOldGUIDP As Guid = If(rdr.IsDBNull(rdr.GetOrdinal("GUIDP_Utente")), Guid.Empty, CType(rdr("GUIDP_Utente"), Guid))
               ' The parent's new GUID comes from the index, so users must be indexed before
               ' their configurations.
               Dim gNewGUIDP As Guid = dsIndex.FindReplaceGUID(gOldGUIDP)
               dsIndex.AddIndexRow(gOldGUID, gOldGUIDP, gnewGUID, gNewGUIDP, "GUIDP_Utente", "UtenteConfigurazione")
               ' Registering the pair lets tables indexed later map their references to these
               ' configurations.
               dsIndex.AppendReplaceGUID(gOldGUID, gnewGUID)
               ' sbGuids stays Nothing when no row is read; in that case nothing is stored and
               ' no delete is queued.
               If sbGuids Is Nothing Then
                  sbGuids = New StringBuilder(1024)
               Else
                  sbGuids.Append(";")
               End If
               sbGuids.Append(gOldGUID.ToString())
            Loop
            rdr.Close()
         End Using
         con.Close()
      End Using

      BaseApp.Current.GlobalLogger.LogLastProgressBar("FillIndex", _
      String.Format(Constants.FILLINDEX_MASK, BaseApp.GetString("configurazioni utente")), 1)

      If sbGuids IsNot Nothing Then

         Dim sGuids As String = sbGuids.ToString()

         dsIndex("UtenteConfigurazione") = sGuids

         ' Non abbiamo chiave specifica quindi dobbiamo rimuovere le righe dal server...
         If bNeedDelete Then
            ' Every branch above sets bNeedDelete, so deletes are queued whenever rows were
            ' read. The old GUIDs are inlined as a ';' list that dbo.F_Split splits on the
            ' server.
            dsIndex.AppendDeleteCommand(String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", _
                                                      "UtenteConfigurazione", "GUID", sGuids, ";"), BaseApp.GetString("configurazioni utente"))

            ' Attachment relations are matched on GUIDP_RTFField and statistics on GUID. These
            ' two get order values Int32.MaxValue - 1 and Int32.MaxValue, while the
            ' configuration delete above passes none.
            dsIndex.AppendDeleteCommand(Int32.MaxValue - 1, _
                                       String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", _
                                                     "relRTFAllegato", "GUIDP_RTFField", sGuids, ";"), _
                                       String.Format(Constants.RELSFORATTACH_MASK, BaseApp.GetString("configurazioni utente")))

            dsIndex.AppendDeleteCommand(Int32.MaxValue, _
                                       String.Format(" DELETE FROM {0} WHERE {1} IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split ('{2}', '{3}') ) ", _
                                                     "Statistiche", "GUID", sGuids, ";"), _
                                       String.Format(Constants.STATSFOR_MASK, BaseApp.GetString("configurazioni utente")))
         End If

      End If

      Return dsIndex
   End Function

   Public ReadOnly Property Contatore() As clContatore
      Get
         If cContatore Is Nothing Then
            cContatore = New clContatore(BaseApp.Current.ConnectionMan.MyConnection("doUtenteConfigurazione.clContatore").ConnectionString)
         End If
         Return cContatore
      End Get
   End Property



#Region " Gestione Vecchi DataObjectCommand - Da Togliere appena sono consistenti le applicazioni "

   ''' <summary>
   ''' Returns True when the command name is one of the legacy names, which tells Fill to skip
   ''' the keyed load. Names are compared as written, not lowered.
   ''' </summary>
   Private Function priFillLegacy(ByVal dsCEM As cemfuDataSet, ByVal command As DataObjectCommand) As Boolean

      Dim handeled As Boolean = True

      ' Ci possono essere più chiavi se commiste a livello parentGUID
      Dim gKeyValue As Guid = Guid.Empty
      If command.KeyValue IsNot Nothing Then
         If TypeOf (command.KeyValue) Is Guid Then
            gKeyValue = DirectCast(command.KeyValue, Guid)
         Else
            Dim sGUID As String = command.KeyValue.ToString()
            ' Possiamo avere più chiavi passate separate da ;
            If Not String.IsNullOrEmpty(sGUID) AndAlso Not sGUID.Contains(";") Then
               ' A key that does not parse becomes Guid.Empty instead of throwing.
               If Not Guid.TryParse(sGUID, gKeyValue) Then gKeyValue = Guid.Empty
            End If
         End If
      End If

      ' SPECIALIZED : gestiamo specificatamente alcune classi di oggetti
      Select Case command.Name

         Case "FillModelli"
            If gKeyValue = Guid.Empty Then gKeyValue = clUtente.CurrentUser.UserGUID
            ' No LoadParameters are applied here, so the adapter's defaults hold, including
            ' clearing the table before the fill.
            Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
               ' Riempiamo la tabella Configurazione con i dati degli utente
               da.FillByModelli(dsCEM.UtenteConfigurazione, gKeyValue)
            End Using

         Case "FillAvatar"
            If gKeyValue = Guid.Empty Then gKeyValue = clUtente.CurrentUser.UserGUID
            Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
               If command.LoadParameters(String.Empty) IsNot Nothing Then
                  da.ClearBeforeFill = command.LoadParameters(String.Empty).ClearBeforeFill
                  da.GetAdapter.FillLoadOption = command.LoadParameters(String.Empty).FillLoadOption
               End If
               ' The avatar is the "CEM419.Utente.Logo" record of the key user, or of the
               ' current user when no key is given.
               da.FillByDato(dsCEM.UtenteConfigurazione, "CEM419.Utente.Logo", gKeyValue)
            End Using

         Case "FillFileSharing"
            ' With a key, only that parent's sharing record is loaded. Without one, the records
            ' are loaded by Dato alone.
            If gKeyValue <> Guid.Empty Then
               Using da1 As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                  da1.FillByDato(dsCEM.UtenteConfigurazione, "CEM441.fraBLOB.Files.Sharing", gKeyValue)
               End Using
            Else
               Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
                  da.FillByDatoOnly(dsCEM.UtenteConfigurazione, "CEM441.fraBLOB.Files.Sharing")
               End Using
            End If

         Case Else
            handeled = False

      End Select

      Return handeled
   End Function

   ''' <summary>
   ''' Ricerca il datoconfigurazione "CEM433.Utente.TextModels", nel DataSet verifica che 
   ''' la tabella "TextModels" sia presente e nel caso tenta di popolarla col contenuto del campo memo Valore.
   ''' </summary>
   ''' <param name="ds2">DataSet in cui caricare le configurazioni utente.</param>
   ''' <param name="command">Comando con il DataSet di configurazione da modificare.</param>
   Private Sub priGetModelli(ByVal ds2 As cemfuDataSet, ByVal command As DataObjectCommand)

      ' Does nothing unless ReturnValue is a DataSet that already contains a TextModels table.
      If command.ReturnValue IsNot Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

         ' Dataset contenitore: già con le tabelle configurazione e textModels
         Dim dsConf As DataSet = DirectCast(command.ReturnValue, DataSet)

         ' Verifica se la tabella dei modelli esiste
         If dsConf.Tables.Contains("TextModels") Then

            Dim dco As New DataObjectCommand("FillModelli", command.KeyValue, New String() {"UtenteConfigurazione", "Statistiche"})
            ' The FillModelli name routes this fill through priFillLegacy.
            Me.Fill(ds2, dco)

            For Each dr As cemfuDataSet.UtenteConfigurazioneRow In ds2.UtenteConfigurazione.Rows
               If Not dr.IsValoreNull Then
                  Using sr As New StringReader(dr.Valore)
                     ' Each Valore is the XML written by priSetModelli, and its rows are read
                     ' into TextModels one record after another.
                     dsConf.Tables("TextModels").ReadXml(sr)
                  End Using
               End If
            Next

            ' Fondamentale sennò diventano tutte new
            dsConf.Tables("TextModels").AcceptChanges()

         End If

      End If

   End Sub

   ''' <summary>
   ''' Scarica le impostazioni nel formato [ViewName1].[fraName1].[Param1].Value
   ''' </summary>
   ''' <param name="ds2">DataSet delle configurazioni utente da aggiornare.</param>
   ''' <param name="command">Comando con il DataSet di configurazione con tabella TextModels già popolata.</param>
   ''' <remarks></remarks>
   Private Sub priSetModelli(ByVal ds2 As cemfuDataSet, ByVal command As DataObjectCommand)

      If command.ReturnValue IsNot Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

         Dim GuidParentGUID As Guid = Guid.Empty

         ' Dataset contenitore: già con le tabelle configurazione e textModels
         Dim dsConf As DataSet = DirectCast(command.ReturnValue, DataSet)

         ' Verifica se la tabella dei modelli esiste
         If dsConf.Tables.Contains("TextModels") Then

            ' Prendiamo la tabella dei modelli
            Dim dtM As DataTable = dsConf.Tables("TextModels")

            ' Prendiamo tutte le righe, anche nuove, modificate per completare importazione testi.
            ' A volte l'oggetto clutente non ha ancora la GUID per questo sono costretto a inviare
            ' in doUpdateModelli

            Dim dra() As DataRow = dtM.Select(String.Empty, String.Empty, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            If command.KeyValue IsNot Nothing AndAlso TypeOf (command.KeyValue) Is Guid Then
               GuidParentGUID = DirectCast(command.KeyValue, Guid)
            End If

            ' Cicliamo su tutte le righe dei modelli modificati.
            For Each dr As DataRow In dra

               Dim drCEM As cemfuDataSet.UtenteConfigurazioneRow = Nothing
               If dr.RowState = DataRowState.Added Then
                  drCEM = ds2.UtenteConfigurazione.NewUtenteConfigurazioneRow()

               ElseIf dr.RowState = DataRowState.Modified Then
                  ' Durante l'inportazione potremmo avere molti textmodel del medesimo utente dib cui la GUID è in 
                  ' alcuni casi diverse ma con ID uguale e quindi la riga è già stata messa del dataset. faccio prima un
                  ' trova con la GUID quindi se non trovo una riga con la chiave primaria GU ce la avevo messa un altro. Se 
                  ' ho trovato la GUID va bene.
                  drCEM = ds2.UtenteConfigurazione.FindByGUID(DirectCast(dr("GUID"), Guid))
                  If drCEM Is Nothing Then drCEM = ds2.UtenteConfigurazione.NewUtenteConfigurazioneRow()
               End If

               Try
                  drCEM.Dato = dr("Tipo").ToString()
                  drCEM.GUID = CType(dr("GUID"), Guid)
                  If GuidParentGUID <> Guid.Empty And drCEM.IsGUIDP_UtenteNull Then
                     drCEM.GUIDP_Utente = GuidParentGUID
                  ElseIf GuidParentGUID = Guid.Empty Then
                     drCEM.SetGUIDP_UtenteNull()
                  End If
                  drCEM.ID = CInt(dr("ID"))

                  ' Solo le colonne modificate, quindi che hanno generato questo aggiornamento
                  ' Preparo a mano via XML senza creare tabelle temporanee. E' sufficiente mettere 
                  ' IgnoreSchema perchè mantiene come schema quello della colonna di destinazione, non 
                  ' va in errore anzi fa la conversione, vedi come interpreta le date in formato UTC in formato string...
                  Dim dtnew As DataTable = New DataView(dtM, "GUID = '" + drCEM.GUID.ToString + "'", Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent).ToTable()

                  Using sw As New StringWriter()
                     dtnew.WriteXml(sw, XmlWriteMode.IgnoreSchema)
                     sw.Flush()
                     drCEM.Valore = sw.ToString()
                  End Using

               Catch ex As Exception
                  ' Clearing drCEM keeps a half-filled row out of the table. The error is
                  ' logged and the loop goes on.
                  drCEM = Nothing
                  BaseApp.Current.GlobalLogger.Append(ex)
               Finally
                  ' The row is added only when no row with its GUID exists yet, because adding
                  ' a second row with the same primary key throws.
                  If drCEM IsNot Nothing AndAlso ds2.UtenteConfigurazione.FindByGUID(drCEM.GUID) Is Nothing Then ds2.UtenteConfigurazione.AddUtenteConfigurazioneRow(drCEM)
               End Try

            Next

            ' Facciamo gli update richiesti.
            Dim udoc As New DataObjectCommand("UpdateModelli", Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
            ' All collected rows are saved with a single Update.
            Me.Update(ds2, udoc)
            If udoc.CommandState = enDataObjectCommandState.Aborted Then
               command.LastException = udoc.LastException
               command.CommandState = udoc.CommandState
            End If

         End If
      End If

   End Sub

   ''' <summary>
   ''' Verifica se la tabella dei profili esiste e se è presente carica i dati
   ''' dalla base dati, decifrandoli.
   ''' </summary>
   ''' <param name="ds2">DataSet in cui caricare le configurazioni utente.</param>
   ''' <param name="command">Comando con il DataSet di configurazione.</param>
   Private Sub priGetFileSharing(ByVal ds2 As cemfuDataSet, ByVal command As DataObjectCommand)

      If command.ReturnValue IsNot Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

         Dim dsConf As DataSet = DirectCast(command.ReturnValue, DataSet)
         If dsConf.Tables.Contains("Profiles") Then

            ' With no key, the legacy fill loads the sharing records of every parent.
            Dim dco As New DataObjectCommand("FillFileSharing", Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
            Me.Fill(ds2, dco)

            For Each dr As cemfuDataSet.UtenteConfigurazioneRow In ds2.UtenteConfigurazione.Rows

               If Not dr.IsValoreNull Then

                  ' A null parent is decrypted with Guid.Empty, which is the key
                  ' priSetFileSharing uses for global profiles.
                  Dim parentGUID As Guid = If(dr.IsGUIDP_UtenteNull, Guid.Empty, dr.GUIDP_Utente)
                  Dim sdec As String = (New clTripleDES("<TRIPLEDES_PASSPHRASE>", parentGUID)).Decrypt(dr.Valore)
                  Using sr As New StringReader(sdec)
                     ' Profiles of all parents end up in the one table.
                     dsConf.Tables("Profiles").ReadXml(sr)
                     sr.Close()
                  End Using

               End If

            Next

            ' Puliamo tutto così da poter ricrare l'ambiente
            dsConf.Tables("Profiles").AcceptChanges()

         End If

      End If

   End Sub

   ''' <summary>
   ''' Salva sulla base dati, cifrati per utente, i profili di condivisione file.
   ''' </summary>
   ''' <param name="ds2">DataSet delle configurazioni utente da aggiornare.</param>
   ''' <param name="command">Comando con il DataSet di configurazione contenente la tabella Profiles.</param>
   ''' <remarks></remarks>
   Private Sub priSetFileSharing(ByVal ds2 As cemfuDataSet, ByVal command As DataObjectCommand)

      If command.ReturnValue IsNot Nothing AndAlso TypeOf (command.ReturnValue) Is DataSet Then

         Dim dsConf As DataSet = DirectCast(command.ReturnValue, DataSet)
         If dsConf.Tables.Contains("Profiles") Then

            Dim dtProfiles As DataTable = dsConf.Tables("Profiles")

            ' Modifichiamo o inseriamo i profili nuovi
            Dim dt As New Dictionary(Of String, cemfuDataSet.UtenteConfigurazioneRow)(10)
            ' Ordiniamo su GUIDP_Utente desc così da trattare per primo 
            ' quello non nullo e cancellare anche dubbi vecchi dato Utente Nulllo
            Dim drSRC As DataRow() = dtProfiles.Select(String.Empty, " GUIDP_Utente DESC ")
            Dim strGUIDP_lastChecked As String = String.Empty
            For Each dr As DataRow In drSRC

               ' Global profiles are recognised only when their GUIDP_Utente reads as the
               ' Guid.Empty string. The key is later parsed back with New Guid, which fails on
               ' any other non-GUID text and skips that parent.
               Dim strGUIDP_cur As String = dr("GUIDP_Utente").ToString()
               If strGUIDP_cur <> strGUIDP_lastChecked Then

                  ' select sul valore cifrato.
                  Dim sQuery As String = If(strGUIDP_cur = Guid.Empty.ToString(), " GUIDP_Utente is null ", " GUIDP_Utente = '" + strGUIDP_cur + "'")

                  ' la GUIDP_Utente non è ancora stata controllata
                  Dim UtenteConfigsDest() As cemfuDataSet.UtenteConfigurazioneRow
                  ' Existing records are looked up only in ds2 as already loaded, for example
                  ' by getfilesharing. For a parent with no loaded row, a new record is created
                  ' beside any it already has on the database.
                  UtenteConfigsDest = DirectCast(ds2.UtenteConfigurazione.Select(sQuery, String.Empty), cemfuDataSet.UtenteConfigurazioneRow())

                  Dim drCEMChecked As cemfuDataSet.UtenteConfigurazioneRow = Nothing

                  ' Verifichiamo se è presente qualche GUIDP_Utente con più di un riga e nel 
                  ' caso le togliamo tenndone solo una e poi rimuovendo dalla lista di import quella già a DB
                  If UtenteConfigsDest IsNot Nothing AndAlso UtenteConfigsDest.Length > 0 Then
                     ' Only the first record of a parent is kept. Further ones are marked
                     ' deleted and removed from the database by the Update at the end.
                     For Each drCEM As cemfuDataSet.UtenteConfigurazioneRow In UtenteConfigsDest
                        If drCEMChecked Is Nothing Then
                           drCEMChecked = drCEM
                        Else
                           drCEM.Delete()
                        End If
                     Next
                  End If

                  ' Lo aggiungiamo anche se è nothing così verifichiamo che non bisogna aggiungere
                  dt.Add(strGUIDP_cur, drCEMChecked)
                  strGUIDP_lastChecked = strGUIDP_cur

               End If

            Next

            ' Togliamo il vecchio dalla memoria in modo da individuare chi è da aggiungere e aggiornare quindi qualsiasi valore
            For Each drCEM As cemfuDataSet.UtenteConfigurazioneRow In ds2.UtenteConfigurazione.Rows

               ' Elimiamo solo le righe vecchie
               If drCEM.RowState <> DataRowState.Deleted Then
                  ' Every row still in ds2.UtenteConfigurazione whose parent is not a key of dt
                  ' is deleted, whatever its Dato, so ds2 must hold only file-sharing records
                  ' when this runs. Null parents are compared as the Guid.Empty string, the
                  ' same form dt's keys take.
                  Dim strGUIDP_Utente As String = If(drCEM.IsGUIDP_UtenteNull, Guid.Empty.ToString(), drCEM.GUIDP_Utente.ToString())
                  If Not dt.ContainsKey(strGUIDP_Utente) Then drCEM.Delete()
               End If

            Next

            Dim sOldFilter As String = dsConf.Tables("Profiles").DefaultView.RowFilter
            For Each kp As KeyValuePair(Of String, cemfuDataSet.UtenteConfigurazioneRow) In dt
               Try

                  ' Ricaviamo la GUIDP_Utente su cui poi criptare.
                  Dim parentGUID As New Guid(kp.Key)
                  ' Prendiamo la riga valida che può essere nothing.
                  Dim drFound As cemfuDataSet.UtenteConfigurazioneRow = kp.Value

                  Dim ssave As String = String.Empty
                  ' l'utente potrebbe avere semplicemente cancellato un certo profilo
                  ' solo che lista di questo utente ora sarebbe vuota quindi result sarebbe vuota 
                  ' e quindi dalle pulizie iniziali avremmo rimosso l'utente lasciando come record ufficiale 
                  ' il primo cancellato. Non voglio perchè nel caso chiederà nuovamente all'importante che non 
                  ' essendoci nessuna voce andrebbe perso.
                  Dim sFil As String = String.Format(" GUIDP_Utente = '{0}' ", kp.Key)
                  ' Applichiamo il filtro all'intera tabella esistente.
                  dsConf.Tables("Profiles").DefaultView.RowFilter = sFil
                  ' Prendiamo le righe filtrate.
                  Dim dtUpd As DataTable = dsConf.Tables("Profiles").DefaultView.ToTable()

                  If dtUpd.Rows.Count > 0 Then

                     ' The cipher is built from the same constant and parent GUID as in
                     ' priGetFileSharing. Changing either side makes the stored records
                     ' unreadable.
                     Dim enc As New clTripleDES("<TRIPLEDES_PASSPHRASE>", parentGUID)

                     ' Facciamo l'encrypt delle righe aggiornate 
                     Using sw As New StringWriter()
                        dtUpd.WriteXml(sw, XmlWriteMode.IgnoreSchema)
                        ssave = enc.Encrypt(sw.ToString())
                        sw.Close()
                     End Using

                  End If

                  ' se il value è string.empty
                  ' se esisteva la riga la cancelliamo
                  If ssave = String.Empty Then

                     If drFound IsNot Nothing Then drFound.Delete()

                  Else

                     If drFound Is Nothing Then
                        drFound = ds2.UtenteConfigurazione.NewUtenteConfigurazioneRow()
                        drFound.Dato = "CEM441.fraBLOB.Files.Sharing"
                        ' GUID non ancora assegnata perchè ne devo prima creare una 
                        drFound.GUID = Guid.NewGuid()
                        If kp.Key = Guid.Empty.ToString() Then
                           drFound.SetGUIDP_UtenteNull()
                           ' New records take their ID from Contatore, with an empty filter for
                           ' the global record and a GUIDP_Utente filter for a user's record.
                           drFound.ID = CInt(Contatore.GetCounter(ds2.UtenteConfigurazione.TableName, String.Empty))
                        Else
                           drFound.GUIDP_Utente = parentGUID
                           drFound.ID = CInt(Contatore.GetCounter(ds2.UtenteConfigurazione.TableName, " GUIDP_Utente = '" + parentGUID.ToString() + "'"))
                        End If
                        drFound.Valore = ssave
                        ds2.UtenteConfigurazione.AddUtenteConfigurazioneRow(drFound)
                     Else
                        drFound.Valore = ssave
                     End If

                  End If

               Catch ex As Exception
                  ' A failure for one parent is logged and that parent is skipped. The others
                  ' are still saved by the Update below.
                  BaseApp.Current.GlobalLogger.Append(ex)
               End Try
            Next

            dsConf.Tables("Profiles").DefaultView.RowFilter = sOldFilter

            ' Facciamo gli update richiesti.
            Dim udoc As New DataObjectCommand("UpdateProfili", Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
            Me.Update(ds2, udoc)
            If udoc.CommandState = enDataObjectCommandState.Aborted Then
               command.LastException = udoc.LastException
               command.CommandState = udoc.CommandState
            End If

         End If
      End If

   End Sub

   ''' <summary>
   ''' impostiamo la data di inizio del periodo demo.
   ''' </summary>
   ''' <param name="ds2"></param>
   ''' <param name="command"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function priSetDemoDate(ByVal ds2 As cemfuDataSet, ByVal command As DataObjectCommand) As Boolean

      Dim bRet As Boolean = False

      Try

         ' Prendiamo il nome della configurazione e la impostiamo.
         If command.KeyValue IsNot Nothing AndAlso TypeOf (command.KeyValue) Is String Then
            Dim sKey As String = command.KeyValue.ToString()
            Dim sDate As String = clUtente.SystemUser.Configurazione(sKey)
            Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
               da.FillByDatoOnly(ds2.UtenteConfigurazione, sKey)
               Dim drUtenteConfigs() As cemfuDataSet.UtenteConfigurazioneRow
               drUtenteConfigs = DirectCast(ds2.UtenteConfigurazione.Select(" GUIDP_Utente IS NULL "), cemfuDataSet.UtenteConfigurazioneRow())
               If drUtenteConfigs IsNot Nothing Then
                  For Each drCEMConf As cemfuDataSet.UtenteConfigurazioneRow In drUtenteConfigs
                     drCEMConf.Valore = sDate
                  Next
               End If
               ' Only global rows take the value from the system user's configuration. The
               ' result is True when at least one row was written, and an exception is logged
               ' and gives False.
               bRet = (da.Update(drUtenteConfigs) > 0)
            End Using
         End If

      Catch ex As Exception
         bRet = False
         BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return bRet
   End Function

   ''' <summary>
   ''' Salva la configurazione del GlobalLogger della specifica utenza.
   ''' es: CEM470.GlobalLogger.Config.
   ''' </summary>
   ''' <param name="ds2"></param>
   ''' <param name="command"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function priSetGlobalLogger(ByVal ds2 As cemfuDataSet, ByVal command As DataObjectCommand) As Boolean
      Dim bRet As Boolean = False
      Try
         If command.ReturnValue IsNot Nothing AndAlso TypeOf (command.ReturnValue) Is clGlobalLogger Then

            Const parameter As String = "CEM470.GlobalLogger.Config"

            ' A Guid key saves the settings for that user; any other key saves the global
            ' record.
            Dim GUIDP_Utente As Guid = If(command.KeyValue IsNot Nothing AndAlso TypeOf (command.KeyValue) Is Guid,
                                          DirectCast(command.KeyValue, Guid), Guid.Empty)

            Dim ParValue As String = String.Empty
            DirectCast(command.ReturnValue, clGlobalLogger).Settings.SaveToJSON(ParValue)

            Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter()
               da.FillByDatoOnly(ds2.UtenteConfigurazione, parameter)

               Dim filterSql As String =
                  If(GUIDP_Utente = Guid.Empty, " GUIDP_Utente is null ",
                     String.Concat(" GUIDP_Utente = '", GUIDP_Utente.ToString(), "' "))

               Dim drUtenteConfigs() As cemfuDataSet.UtenteConfigurazioneRow
               drUtenteConfigs = DirectCast(ds2.UtenteConfigurazione.Select(filterSql), cemfuDataSet.UtenteConfigurazioneRow())
               ' Existing records for that owner are overwritten, and an empty value is stored
               ' as null. When none exist, one new record is added.
               If drUtenteConfigs IsNot Nothing AndAlso drUtenteConfigs.Length > 0 Then

                  For Each drCEMConf As cemfuDataSet.UtenteConfigurazioneRow In drUtenteConfigs
                     If Not String.IsNullOrEmpty(ParValue) Then
                        drCEMConf.Valore = ParValue
                     Else
                        drCEMConf.SetValoreNull()
                     End If
                  Next

               Else

                  Dim drNews As cemfuDataSet.UtenteConfigurazioneRow = DirectCast(ds2.UtenteConfigurazione.NewRow(), cemfuDataSet.UtenteConfigurazioneRow)

                  drNews.GUID = Guid.NewGuid()
                  drNews.Dato = parameter
                  drNews.ID = 0
                  drNews.Valore = ParValue

                  If GUIDP_Utente = Guid.Empty Then
                     drNews.SetGUIDP_UtenteNull()
                  Else
                     drNews.GUIDP_Utente = GUIDP_Utente
                  End If

                  ds2.UtenteConfigurazione.AddUtenteConfigurazioneRow(drNews)

               End If

            End Using

            Dim udoc As New DataObjectCommand("UpdateGlobalLoggerSettings", Nothing, New String() {"UtenteConfigurazione", "Statistiche"})
            Me.Update(ds2, udoc)
            If udoc.CommandState = enDataObjectCommandState.Aborted Then
               command.LastException = udoc.LastException
               command.CommandState = udoc.CommandState
            End If

         End If

      Catch ex As Exception
         bRet = False
         BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return bRet
   End Function
#End Region

   ''' <summary>
   ''' Companions and Contatore are created on first use.
   ''' </summary>
   Public Sub New()
      cContatore = Nothing
      lisCompanions = Nothing
      cFactoryParent = Nothing
      sDataObjectTable = String.Empty
   End Sub

End Class
