' Loads and saves the Societa table of a typed cemfuDataSet, together with its related tables
' fraBLOB, Utente, UtenteAutorizzazione, UtenteConfigurazione, UtenteSessione and Norma, through
' generated table adapters. Every public operation runs between DataObjectHelper Before and After
' calls, and a False from the Before call skips only the body. Fill loads Societa, either all rows
' or one by GUID. It then loads only the child tables named in command.ChildTables, and it hands
' fraBLOB to a second data object created by FactoryParent. Update writes inserts and edits first
' and deletions afterwards. Execute's "getsocietarow" calls Fill, creates any missing default
' users and authorizations, saves them through Update, and makes sure one Societa row exists
' before returning it.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports System.Data.SqlClient
Imports System.Text
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework
Imports Jallavik.Framework.Users

''' <summary>
''' Classe libreria accesso e modifica dati
''' </summary>
<DataObject("cemfu.sqlclient", "Societa")> _
Public Class doSocieta
    Implements IDataObject(Of DataSet)

    ''' <summary>
    ''' Stays Nothing until Companions is first read, which creates it with an initial capacity of
    ''' 10.
    ''' </summary>
    Private lisCompanions As List(Of IDataObjectCompanion) = Nothing
    ''' <summary>
    ''' Fill calls Create on this factory when fraBLOB is requested, so it must be assigned first or
    ''' that call throws a NullReferenceException.
    ''' </summary>
    Private cFactoryParent As DataObjectFactory = Nothing
    ''' <summary>
    ''' An empty or Nothing value makes the Table getter return "Societa".
    ''' </summary>
    Private sDataObjectTable As String = String.Empty

    ''' <summary>
    ''' Returns the same ds it was given. ds must be a cemfuDataSet. When BeforeFill returns False
    ''' nothing is loaded, but AfterFill still runs.
    ''' </summary>
    Public Function Fill(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Fill

        If DataObjectHelper.BeforeFill(Me, ds, command) Then

            'Ciclo di riempimento dell'evento daDataObjectCommandHelper

            Using cmdhelper As New DataObjectCommandHelper(Of cemfuDataSet.SocietaRow, cemfuDataSet.SocietaDataTable)(command, AddressOf cmdhelper_Filter)

                ' TryCast gives Nothing for any other DataSet type, and the first table access
                ' below would then throw.
                Dim ds2 As cemfuDataSet = TryCast(ds, cemfuDataSet)
                ' Holds the number of Societa rows returned by the adapter's fill. When it is
                ' zero, the fraBLOB load is skipped.
                Dim lPrimaryKey As Integer = 0
                ' Stays Guid.Empty when the command has no key, and that value selects the full
                ' load below.
                Dim sSingleRecord As Guid

                ' The key's string form must parse as a GUID. Otherwise the Guid constructor
                ' throws a FormatException.
                If command.KeyValue IsNot Nothing Then sSingleRecord = New Guid(command.KeyValue.ToString)

                'Ciclo di riempimento delle tabelle figlie fisiche

                Using da As New cemfuDataSetTableAdapters.SocietaTableAdapter


                    ' The entry with an empty name carries the load options for Societa itself.
                    ' When it is absent, the adapter keeps its own defaults.
                    If command.LoadParameters( String.Empty ) IsNot Nothing Then
                        da.ClearBeforeFill = command.LoadParameters( String.Empty).ClearBeforeFill
                        da.GetAdapter.FillLoadOption = command.LoadParameters( String.Empty).FillLoadOption
                    End If

                    ' An explicit key equal to Guid.Empty also loads every Societa row, exactly as
                    ' a missing key does.
                    If sSingleRecord = Guid.Empty Then
                        lPrimaryKey = da.Fill(ds2.Societa)
                    Else
                        lPrimaryKey = da.FillBySocietaGUID(ds2.Societa, sSingleRecord)
                    End If

                End Using

                'Carico fraBLOB se ce ne è bisogno
                If lPrimaryKey > 0 Then
                    If command.ChildTables.Contains("fraBLOB") Then

                        ' Stays Nothing when the table has no rows, and in that case no child load
                        ' happens.
                        Dim sbGUIDF_fraBlob As StringBuilder = Nothing

                        ' Collects every row now in ds2.Societa, including rows kept from earlier
                        ' fills when ClearBeforeFill is False. For example, two rows with GUIDs A
                        ' and B produce "A;B".
                        For Each rw As cemfuDataSet.SocietaRow In ds2.Societa
                            If sbGUIDF_fraBlob Is Nothing Then
                                sbGUIDF_fraBlob = New StringBuilder(rw.GUID.ToString)
                            Else
                                sbGUIDF_fraBlob.Append(";")
                                sbGUIDF_fraBlob.Append(rw.GUID.ToString)
                            End If
                        Next
                        If sbGUIDF_fraBlob IsNot Nothing Then
                            If command.ChildTables.Contains("fraBLOB") Then
                                ' The fraBLOB rows are loaded by a separate data object that the
                                ' factory creates by table name, not by an adapter in this class.
                                Dim doChild As IDataObject(Of DataSet) = FactoryParent.Create(Of DataSet)("fraBLOB", True, False)
                                ' The copy is named after the current command plus ".fraBLOB", and
                                ' it carries the semicolon-joined GUID list as its key. The next
                                ' two lines mark that key as a parent list and record Societa as
                                ' the parent.
                                Dim cm As DataObjectCommand = command.GetCopy(command.Name + ".fraBLOB", "fraBLOB", sbGUIDF_fraBlob.ToString)
                                cm.KeyType = enKeyType.ParentList
                                cm.LoadParameters(String.Empty).Configuration("Parent") = "Societa"
                                ' The child fills the same ds, so its rows land in ds2.fraBLOB
                                ' next to the Societa rows.
                                doChild.Fill(ds, cm)
                            End If
                        End If
                    End If
                End If

                'Ciclo di riempimento delle tabelle figlie fisiche
                If command.ChildTables.Contains("Utente") Then
                    ' Utente is loaded whole, not filtered by the Societa rows. Its load options
                    ' are looked up under the table name.
                    Using da As New cemfuDataSetTableAdapters.UtenteTableAdapter
                        If command.LoadParameters("Utente") IsNot Nothing Then
                            da.ClearBeforeFill = command.LoadParameters("Utente").ClearBeforeFill
                            da.GetAdapter.FillLoadOption = command.LoadParameters("Utente").FillLoadOption
                        End If
                        ' Exceptions from this table and the other child tables, except
                        ' UtenteSessione, propagate out of Fill. When that happens AfterFill is
                        ' not reached.
                        da.Fill(ds2.Utente)
                    End Using
                End If

                'Ciclo di riempimento delle tabelle figlie fisiche
                If command.ChildTables.Contains("UtenteAutorizzazione") Then
                    Using da As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                        If command.LoadParameters("UtenteAutorizzazione") IsNot Nothing Then
                            da.ClearBeforeFill = command.LoadParameters("UtenteAutorizzazione").ClearBeforeFill
                            da.GetAdapter.FillLoadOption = command.LoadParameters("UtenteAutorizzazione").FillLoadOption
                        End If
                        da.Fill(ds2.UtenteAutorizzazione)
                    End Using
                End If

                'Ciclo di riempimento delle tabelle figlie fisiche
                If command.ChildTables.Contains("UtenteConfigurazione") Then
                    Using da As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter
                        If command.LoadParameters("UtenteConfigurazione") IsNot Nothing Then
                            da.ClearBeforeFill = command.LoadParameters("UtenteConfigurazione").ClearBeforeFill
                            da.GetAdapter.FillLoadOption = command.LoadParameters("UtenteConfigurazione").FillLoadOption
                        End If
                        da.Fill(ds2.UtenteConfigurazione)
                    End Using
                End If


                'Ciclo di riempimento delle tabelle figlie fisiche
                Try
                    ' This is the only table load whose failure is caught. The error is logged and
                    ' Fill continues with Norma.
                    If command.ChildTables.Contains("UtenteSessione") Then
                        Using da As New cemfuDataSetTableAdapters.UtenteSessioneTableAdapter
                            If command.LoadParameters("UtenteSessione") IsNot Nothing Then
                                da.ClearBeforeFill = command.LoadParameters("UtenteSessione").ClearBeforeFill
                                da.GetAdapter.FillLoadOption = command.LoadParameters("UtenteSessione").FillLoadOption
                            End If
                            da.Fill(ds2.UtenteSessione)
                        End Using
                    End If
                Catch ex As Exception
                    App.BaseApp.Current.GlobalLogger.Append(ex)
                End Try

                'Ciclo di riempimento delle tabelle figlie fisiche
                If command.ChildTables.Contains("Norma") Then
                    Using da As New cemfuDataSetTableAdapters.NormaTableAdapter
                        If command.LoadParameters("Norma") IsNot Nothing Then
                            da.ClearBeforeFill = command.LoadParameters("Norma").ClearBeforeFill
                            da.GetAdapter.FillLoadOption = command.LoadParameters("Norma").FillLoadOption
                        End If
                        ' Norma is loaded through the adapter's FillByDIRSys query instead of a
                        ' plain Fill.
                        da.FillByDIRSys(ds2.Norma)
                    End Using
                End If
            End Using

        End If

        ' Runs even when BeforeFill vetoed the load.
        DataObjectHelper.AfterFill(Me, ds, command)

        Return ds

    End Function

    ''' <summary>
    ''' Returns the same ds. The per-table row counts go to command.ReturnValue. For example, with
    ''' Utente and fraBLOB requested, one new user and one edited company give " returns  Utente=1
    ''' fraBLOB=0 Societa=1 Societa=0 fraBLOB=0".
    ''' </summary>
    Public Function Update(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Update

        ' ds2 is Nothing when ds is not a cemfuDataSet, and it is passed on to the helper calls in
        ' that state.
        Dim ds2 As cemfuDataSet = TryCast(ds, cemfuDataSet)

        If DataObjectHelper.BeforeUpdate(Me, ds2, command) Then

            Dim lRowCount As Integer = 0
            ' Each table adds " Name=count", so the finished string reads as a list of counts
            ' after the leading text.
            Dim sReturns As String = " returns "

            Try

                'Ciclo di salvataggio delle tabelle figlie

                Using da As New cemfuDataSetTableAdapters.SocietaTableAdapter


                    ' Inserts and edits go out children first, then Societa, because a Societa row
                    ' points at fraBLOB through GUIDF_fraBlob and at Utente through
                    ' GUIDUtenteDefault. Deletions wait until every insert and edit is written,
                    ' Societa before fraBLOB. For Utente, UtenteAutorizzazione and
                    ' UtenteConfigurazione only added and modified rows are sent.
                    If command.ChildTables.Contains("Utente") Then
                        Using da2 As New cemfuDataSetTableAdapters.UtenteTableAdapter
                            ' Select with Added Or ModifiedCurrent returns only pending inserts
                            ' and edits. Deleted Utente rows are never sent by this method.
                            lRowCount = da2.Update(ds2.Utente.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            sReturns += " Utente=" & lRowCount
                        End Using
                    End If

                    If command.ChildTables.Contains("UtenteAutorizzazione") Then
                        Using da2 As New cemfuDataSetTableAdapters.UtenteAutorizzazioneTableAdapter
                            lRowCount = da2.Update(ds2.UtenteAutorizzazione.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            sReturns += " UtenteAutorizzazione=" & lRowCount
                        End Using
                    End If

                    If command.ChildTables.Contains("UtenteConfigurazione") Then
                        Using da2 As New cemfuDataSetTableAdapters.UtenteConfigurazioneTableAdapter
                            lRowCount = da2.Update(ds2.UtenteConfigurazione.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            sReturns += " UtenteConfigurazione=" & lRowCount
                        End Using
                    End If

                    If command.ChildTables.Contains("fraBLOB") Then
                        Using da2 As New cemfuDataSetTableAdapters.fraBLOBTableAdapter
                            ' fraBLOB inserts and edits go out before Societa, so any blob that a
                            ' Societa row references already exists.
                            lRowCount = da2.Update(ds2.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                            sReturns += " fraBLOB=" & lRowCount
                        End Using
                    End If


                    'Ciclo di salvataggio delle tabelle padre
                    lRowCount = da.Update(ds2.Societa.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))
                    ' Societa is always written, whatever ChildTables contains.
                    sReturns += " Societa=" & lRowCount

                    ' Deleted Societa rows are sent only after every insert and edit above has
                    ' been written.
                    lRowCount = da.Update(ds2.Societa.Select(Nothing, Nothing, DataViewRowState.Deleted))
                    sReturns += " Societa=" & lRowCount

                    'Ciclo di salvataggio delle tabelle figlie

                    Try
                        ' A failure deleting fraBLOB rows is only logged.
                        If command.ChildTables.Contains("fraBLOB") Then
                            Using da2 As New cemfuDataSetTableAdapters.fraBLOBTableAdapter
                                ' fraBLOB deletions run last, after the Societa rows that may
                                ' reference them are gone.
                                lRowCount = da2.Update(ds2.fraBLOB.Select(Nothing, Nothing, DataViewRowState.Deleted))
                                sReturns += " fraBLOB=" & lRowCount
                            End Using
                        End If
                    Catch ex As Exception
                        ' The command is not aborted here, and the fraBLOB count is missing from
                        ' ReturnValue.
                        App.BaseApp.Current.GlobalLogger.Append(ex)
                    End Try

                End Using

            Catch dbx As DBConcurrencyException

                ' Adapter updates already completed before the failure are not rolled back by this
                ' method.
                sReturns += " " + dbx.Message
                command.LastException = dbx
                ' The exception is not rethrown. Callers learn of the failure only through
                ' CommandState and LastException.
                command.CommandState = enDataObjectCommandState.Aborted

            Catch ex As Exception

                ' Any other exception is handled the same way and stops the remaining tables.
                sReturns += " " + ex.Message
                command.LastException = ex
                command.CommandState = enDataObjectCommandState.Aborted

            Finally

                ' Sets ReturnValue on success and on abort alike, so a partial list of counts
                ' shows how far the save got.
                command.ReturnValue = sReturns

            End Try

        End If

        ' Runs even when BeforeUpdate returned False.
        DataObjectHelper.AfterUpdate(Me, ds2, command)

        Return ds

    End Function

    ''' <summary>
    ''' When ds is Nothing or not a cemfuDataSet, a new cemfuDataSet is used and returned. Callers
    ''' must therefore use the return value, not their own argument.
    ''' </summary>
    Public Function Execute(ds As DataSet, command As DataObjectCommand) As DataSet Implements IDataObject(Of DataSet).Execute

        Dim ds2 As cemfuDataSet = TryCast(ds, cemfuDataSet)

        If ds2 Is Nothing Then ds2 = New cemfuDataSet

        If DataObjectHelper.BeforeExecute(Me, ds2, command) Then

            ' Command names are compared case-insensitively. Any other name does nothing between
            ' the Before and After calls.
            Select Case command.Name.ToLower

                Case "getsocietarow"

                    Dim row As cemfuDataSet.SocietaRow = Nothing
                    Dim lGoUp As Boolean = False

                    Try
                        'eesgui la sincrornizzazione
                        Using cmd As New DataObjectCommand("SyncSocieta", Nothing, New String() {"Societa", "fraBLOB", "Utente", "UtenteAutorizzazione", "UtenteConfigurazione", "Norma", "Statistiche"})

                            ' UtenteSessione is loaded only when the caller's own command asks for
                            ' it.
                            If command.ChildTables.Contains("UtenteSessione") Then cmd.ChildTables.Add("UtenteSessione")
                            ' The sync command has no KeyValue, so Fill loads every Societa row
                            ' together with the listed child tables.
                            Me.Fill(ds2, cmd)

                        End Using


                        ' Fewer than two system users triggers priCreateUtenti. For example, with
                        ' only the admin row present the count is 1, so admin is reset and guest
                        ' is added.
                        If ds2.Utente.Select(" SYS = True ").Length < 2 Then
                            'eseguo la creazione degli utenti di base


                            lGoUp = priCreateUtenti(ds2)

                            'eseguo la creazione delle autorizzazioni di base
                            If lGoUp Then

                                ' Authorizations are created only after users succeed, because
                                ' priCreateAut works over the rows in ds2.Utente.
                                lGoUp = priCreateAut(ds2)

                                If lGoUp Then
                                    Using cmd As New DataObjectCommand("SaveUtenti", Nothing, New String() {"UtenteAutorizzazione", "Utente", "Societa", "Statistiche"})
                                        ' The save includes Societa, so any pending Societa
                                        ' changes already in ds2 are written together with the
                                        ' users.
                                        Me.Update(ds2, cmd)
                                    End Using
                                End If

                            End If

                        ElseIf ds2.Utente.Count * clAutorizzazioneUtente.GruppoOperazioniMassimo > ds2.UtenteAutorizzazione.Count Then

                            'eseguo la creazione autorizzazioni mancanti


                            lGoUp = priCreateAut(ds2)

                            'eseguo la creazione delle autorizzazioni di base
                            If lGoUp Then
                                ' Reached when the user count times GruppoOperazioniMassimo
                                ' exceeds the number of authorization rows. priCreateAut adds rows
                                ' only for users that have none.
                                Using cmd As New DataObjectCommand("SaveUtenti", Nothing, New String() {"UtenteAutorizzazione", "Utente", "Societa", "Statistiche"})
                                    Me.Update(ds2, cmd)
                                End Using
                            End If

                        Else

                            ' Users and authorizations are already sufficient, so execution goes
                            ' straight to the Societa check.
                            lGoUp = True

                        End If

                        If lGoUp Then
                            ' With several Societa rows, the first row in table order is returned.
                            If ds2.Societa.Rows.Count >= 1 Then
                                row = CType(ds2.Societa.Rows(0), cemfuDataSet.SocietaRow)
                            Else
                                ' The table is empty here, so after a successful add Rows(0) below
                                ' is the new default row.
                                lGoUp = priCreateSocieta(ds2)
                                If lGoUp Then
                                    ' The save is attempted before the row is returned. If it
                                    ' aborts, the row stays in ds2 in the Added state.
                                    Using cmd As New DataObjectCommand("SaveSocieta", Nothing, New String() {"Societa", "Statistiche"})
                                        Me.Update(ds2, cmd)
                                    End Using
                                    row = CType(ds2.Societa.Rows(0), cemfuDataSet.SocietaRow)
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        ' Any exception in the sequence is logged, and the caller receives
                        ' Nothing.
                        row = Nothing
                        App.BaseApp.Current.GlobalLogger.Append(ex)
                    End Try

                    ' Nothing when any creation step returned False.
                    command.ReturnValue = row

            End Select

        End If

        ' Runs even when BeforeExecute returned False.
        DataObjectHelper.AfterExecute(Me, ds2, command)

        Return ds2

    End Function

    Public ReadOnly Property Companions As List(Of IDataObjectCompanion) Implements IDataObject(Of DataSet).Companions
        Get
            ' Created on first read. Every later read returns the same list instance.
            If lisCompanions Is Nothing Then
                lisCompanions = New List(Of IDataObjectCompanion)(10)
            End If
            Return lisCompanions
        End Get
    End Property

    Public Property FactoryParent As DataObjectFactory Implements IDataObject(Of DataSet).FactoryParent
        Get
            Return cFactoryParent
        End Get
        Set(value As DataObjectFactory)
            cFactoryParent = value
        End Set
    End Property

    Public Property Table As String Implements IDataObject(Of DataSet).Table
        Get
            ' Setting Nothing or an empty string makes the getter fall back to "Societa" and store
            ' it.
            If String.IsNullOrEmpty(sDataObjectTable) Then
                sDataObjectTable = "Societa"
            End If
            Return sDataObjectTable
        End Get
        Set(value As String)
            sDataObjectTable = value
        End Set
    End Property

#Region "Helper"

    ''' <summary>
    ''' Fill passes this method to the command helper as its filter callback. The method builds a
    ''' DataTable.Select expression from the helper's key type and puts the matching Societa rows in
    ''' e.Rows.
    ''' </summary>
    Private Sub cmdhelper_Filter(ByVal sender As DataObjectCommandHelper(Of cemfuDataSet.SocietaRow, cemfuDataSet.SocietaDataTable), ByVal e As Jallavik.DataObjects.Library.Events.DataObjectCommandHelperFilterCancelEventArgs(Of cemfuDataSet.SocietaRow, cemfuDataSet.SocietaDataTable))

        Dim sSelection As String = String.Empty

        Select Case sender.KeyType

            Case enKeyType.Item

                ' Item selects the single row whose GUID equals the helper's single record.
                sSelection = String.Format(" GUID = '{0}'", sender.SingleRecord)

            Case enKeyType.Unknown

                sSelection = String.Empty

            Case enKeyType.ItemList

                ' ItemList keeps each row whose GUID text occurs anywhere in the MultipleRecords
                ' string. For example, "A;B" matches the rows with GUIDs A and B as substrings.
                sSelection = String.Format(" '{0}' LIKE '%' + CONVERT(GUID,'System.String') + '%' ", sender.MultipleRecords)

            Case enKeyType.ParentList

                ' Unknown, ParentList and any other key type use an empty filter, which selects
                ' every row.
                sSelection = String.Empty

            Case Else

                sSelection = String.Empty

        End Select

        ' A state of None means no row-state filter. Any other state restricts Select to rows in
        ' that state, with no sort.
        If e.State = DataViewRowState.None Then
            e.Rows = DirectCast(e.Table.Select(sSelection), cemfuDataSet.SocietaRow())
        Else
            e.Rows = DirectCast(e.Table.Select(sSelection, String.Empty, e.State), cemfuDataSet.SocietaRow())
        End If

    End Sub

    ''' <summary>
    ''' Creazione della fila di default
    ''' </summary>
    ''' <param name="ds2">dataset da modificare</param>
    Private Function priCreateSocieta(ByRef ds2 As cemfuDataSet) As Boolean

        ' Stays False when any step throws. The exception is logged and Execute then skips the
        ' save.
        Dim bRet As Boolean = False

        Try

            Dim rw As cemfuDataSet.SocietaRow = Nothing
            rw = ds2.Societa.NewSocietaRow
            ' Every default company created here gets this same fixed GUID.
            rw.GUID = New Guid("b3d1657c-da57-49aa-b9f9-a2096a9f43ee")
            rw.RagioneSociale = " "
            rw.Stato = "ZZZ"

            ' GUIDF_fraBlob is set only when FindByGUID finds that fraBLOB row in ds2. Otherwise
            ' it is left unset.
            Dim rwf As cemfuDataSet.fraBLOBRow = ds2.fraBLOB.FindByGUID(Guid.Empty)
            If rwf IsNot Nothing Then
                rw.GUIDF_fraBlob = rwf.GUID
            End If

            ' flMonoutente is True only when the admin user row is loaded in ds2, and that user
            ' then becomes GUIDUtenteDefault.
            Dim rwu As cemfuDataSet.UtenteRow = ds2.Utente.FindByGUID(App.BaseApp.Current.GlobalGUID("Admin"))
            If rwu IsNot Nothing Then
                rw.flMonoutente = True
                rw.GUIDUtenteDefault = rwu.GUID
            Else
                rw.flMonoutente = False
            End If

            'aggiungo la norma CE se esiste
            Dim rwn As cemfuDataSet.NormaRow = ds2.Norma.FindByGUID(App.BaseApp.Current.GlobalGUID("98/37/CE"))
            ' GUIDDirettiva is set only when Fill loaded the matching Norma row.
            If rwn IsNot Nothing Then
                rw.GUIDDirettiva = rwn.GUID
            End If

            ' The row is added in the Added state, so the Update that follows inserts it.
            ds2.Societa.AddSocietaRow(rw)

            bRet = True

        Catch ex As Exception

            bRet = False
            App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Creazione delle righe principali di default in utente
    ''' </summary>
    ''' <param name="ds2">dataset da modificare</param>
    Private Function priCreateUtenti(ds2 As cemfuDataSet) As Boolean

        Dim bRet As Boolean = False

        Try

            'Amministratore


            Dim bAdd As Boolean = False

            ' An existing admin row is reused and overwritten. A rerun therefore resets its name,
            ' privilege and state, and clears its password and access dates.
            Dim rw As cemfuDataSet.UtenteRow = ds2.Utente.FindByGUID(App.BaseApp.Current.GlobalGUID("Admin"))


            If rw Is Nothing Then
                rw = ds2.Utente.NewUtenteRow
                rw.GUID = App.BaseApp.Current.GlobalGUID("Admin")
                bAdd = True
            End If

            If rw IsNot Nothing Then
                rw.CI = "Amministratore"
                rw.SetdtPenultimoAccessoNull()
                rw.SetdtUltimoAccessoNull()
                rw.SetGUIDP_SocietaNull()
                rw.Nominativo = "Amministratore predefinito"
                rw.SetPasswordNull()
                rw.Privilegio = CByte(10)
                rw.Stato = "CRE"
                rw.SYS = True
            End If


            ' Only a newly created row is added. An existing row edited in place becomes
            ' ModifiedCurrent, and Update saves it as an edit.
            If bAdd Then ds2.Utente.AddUtenteRow(rw)

            'Ospite

            bAdd = False
            rw = Nothing

            ' Guest follows the same find-or-create path as admin, with Privilegio 0 instead of
            ' 10.
            rw = ds2.Utente.FindByGUID(App.BaseApp.Current.GlobalGUID("Guest"))
            If rw Is Nothing Then
                rw = ds2.Utente.NewUtenteRow
                rw.GUID = App.BaseApp.Current.GlobalGUID("Guest")
                bAdd = True
            End If

            If rw IsNot Nothing Then
                rw.CI = "Ospite"
                rw.SetdtPenultimoAccessoNull()
                rw.SetdtUltimoAccessoNull()
                rw.SetGUIDP_SocietaNull()
                rw.Nominativo = "Ospite predefinito"
                rw.SetPasswordNull()
                rw.Privilegio = CByte(0)
                rw.Stato = "CRE"
                rw.SYS = True
            End If


            If bAdd Then ds2.Utente.AddUtenteRow(rw)

            bRet = True

        Catch ex As Exception
            bRet = False
            ' Any exception is logged and reported as False, so Execute then creates no
            ' authorizations.
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Creazione delle righe principali di default in utenteautorizzazione
    ''' </summary>
    ''' <param name="ds2">dataset da modificare</param>
    Private Function priCreateAut(ds2 As cemfuDataSet) As Boolean

        Dim bRet As Boolean = False

        Try

            ' Every user that has no child authorization rows gets one new row. A user with any
            ' existing row is skipped.
            For Each rwu As cemfuDataSet.UtenteRow In ds2.Utente.Rows
                If rwu.GetUtenteAutorizzazioneRows.Length = 0 Then
                    Dim ut As New clUtente
                    ut.UserGUID = rwu.GUID
                    ' Both Sync and SetAuthorizationDefault must return True. Otherwise this user
                    ' gets no row, but the method still returns True.
                    If ut.Sync(rwu, New String() {"Privilegio"}) Then
                        If ut.SetAuthorizationDefault Then
                            ' carico tutto per forza per admin
                            If ut.UserGUID = App.BaseApp.Current.GlobalGUID("Admin") Then
                                'aggiungo manualmente gruppi che possono essere stati cambiati per errore
                                'privilegi addesso sono 255
                                ut.GetAuthorization(9665).Valore = enValoreAutorizzazione.Consenti
                                'Note 255
                                ut.GetAuthorization(9669).Valore = enValoreAutorizzazione.Consenti
                            End If

                            ' The new row is linked to the user through GUIDP_Utente. It takes its
                            ' ID from GruppoOperazioniMassimo, the same constant Execute
                            ' multiplies by the user count.
                            Dim rwa As cemfuDataSet.UtenteAutorizzazioneRow = ds2.UtenteAutorizzazione.NewUtenteAutorizzazioneRow
                            Dim sXML As String = String.Empty

                            rwa.GUID = Guid.NewGuid
                            rwa.GUIDP_Utente = ut.UserGUID
                            rwa.ID = clAutorizzazioneUtente.GruppoOperazioniMassimo

                            ' The authorization set is serialized into memory and stored as Base64
                            ' text. An empty stream gives an empty string, and the column is then
                            ' set to null.
                            Using m As New IO.MemoryStream
                                ut.SaveAutorizzazioni(m)
                                sXML = Convert.ToBase64String(m.ToArray)
                                m.Close()
                            End Using

                            If Not String.IsNullOrEmpty(sXML) Then
                                rwa.Autorizzazione = sXML
                            Else
                                rwa.SetAutorizzazioneNull()
                            End If

                            ds2.UtenteAutorizzazione.AddUtenteAutorizzazioneRow(rwa)

                        End If
                    End If
                End If
            Next

            ' True even when some users were skipped above. Only an exception returns False.
            bRet = True

        Catch ex As Exception
            bRet = False
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRet

    End Function


#End Region

End Class
