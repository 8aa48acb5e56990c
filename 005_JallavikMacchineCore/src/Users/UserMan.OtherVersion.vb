' Manages the application's user data: it prepares a data factory and a shared dataset, runs a
' configurable data command, and handles user sign-in. Sign-in uses either a local login dialog or
' LDAP credentials, then loads the chosen user from the dataset, including serialized
' authorizations and personal configuration. Later calls save the access times and default-user
' settings, and serialize authorizations back into a row. Init must succeed before Sync does
' anything. Optional delegates, set through write-only properties, act as hooks that can cancel
' most steps. Every caught exception goes to OnExceptionThrown and is rethrown only when the
' handler sets Cancel, so with no handler exceptions are swallowed and the method returns False.
Option Explicit On
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.Collections
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.Users.LDAP
Imports System.Windows.Forms
Imports Jallavik.Framework.UI

Namespace Users
Public Class UserMan
    Implements IFactoryConsumer

    ''' <summary>
    ''' Shared dataset that Sync fills and that Login, LoadSelectedUserFromDataRow and the save
    ''' methods search by GUID or filter; replacing it after Init changes what every later call
    ''' sees.
    ''' </summary>
    Private dsDataSource As cemfuDataSet
    Public Property DataSource() As cemfuDataSet
        Get
            Return dsDataSource
        End Get
        Set(ByVal value As cemfuDataSet)
            dsDataSource = value
        End Set
    End Property

    Private sCommandName As String
    Public Property CommandName() As String
        Get
            Return sCommandName
        End Get
        Set(ByVal value As String)
            sCommandName = value
        End Set
    End Property

    ''' <summary>
    ''' Sync runs Fill only when this equals "Fill"; any other value, including the default, runs
    ''' Execute.
    ''' </summary>
    Private sCommandMethod As String = "Execute"
    Public Property CommandMethod() As String
        Get
            Return sCommandMethod
        End Get
        Set(ByVal value As String)
            sCommandMethod = value
        End Set
    End Property
    ''' <summary>
    ''' Table key handed to the factory by Sync; Sync(String) overwrites it and the new value stays
    ''' for all later Sync calls.
    ''' </summary>
    Private sDataMemberTable As String = "Societa"
    Public ReadOnly Property DataMemberTable() As String Implements IFactoryConsumer.DataMemberTable
        Get
            Return sDataMemberTable
        End Get
    End Property

    ''' <summary>
    ''' Always empty; the private setter discards its value.
    ''' </summary>
    Public Property DataMemberChildTable() As String Implements IFactoryConsumer.DataMemberChildTable
        Get
            Return String.Empty
        End Get
        Private Set(ByVal value As String)
        End Set
    End Property

    Private cFactory As DataObjectFactory
    Public Property Factory() As DataObjectFactory Implements IFactoryConsumer.Factory
        Get
            Return cFactory
        End Get
        Set(ByVal value As DataObjectFactory)
            cFactory = value
        End Set
    End Property
    ''' <summary>
    ''' Configuration name used only when Init has to create the factory itself.
    ''' </summary>
    Public ReadOnly Property FactoryConfiguration() As String Implements IFactoryConsumer.FactoryConfiguration
        Get
            Return "cemfu"
        End Get
    End Property

    Public ReadOnly Property FactoryDataPath() As String Implements IFactoryConsumer.FactoryDataPath
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Holds the last user name chosen at login, either from the selected row's CI or from the
    ''' credentials form; it prefills the LDAP form and is passed to the LDAP sync.
    ''' </summary>
    Private sPreviousUserName As String = String.Empty
    Public ReadOnly Property PreviousUserName() As String
        Get
            Return sPreviousUserName
        End Get
    End Property

    ''' <summary>
    ''' Set to an event code just before each failure event is generated; Login and
    ''' LoadSelectedUserFromDataRow reset it to 0 on success.
    ''' </summary>
    Private iLastError As Integer = 0
    Public Property LastError() As Integer
        Get
            Return iLastError
        End Get
        Set(ByVal value As Integer)
            iLastError = value
        End Set
    End Property

    ''' <summary>
    ''' Created lazily. Init adds the six default table names only while the list is empty, so
    ''' tables a caller adds first fully replace the defaults.
    ''' </summary>
    Private lisChildTable As List(Of String)
    Public ReadOnly Property ChildTables() As List(Of String)
        Get
            If lisChildTable Is Nothing Then
                lisChildTable = New List(Of String)(2)
            End If
            Return lisChildTable
        End Get
    End Property

    ''' <summary>
    ''' Each hook holds a single delegate; assigning through its property replaces any previous one
    ''' rather than combining them.
    ''' </summary>
    Private deleInitCompleted As UserManInitCompletedEventHandler(Of ComponentModel.CancelEventArgs)
    Private deleExecutedCommand As UserManExecutedCommandEventHandler(Of CancelEventArgs(Of DataObjectCommand))
    Private deleShowingLoginForm As UserManShowingLoginFormEventHandler(Of EventArgs(Of Form))
    Private deleUserAuthorizationsLoaded As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente))
    Private deleUserConfigurationLoaded As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente))
    Private deleExceptionThrown As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception))

    Public WriteOnly Property InitCompletedDelegate() As UserManInitCompletedEventHandler(Of ComponentModel.CancelEventArgs)
        Set(ByVal value As UserManInitCompletedEventHandler(Of ComponentModel.CancelEventArgs))
            deleInitCompleted = value
        End Set
    End Property
    Public WriteOnly Property ExecutedCommandDelegate() As UserManExecutedCommandEventHandler(Of CancelEventArgs(Of DataObjectCommand))
        Set(ByVal value As UserManExecutedCommandEventHandler(Of CancelEventArgs(Of DataObjectCommand)))
            deleExecutedCommand = value
        End Set
    End Property
    Public WriteOnly Property ShowingLoginFormDelegate() As UserManShowingLoginFormEventHandler(Of EventArgs(Of Form))
        Set(ByVal value As UserManShowingLoginFormEventHandler(Of EventArgs(Of Form)))
            deleShowingLoginForm = value
        End Set
    End Property
    Public WriteOnly Property UserAuthorizationsLoadedDelegate() As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente))
        Set(ByVal value As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)))
            deleUserAuthorizationsLoaded = value
        End Set
    End Property
    Public WriteOnly Property UserConfigurationLoadedDelegate() As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente))
        Set(ByVal value As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)))
            deleUserConfigurationLoaded = value
        End Set
    End Property
    Public WriteOnly Property ExceptionThrownDelegate() As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception))
        Set(ByVal value As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception)))
            deleExceptionThrown = value
        End Set
    End Property

    ''' <summary>
    ''' Once Init returns True, later Init calls skip all setup and return True. If the completion
    ''' hook cancels, this stays False, and the next call repeats only the defaults still missing.
    ''' </summary>
    Private boInit As Boolean = False
    ''' <summary>
    ''' Fills only the pieces still unset: factory, dataset, command name (default "GetSocietaRow")
    ''' and child tables, then asks the completion hook whether to accept the result.
    ''' </summary>
    Public Function Init() As Boolean

        If Not boInit Then
            Try
                If Factory Is Nothing Then
                    Factory = New DataObjectFactory(Me.FactoryConfiguration, Me.FactoryDataPath)
                End If
                If DataSource Is Nothing Then DataSource = New cemfuDataSet
                If String.IsNullOrEmpty(CommandName) Then CommandName = "GetSocietaRow"
                If ChildTables.Count = 0 Then ChildTables.AddRange(New String() {"fraBLOB", "Utente", "UtenteAutorizzazione", "UtenteConfigurazione", "Norma", "Statistiche"})


                boInit = OnInitCompleted()

            Catch ex As Exception
                ' On a swallowed exception the method returns the unchanged flag, so Init reports
                ' False.
                If Not OnExceptionThrown(ex) Then Throw ex
            Finally

            End Try
        End If

        Return boInit

    End Function

    ''' <summary>
    ''' These overloads assign their arguments even when Init already succeeded; Init then returns
    ''' early, so the new objects are used by later calls without any other setup.
    ''' </summary>
    Public Function Init(ByRef dsDataSourceRef As cemfuDataSet) As Boolean
        DataSource = dsDataSourceRef
        Return Init()
    End Function
    Public Function Init(ByRef dsDataSourceRef As cemfuDataSet, ByRef cFactoryRef As DataObjectFactory) As Boolean
        DataSource = dsDataSourceRef
        Factory = cFactoryRef
        Return Init()
    End Function
    ''' <summary>
    ''' An empty command name here is replaced by the default inside Init.
    ''' </summary>
    Public Function Init(ByRef dsDataSourceRef As cemfuDataSet, ByRef cFactoryRef As DataObjectFactory, ByVal sCommandNameRef As String) As Boolean
        DataSource = dsDataSourceRef
        Factory = cFactoryRef
        CommandName = sCommandNameRef
        Return Init()
    End Function

    ''' <summary>
    ''' Returns False without touching the data when Init has not succeeded. Otherwise it creates a
    ''' data object for DataMemberTable and runs CommandName with ChildTables on the shared dataset
    ''' each time it is called.
    ''' </summary>
    Public Function Sync() As Boolean
        Dim boResults As Boolean = False

        Try

            If boInit Then

                ' Esegue il comando specificato formando il relativo oggetto command (DataObjectCommand).
                ' Devono sempre venire prodotti dei risultati, o true o (eventualmente) dati.
                ' Comunque sia, si ignora la proprietà IsSync e si esegue il comando ogni volta.
                Dim ioDataObject As IDataObject(Of DataSet) = Factory.Create(Me.DataMemberTable)
                Dim cmd As New DataObjectCommand(Me.CommandName, Nothing, Me.ChildTables)
                If CommandMethod = "Fill" Then
                    ioDataObject.Fill(DataSource, cmd)
                Else
                    ioDataObject.Execute(DataSource, cmd)
                End If

                ' Without an executed-command hook the result is True whenever the command ran
                ' without an exception.
                boResults = OnExecuteCommand(cmd)

            End If

        Catch ex As Exception

            boResults = False

            If Not OnExceptionThrown(ex) Then Throw ex

        Finally

        End Try

        Return boResults

    End Function
    ''' <summary>
    ''' The table change persists for later parameterless Sync calls.
    ''' </summary>
    Public Function Sync(ByVal sDataMemberTableRef As String) As Object
        sDataMemberTable = sDataMemberTableRef
        Return Sync()
    End Function

    ''' <summary>
    ''' Chooses local or LDAP sign-in, finds the matching user row, builds a clUtente or
    ''' clUtenteLDAP from it, then checks the password. The ByRef user is cleared on entry and stays
    ''' Nothing unless the whole sequence returns True.
    ''' </summary>
    Public Function Login(ByRef cLoggedUser As clUtente) As Boolean

        Dim boResults As Boolean = False
        cLoggedUser = Nothing

        Try


            Dim rowUserSelected As UtenteRow
            Dim frmLogin As frmLogin
            Dim myDR As DialogResult
            Dim rowDefaultUser As UtenteRow
            Dim boUseLDAP As Boolean
            Dim sPasswordSelected As String = String.Empty
            Dim boWantBeDefaultUser As Boolean = False

            ' Verifica l'utilizzo dell'autenticazione collegata ad LDAP.
            rowUserSelected = Nothing
            boUseLDAP = False
            ' LDAP is used only when the LDAP profiles setting is non-empty and a current LDAP
            ' profile name is available.
            If Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili")) Then
                boUseLDAP = Not String.IsNullOrEmpty(clUtenteLDAP.ConnectionMan.CurrentProfileCI)
            End If

            ' Verifica l'utente di default.
            ' N.B.: l'utente di default può essere sia il Guest (utente di accesso fittizio, con privilegi minimi) sia un utente vero e proprio (mono-utente).
            If Not boUseLDAP Then

                ' Local path: the form gets the shared dataset so it can list users; the hook may
                ' adjust the form before it is shown modally.
                frmLogin = New frmLogin
                frmLogin.DataSource = DataSource
                OnShowingLoginForm(frmLogin)
                myDR = frmLogin.ShowDialog()
                ' Read before checking the dialog result, but it only takes effect later for a
                ' local user that reached the password check.
                boWantBeDefaultUser = frmLogin.IsDefaultUser

                If myDR = DialogResult.OK Then

                    rowUserSelected = frmLogin.UserSelected
                    sPasswordSelected = frmLogin.Password

                ElseIf myDR = DialogResult.Cancel AndAlso frmLogin.ButtonClicked Then

                    ' Verifica se è attivo l'utente fittizio Guest, che ha privilegi minimi, ma può accedere solo al mono-utenete se abilitato.
                    rowDefaultUser = DataSource.Utente.FindByGUID(BaseApp.Current.GlobalGUID("Guest"))
                    ' The guest row is accepted only when its state is exactly "CRE"; otherwise
                    ' cancelling leaves no user and Login returns False.
                    If rowDefaultUser IsNot Nothing AndAlso Not rowDefaultUser.IsStatoNull AndAlso rowDefaultUser.Stato = "CRE" Then
                        rowUserSelected = rowDefaultUser
                    End If

                End If

                ' Remembered so the next LDAP prompt can prefill the name.
                If rowUserSelected IsNot Nothing Then sPreviousUserName = rowUserSelected.CI
                frmLogin.Dispose()

            Else
                ' Se è attivo il LDAP allora richiede le credenziali dove qui la password non viene memorizzata in chiaro nella cache ma hashed,
                ' quindi non può fare il login nella cache come utente locale e serve richiedere il login al server LDAP.
                Dim frmCred As New frmGenericCredentials
                frmCred.Prompt = BaseApp.GetString("Inserisci le credenziali d'accesso così come configurate sul tuo server LDAP:")
                frmCred.UserName = sPreviousUserName
                frmCred.Password = String.Empty
                OnShowingLoginForm(frmCred)
                ' Shown through the Form type so the standard modal ShowDialog is called.
                If CType(frmCred, Form).ShowDialog = DialogResult.OK Then

                    sPreviousUserName = frmCred.UserName
                    sPasswordSelected = frmCred.Password
                    ' Se il nome utuente è l'Amministratore allora bypassiamo il LDAP e lo carichiamo dalla cache.
                    If sPreviousUserName = "Amministratore" Then
                        ' For this one name, a cached admin row in state "CRE" switches the flow
                        ' to a local user with a local password check; otherwise rowUserSelected
                        ' stays Nothing and the failure event below fires.
                        Dim AdminUser As UtenteRow = DataSource.Utente.FindByGUID(BaseApp.Current.GlobalGUID("Admin"))
                        If AdminUser IsNot Nothing AndAlso Not AdminUser.IsStatoNull AndAlso AdminUser.Stato = "CRE" Then
                            rowUserSelected = AdminUser
                            ' Forza il login come utente locale anche se è abilitato il LDAP.
                            boUseLDAP = False
                        End If
                    Else
                        ' The name is guarded against Nothing and its quotes are doubled for the
                        ' filter, so O'Neil becomes CI = 'O''Neil'. Results are sorted by
                        ' Privilegio descending, so with several matches the highest privilege row
                        ' is taken.
                        Dim rowsFound() As UtenteRow = DataSource.Utente.Select(" CI = '" & If(sPreviousUserName, String.Empty).Replace("'", "''") & "' AND Stato = 'CRE'", " Privilegio DESC ")
                        If rowsFound.Length > 0 Then rowUserSelected = rowsFound(0)
                    End If

                    ' Verifica il caso che le credenziali non combaciano con quelle in cache.
                    If rowUserSelected Is Nothing Then
                        ' No matching cached row: code 9601 is raised and Login ends with False.
                        LastError = 9601
                        BaseApp.Current.EventMan.Generate(LastError, sPreviousUserName)
                    End If

                End If
                frmCred.Dispose()

            End If

            ' In base al tipo d'utente carica i dati di autenticazione prima dal database e successivamente completa
            ' le autorizzazioni.
            If rowUserSelected IsNot Nothing Then

                ' Inizializza l'utente avendo a disposizione i dati presenti nel database.
                If Not boUseLDAP Then cLoggedUser = New clUtente Else cLoggedUser = New clUtenteLDAP
                ' The loader may set cLoggedUser back to Nothing when loading fails, which the
                ' next check relies on.
                LoadSelectedUserFromDataRow(rowUserSelected, cLoggedUser)

            End If

            If cLoggedUser IsNot Nothing Then

                If TypeOf cLoggedUser Is clUtenteLDAP Then
                    ' LDAP users are checked against the server using the password typed in the
                    ' credentials form.
                    boResults = proLoginLDAPUser(CType(cLoggedUser, clUtenteLDAP), sPasswordSelected)
                Else

                    ' Salva la preferenze di utente di default.
                    If boWantBeDefaultUser Then cLoggedUser.Campi("WantBeDefaultUser") = "1"

                    ' Effettua il login.
                    boResults = proLoginLocalUser(cLoggedUser, sPasswordSelected)
                End If
            End If


        Catch ex As Exception

            boResults = False

            If Not OnExceptionThrown(ex) Then Throw ex

        Finally

            ' Guarantees the caller never receives a partly loaded user when any step failed.
            If Not boResults Then
                cLoggedUser = Nothing
            Else
                LastError = 0
            End If

        End Try

        Return boResults

    End Function

    ''' <summary>
    ''' Fills the user from the row's fields, loads one serialized authorization set, applies
    ''' defaults for higher groups, then imports the configuration. Each stage can be cancelled by
    ''' its hook, and any failure leaves the ByRef user as Nothing.
    ''' </summary>
    Public Function LoadSelectedUserFromDataRow(ByVal rowUserSelected As UtenteRow, ByRef cLoggedUser As clUtente) As Boolean

        Dim boResults As Boolean = False

        Try

            Dim intAUTCnt As Integer
            If cLoggedUser Is Nothing Then cLoggedUser = New clUtente

            ' Carica i dati dell'utente dalla tupla corrispondente (deve essere stato caricato in precedenza).
            If cLoggedUser.Sync(rowUserSelected, "CI", "Nominativo", "Password", "Privilegio", "Firma", "Mansione", "dtUltimoAccesso", "SYS", "Stato") Then

                ' Deserializza l'elenco delle autorizzazioni dell'utente caricato.
                ' Deve caricare per prima cosa quella a privilegio minimo e/o con valore nullo, in quanto sovrascrive le autorizzazioni di
                ' tutte le altre installazioni (in ordine decrescente) precedentemente inizializzate.
                intAUTCnt = 0
                ' Keeps rows with data and an ID no greater than GruppoOperazioniMassimo, highest
                ' ID first; the loop exits after the first row. Example: IDs 1, 3 and 5 with a
                ' maximum of 4 give rows 3 and 1, so only row 3 is decoded.
                Dim rowsAUT = (From aut In rowUserSelected.GetUtenteAutorizzazioneRows Where aut.IsAutorizzazioneNull = False AndAlso _
                               aut.IsIDNull = False AndAlso aut.ID <= clAutorizzazioneUtente.GruppoOperazioniMassimo _
                               Order By aut.ID Descending)
                For Each rowAUT In rowsAUT
                    ' The stored text is base64; a malformed value throws, which leads to the
                    ' catch block and code 9604.
                    Using ms As New IO.MemoryStream(Convert.FromBase64String(rowAUT.Autorizzazione), False)
                        boResults = cLoggedUser.LoadAutorizzazioni(ms)
                        ' After a successful load, records which group was loaded so defaults
                        ' start from the group after it.
                        If boResults Then intAUTCnt = rowAUT.ID
                        ms.Close()
                        Exit For
                    End Using
                Next

                ' Carica le autorizzazioni dell'utente per tutte la confiurazioni disponibili.
                If boResults Then

                    ' Inizializza le autorizzazioni predefinite sulle nuove operazioni di tutte le installazioni maggiori.
                    Dim autInitial As clAutorizzazioneUtente = Nothing
                    ' Example: row 3 loaded with a maximum of 4 gives SetAuthorizationDefault(4).
                    ' When no row qualified or loading failed, this point is not reached and code
                    ' 9604 is raised instead.
                    If intAUTCnt < clAutorizzazioneUtente.GruppoOperazioniMassimo Then cLoggedUser.SetAuthorizationDefault(intAUTCnt + 1)

                    ' Verifica se può effettuare l'elevamento delle autorizzazioni e lo memorizza.
                    autInitial = cLoggedUser.Autorizzazioni(9617)
                    ' Elevation is allowed only when authorization 9617 exists with value 255.
                    cLoggedUser.CanAskElevation = autInitial IsNot Nothing AndAlso autInitial.Valore = CType(255, enValoreAutorizzazione)

                    boResults = OnUserAuthorizationsLoaded(cLoggedUser)

                Else
                    LastError = 9604
                    BaseApp.Current.EventMan.Generate(LastError, If(rowUserSelected Is Nothing, BaseApp.GetString("<sconosciuto>"), rowUserSelected.CI))
                End If

                ' Importa la configurazione personalizzata dell'utente.
                If boResults Then
                    ' Configuration is optional; when there are no rows, the result from the
                    ' authorization step stands and the configuration hook is not called.
                    Dim rowCONFs = rowUserSelected.GetUtenteConfigurazioneRows
                    If rowCONFs IsNot Nothing AndAlso rowCONFs.Length > 0 Then
                        cLoggedUser.ImportaConfigurazione(rowCONFs)
                        boResults = OnUserConfigurationLoaded(cLoggedUser)
                    End If
                End If

            Else
                ' Reached when copying the row's fields into the user object fails.
                LastError = 9604
                BaseApp.Current.EventMan.Generate(LastError, If(rowUserSelected Is Nothing, BaseApp.GetString("<sconosciuto>"), rowUserSelected.CI))
            End If


        Catch ex As Exception

            ' Exceptions also raise 9604, naming the row's CI when a row was given.
            boResults = False
            LastError = 9604
            BaseApp.Current.EventMan.Generate(LastError, If(rowUserSelected Is Nothing, BaseApp.GetString("<sconosciuto>"), rowUserSelected.CI))

            If Not OnExceptionThrown(ex) Then Throw ex

        Finally

            If Not boResults Then
                cLoggedUser = Nothing
            Else
                LastError = 0
            End If

        End Try

        Return boResults

    End Function

    ''' <summary>
    ''' Starts as True, so it returns True without saving anything when the user is Nothing, not
    ''' logged in, or has no row in the shared dataset.
    ''' </summary>
    Public Function SaveUserToDataBase(ByVal cLoggedUser As clUtente) As Boolean

        Dim boResults As Boolean = True

        Try

            If cLoggedUser IsNot Nothing AndAlso cLoggedUser.IsLogged Then

                Dim rowUSR As UtenteRow = DataSource.Utente.FindByGUID(cLoggedUser.UserGUID)
                If rowUSR IsNot Nothing Then

                    Dim ioDataObject As IDataObject(Of DataSet) = Factory.Create("Utente")
                    ' Saves the user's row and statistics; Societa is added to the command only
                    ' when this user becomes the default user.
                    Dim cmdObject As New DataObjectCommand("SaveUtenti", cLoggedUser.UserGUID, New String() {"Utente", "Statistiche"})

                    ' Shifts the access times first. Example: a last access of yesterday becomes
                    ' the penultimate access, and now becomes the last access.
                    If Not rowUSR.IsdtUltimoAccessoNull Then rowUSR.dtPenultimoAccesso = rowUSR.dtUltimoAccesso
                    rowUSR.dtUltimoAccesso = Now

                    ' Salva l'utente predefinito (utente locale / Guest o mono-utente).
                    ' Il tutente predefinito (o Guest o mono-utente) deve possedere l'autorizzazione con privilegio minimo, in caso contrario
                    ' l'operazione verrebbe duplicata per tutti gli utenti registrati.
                    If Not TypeOf cLoggedUser Is clUtenteLDAP AndAlso cLoggedUser.Campi("WantBeDefaultUser") = "1" Then

                        ' Authorization 11685 decides whether a local user who asked to be the
                        ' default user may become it.
                        Dim autDefaultUser As clAutorizzazioneUtente = CType(cLoggedUser.Autorizzazioni(11685), clAutorizzazioneUtente)
                        If autDefaultUser IsNot Nothing AndAlso autDefaultUser.Valore = CType(255, enValoreAutorizzazione) Then
                            ' Ha privilegi di Amministratore.
                            ' Imposta il nuovo utente di default e forza il salvataggio del mono-utente.
                            Dim rowSocieta As SocietaRow = DataSource.Societa.FindByGUID(BaseApp.Current.GlobalGUID("Societa"))
                            ' Marks single-user mode, stores this user as the company's default,
                            ' and updates the global "Mono" GUID so the change applies
                            ' immediately.
                            If rowSocieta IsNot Nothing Then
                                rowSocieta.flMonoutente = True
                                rowSocieta.GUIDUtenteDefault = cLoggedUser.UserGUID
                                BaseApp.Current.GlobalGUID("Mono") = cLoggedUser.UserGUID

                                cmdObject.ChildTables.Add("Societa")

                            End If
                        Else
                            ' Non ha privilegi di Amministratore.
                            ' Invia un messaggio critico, anche bloccante se autorizzato.
                            If BaseApp.Current.EventMan.Generate(11685, autDefaultUser, cLoggedUser.Campi("CI")) Then
                                ' Only the returned value changes here; the update below still
                                ' runs with the new access times.
                                boResults = False
                            End If
                        End If
                    End If

                    ioDataObject.Update(DataSource, cmdObject)

                End If
            End If

        Catch ex As Exception

            boResults = False

            If Not OnExceptionThrown(ex) Then Throw ex

        Finally

        End Try

        Return boResults

    End Function

    ''' <summary>
    ''' Serializes the user's authorizations to base64 and stores them in the user's row for group
    ''' GruppoOperazioniMassimo. It creates that row if missing and returns it ByRef; rows for other
    ''' groups are left alone.
    ''' </summary>
    Public Function SaveSelectedUserAuthorizationsToDataRow(ByVal cSelectedUser As clUtente, ByRef rowUserSelectedAuthorizations As UtenteAutorizzazioneRow) As Boolean

        Dim boResults As Boolean = False

        Try

            rowUserSelectedAuthorizations = Nothing
            If cSelectedUser IsNot Nothing AndAlso cSelectedUser.IsSync Then

                Dim sAUT As String = String.Empty
                Using ms As New IO.MemoryStream

                    ' Carica il file di personalizzazione corrente.
                    ' ATTENZIONE: non è possibile caricare le impostazione da un DataRow perché quelli field contengono il recordset completo e non
                    ' un subset delle configurazioni.
                    If Not cSelectedUser.SaveAutorizzazioni(CType(ms, IO.Stream)) Then boResults = False Else sAUT = Convert.ToBase64String(ms.ToArray)
                    ' An empty serialization counts as failure, so no row is created or changed.
                    boResults = Not String.IsNullOrEmpty(sAUT)
                    ms.Close()

                End Using

                If boResults Then

                    Dim rowsFound() As cemfuDataSet.UtenteAutorizzazioneRow = DataSource.UtenteAutorizzazione.Select(String.Format(" GUIDP_Utente = '{0}' AND ID IS NOT NULL ", cSelectedUser.UserGUID.ToString), " ID DESC ")
                    If rowsFound IsNot Nothing AndAlso rowsFound.Length > 0 Then
                        For Each row As cemfuDataSet.UtenteAutorizzazioneRow In rowsFound
                            ' Only a row whose ID equals the maximum group is reused; lower groups
                            ' never receive the saved authorizations.
                            If row.ID = clAutorizzazioneUtente.GruppoOperazioniMassimo Then
                                rowUserSelectedAuthorizations = row
                                Exit For
                            End If
                        Next
                    End If
                    If rowUserSelectedAuthorizations Is Nothing Then

                        ' The new row is added to the shared dataset only; this method does not
                        ' write it to the database.
                        rowUserSelectedAuthorizations = DataSource.UtenteAutorizzazione.NewUtenteAutorizzazioneRow
                        rowUserSelectedAuthorizations.Autorizzazione = sAUT
                        rowUserSelectedAuthorizations.GUID = Guid.NewGuid
                        rowUserSelectedAuthorizations.GUIDP_Utente = cSelectedUser.UserGUID
                        rowUserSelectedAuthorizations.ID = clAutorizzazioneUtente.GruppoOperazioniMassimo
                        DataSource.UtenteAutorizzazione.AddUtenteAutorizzazioneRow(rowUserSelectedAuthorizations)
                        boResults = True

                    Else

                        ' Aggiorna le autorizzazioni su tutte le installazioni utilizzando tutti i listini.
                        ' Salva le modifiche solo se è stata serializzata una configurazione.
                        Dim sAUTE As String = If(rowUserSelectedAuthorizations.IsAutorizzazioneNull, String.Empty, rowUserSelectedAuthorizations.Autorizzazione)
                        ' Assigning only on change avoids marking an unchanged row as modified.
                        If sAUT <> sAUTE Then rowUserSelectedAuthorizations.Autorizzazione = sAUT
                        boResults = True

                    End If

                End If
            End If


        Catch ex As Exception

            boResults = False

            If Not OnExceptionThrown(ex) Then Throw ex

        Finally

        End Try

        Return boResults

    End Function

#Region " Helper Methods "
    ''' <summary>
    ''' Checks a local password. An empty password raises event 9679 when system authorization 9679
    ''' has value 1, and the login is blocked if that event returns True. An empty password can
    ''' still log in only when the user's PasswordNULL field is non-empty. Any failure ends with
    ''' code 9601, which overwrites 9679.
    ''' </summary>
    Protected Overridable Function proLoginLocalUser(ByVal cLoggedUser As clUtente, ByVal sPasswordSelected As String) As Boolean
        Dim boResults As Boolean = False
        Dim boCanLogin As Boolean = True
        If String.IsNullOrEmpty(sPasswordSelected) AndAlso clUtente.SystemUser.Autorizzazioni(9679) IsNot Nothing AndAlso clUtente.SystemUser.Autorizzazioni(9679).Valore = CType(1, enValoreAutorizzazione) Then
            LastError = 9679
            If BaseApp.Current.EventMan.Generate(LastError, clUtente.SystemUser.Autorizzazioni(9679)) Then
                boCanLogin = False
            End If
        End If
        If boCanLogin Then
            If Not String.IsNullOrEmpty(sPasswordSelected) Then
                boResults = cLoggedUser.Login(sPasswordSelected)
            ElseIf Not String.IsNullOrEmpty(cLoggedUser.Campi("PasswordNULL")) Then
                boResults = cLoggedUser.Login
            End If
        End If
        If Not boResults Then
            LastError = 9601
            BaseApp.Current.EventMan.Generate(LastError, If(cLoggedUser Is Nothing, BaseApp.GetString("<sconosciuto>"), cLoggedUser.Campi("CI")))
        End If
        Return boResults
    End Function

    ''' <summary>
    ''' Syncs the LDAP user from the remembered name and password, then logs in with the same
    ''' password; failure of either step gives code 9601.
    ''' </summary>
    Protected Overridable Function proLoginLDAPUser(ByVal cLoggedUserLDAP As clUtenteLDAP, ByVal sPasswordSelected As String) As Boolean
        Dim boResults As Boolean = False
        ' Carica il cloggedUserLDAP con i dati che possiede nella tabella degli utenti, in modo da servire a capire chi si sta loggando dal LDAP.
        If cLoggedUserLDAP.Sync(sPreviousUserName, sPasswordSelected) Then
            boResults = cLoggedUserLDAP.Login(sPasswordSelected)
        End If
        If Not boResults Then
            LastError = 9601
            BaseApp.Current.EventMan.Generate(LastError, sPreviousUserName)
        End If
        Return boResults
    End Function
#End Region

#Region " Structured Events "
    ' N.B.: escono eccezioni solo nei casi in cui debbano essere gestite.
    Friend Function OnInitCompleted() As Boolean
        ' Each hook below returns True when no delegate is set or the delegate leaves Cancel
        ' unset.
        Dim boResults As Boolean = True
        If deleInitCompleted IsNot Nothing Then
            Dim ex As New ComponentModel.CancelEventArgs
            deleInitCompleted.Invoke(Me, ex)
            boResults = Not ex.Cancel
        End If
        Return boResults
    End Function
    Friend Function OnExecuteCommand(ByRef commandref As DataObjectCommand) As Boolean
        Dim boResults As Boolean = True
        If deleExecutedCommand IsNot Nothing Then
            Dim ex As New CancelEventArgs(Of DataObjectCommand)(commandref)
            deleExecutedCommand.Invoke(Me, ex)
            boResults = Not ex.Cancel
        End If
        Return boResults
    End Function
    Friend Sub OnShowingLoginForm(ByRef frmref As Form)
        If deleShowingLoginForm IsNot Nothing Then
            Dim ex As New EventArgs(Of Form)(frmref)
            deleShowingLoginForm.Invoke(Me, ex)
        End If
    End Sub
    Friend Function OnUserAuthorizationsLoaded(ByRef cuserref As clUtente) As Boolean
        Dim boResults As Boolean = True
        If deleUserAuthorizationsLoaded IsNot Nothing Then
            Dim ex As New CancelEventArgs(Of clUtente)(cuserref)
            deleUserAuthorizationsLoaded.Invoke(Me, ex)
            boResults = Not ex.Cancel
        End If
        Return boResults
    End Function
    Friend Function OnUserConfigurationLoaded(ByRef cuserref As clUtente) As Boolean
        Dim boResults As Boolean = True
        If deleUserConfigurationLoaded IsNot Nothing Then
            Dim ex As New CancelEventArgs(Of clUtente)(cuserref)
            deleUserConfigurationLoaded.Invoke(Me, ex)
            boResults = Not ex.Cancel
        End If
        Return boResults
    End Function
    ''' <summary>
    ''' A True result makes callers swallow the exception; a handler must set Cancel to get it
    ''' rethrown.
    ''' </summary>
    Friend Function OnExceptionThrown(ByRef ex As Exception) As Boolean
        Dim boResults As Boolean = True
        If deleExceptionThrown IsNot Nothing Then
            Dim cea As New CancelEventArgs(Of Exception)(ex)
            deleExceptionThrown.Invoke(Me, cea)
            boResults = Not cea.Cancel
        End If
        Return boResults

    End Function
#End Region

End Class
End Namespace
