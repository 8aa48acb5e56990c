Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Users

Namespace Users
    ''' <summary>
    ''' Classe contenente la logica di gestione dati per gli oggetti <see cref="clUtente">clUtente</see>
    ''' </summary>
    Public Class UserMan
        Implements Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer

        ''' <summary>
        ''' Indica la versione minima suita cui far riferimento per attivare la
        ''' nuova modalità di gestione delle sessioni di lavoro degli utenti
        ''' </summary>
        Public Const SESSIONS_MIN_DBVERSION As Integer = 45

#Region "Class Property"

        ''' <summary>
        ''' Recupera i dati leggendoli da un <see cref="dsDataSet">dataset</see> predefinito
        ''' </summary>
        ''' <value>dsDataSet</value>
        ''' <returns>dsDataSet</returns>
        ''' <remarks>Il default è Nothing</remarks>
        Public Property DataSource As Jallavik.Macchine.Datasets.cemfuDataSet = Nothing

        ''' <summary>
        ''' Comando su database per il recupero delle informazioni
        ''' </summary>
        ''' <value>sCommandName</value>
        ''' <returns>sCommandName</returns>
        ''' <remarks>Il default è la stringa vuota, in tal caso viene utilizzato il
        ''' valore di default nella procedura <see cref="Init">Init</see></remarks>
        Public Property CommandName As String = String.Empty

        ''' <summary>
        ''' Metodo utilizzato nell'esecuzione del processo di download delle informazioni
        ''' </summary>
        ''' <value>sCommandMethod</value>
        ''' <returns>sCommandMethod</returns>
        ''' <remarks>Azioni possibili: Execute e Fill</remarks>
        Public Property CommandMethod As String = "Execute"

        ''' <summary>
        ''' Proprietà utilizzata per istanziare la connessione ai dati
        ''' </summary>
        ''' <value>cFactory</value>
        ''' <returns>cFactory</returns>
        ''' <remarks>Il default è <strong>Nothing</strong></remarks>
        Public Property Factory As Jallavik.DataObjects.Library.DataObjectFactory = Nothing

        ''' <summary>
        ''' Mantiene il nome dell'ultimo utente trattato
        ''' </summary>
        ''' <value>sPreviousUserName</value>
        ''' <returns>sPreviousUserName</returns>
        Public Property PreviousUserName As String
            Get
                Return sPreviousUserName
            End Get
            Protected Set(value As String)
                ' The setter is Protected, so only this class and subclasses change the remembered
                ' name.
                sPreviousUserName = value
            End Set
        End Property
        Private sPreviousUserName As String = String.Empty

#End Region

#Region "Class Readonly Property"

        ''' <summary>
        ''' Ultima eccezione sollevata attraverso il sistema di Log
        ''' </summary>
        ''' <value>iLastError</value>
        ''' <returns>iLastError</returns>
        Public Property LastError As Integer = 0

        ''' <summary>
        ''' Tabelle figlie, da passare al metodo di scaricamento delle informazioni
        ''' dal database
        ''' </summary>
        ''' <value>lisChildTable</value>
        ''' <returns>lisChildTable</returns>
        Public ReadOnly Property ChildTables As List(Of String)
            Get
                ' Created on first access, so ChildTables is never Nothing.
                If (lisChildTable Is Nothing) Then lisChildTable = New List(Of String)(2)
                Return lisChildTable
            End Get
        End Property
        Private lisChildTable As List(Of String) = Nothing

#End Region

#Region "Class Events Definition"

        ''' <summary>
        ''' Gestore richiamato al completamento della procedura <see cref="Init()">Init</see>
        ''' </summary>
        ''' <remarks>Consente di gestire abilitazioni e composizione dell'oggetto</remarks>
        Public Property InitCompletedDelegate As UserManInitCompletedEventHandler(Of CancelEventArgs)
            Protected Get
                Return deleInitCompleted
            End Get
            Set(value As UserManInitCompletedEventHandler(Of CancelEventArgs))
                deleInitCompleted = value
            End Set
        End Property
        Private deleInitCompleted As UserManInitCompletedEventHandler(Of CancelEventArgs) = Nothing

        ''' <summary>
        ''' Gestione eventi al momento dello scaricamento delle informazioni dal database
        ''' </summary>
        ''' <remarks>Consente di gestire abilitazioni, valorizzazioni e calcoli durante
        ''' il processo di download</remarks>
        Public Property ExecutedCommandDelegate As UserManExecutedCommandEventHandler(Of CancelEventArgs(Of Global.Jallavik.DataObjects.Library.DataObjectCommand))
            Protected Get
                Return deleExecutedCommand
            End Get
            Set(value As UserManExecutedCommandEventHandler(Of CancelEventArgs(Of Global.Jallavik.DataObjects.Library.DataObjectCommand)))
                deleExecutedCommand = value
            End Set
        End Property
        Private deleExecutedCommand As UserManExecutedCommandEventHandler(Of CancelEventArgs(Of Global.Jallavik.DataObjects.Library.DataObjectCommand)) = Nothing

        ''' <summary>
        ''' Consente di gestire abilitazioni, valorizzazioni e calcoli prima della visualizzazione
        ''' del form di login
        ''' </summary>
        Public Property ShowingLoginFormDelegate As UserManShowingLoginFormEventHandler(Of EventArgs(Of Form))
            Protected Get
                Return deleShowingLoginForm
            End Get
            Set(value As UserManShowingLoginFormEventHandler(Of EventArgs(Of Form)))
                deleShowingLoginForm = value
            End Set
        End Property
        Private deleShowingLoginForm As UserManShowingLoginFormEventHandler(Of EventArgs(Of Form)) = Nothing

        ''' <summary>
        ''' Consente di gestire abilitazioni e valorizzazioni dopo che l'utente
        ''' viene inizializzato dalle proprie autorizzazioni presenti su database
        ''' </summary>
        Public Property UserAuthorizationsLoadedDelegate As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente))
            Protected Get
                Return deleUserAuthorizationsLoaded
            End Get
            Set(value As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)))
                deleUserAuthorizationsLoaded = value
            End Set
        End Property
        Private deleUserAuthorizationsLoaded As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)) = Nothing

        ''' <summary>
        ''' Consente di gestire abilitazioni e valorizzazioni dopo che l'utente
        ''' viene inizializzato dalle proprie configurazioni utente
        ''' </summary>
        Public Property UserConfigurationLoadedDelegate As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente))
            Protected Get
                Return deleUserConfigurationLoaded
            End Get
            Set(value As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)))
                deleUserConfigurationLoaded = value
            End Set
        End Property
        Private deleUserConfigurationLoaded As UserManUserLoadedEventHandler(Of CancelEventArgs(Of clUtente)) = Nothing

        ''' <summary>
        ''' Gestore richiamato quando viene sollevata un'eccezione
        ''' </summary>
        ''' <remarks>Consente di indicare se l'eccezione è stata gestita</remarks>
        Public Property ExceptionThrownDelegate As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception))
            Protected Get
                Return deleExceptionThrown
            End Get
            Set(value As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception)))
                deleExceptionThrown = value
            End Set
        End Property
        Private deleExceptionThrown As UserManExceptionThrownEventHandler(Of CancelEventArgs(Of Exception)) = Nothing

#End Region

#Region "Class Interface Implementations"

        ''' <summary>
        ''' Variabile booleana utilizzata per indicare lo stato del componente
        ''' dopo il suo utilizzo, in previsione di utilizzi futuri:
        ''' <br/><strong>True</strong> l'oggetto è stato inizializzato e può dunque essere utilizzato
        ''' <br/><strong>False</strong> l'oggetto <strong>non</strong> deve essere
        ''' utilizzato in quanto la sua inizializzazione non è avvenuta con successo
        ''' </summary>
        ''' <remarks>Il default è <strong>False</strong></remarks>
        Private boInit As Boolean = False

        ''' <summary>
        ''' Inizializza la classe <see cref="UserMan">UserMan</see>
        ''' </summary>
        ''' <remarks><para>Consente di gestire la condizione iniziale della classe prima del suo utilizzo:</para>
        ''' <para>- se la classe è stata inizializzata, restituisce <strong>True</strong>
        ''' e la classe particolare può essere utilizzata;</para>
        ''' <para>- altrimenti, la classe particolare <strong>non</strong> può
        ''' essere utilizzata, in quanto non è stata inizializzata correttamente
        ''' e/o la sua struttura non è supportata da questa particolare funzione</para></remarks>
        Public Overloads Function Init() As Boolean
            ' Init runs its body only until it first succeeds. If the InitCompleted handler
            ' cancels, boInit stays False and the next call retries. Defaults already assigned to
            ' Factory, DataSource and CommandName are kept.
            If Not boInit Then
                Try

                    If (Factory Is Nothing) Then Factory = New Global.Jallavik.DataObjects.Library.DataObjectFactory(FactoryConfiguration, FactoryDataPath)
                    If (DataSource Is Nothing) Then DataSource = New Datasets.cemfuDataSet
                    If String.IsNullOrEmpty(CommandName) Then CommandName = "GetSocietaRow"
                    ' A caller-filled ChildTables list is kept as is. Defaults are added only to
                    ' an empty list.
                    If (ChildTables.Count = 0) Then
                        ' The UtenteSessione child table is requested only from database version
                        ' 45 (SESSIONS_MIN_DBVERSION) onward. Below that, user rows have no
                        ' session rows to import.
                        If (BaseApp.Current.EventMan.DBVersion >= SESSIONS_MIN_DBVERSION) Then
                            ChildTables.AddRange(New String() {"fraBLOB", "Utente", "UtenteAutorizzazione", _
                                                            "UtenteConfigurazione", "UtenteSessione", "Norma", "Statistiche"})
                        Else
                            ChildTables.AddRange(New String() {"fraBLOB", "Utente", "UtenteAutorizzazione", _
                                                            "UtenteConfigurazione", "Norma", "Statistiche"})
                        End If
                    End If

                    ' The result depends only on the InitCompleted handler. Without a handler,
                    ' Init succeeds once the defaults are set.
                    boInit = OnInitCompleted()

                Catch ex As Exception
                    If Not OnExceptionThrown(ex) Then Throw ex
                End Try
            End If
            Return boInit
        End Function

        ''' <summary>
        ''' Inizializza la classe <see cref="UserMan">UserMan</see>, passando
        ''' l'istanza del <see cref="dsDataSource">DataSet</see> da utilizzare nella
        ''' gestione delle informazioni
        ''' </summary>
        ''' <param name="dsDataSourceRef"><see cref="dsDataSource">DataSet</see>
        ''' per il recupero delle informazioni</param>
        Public Overloads Function Init(ByRef dsDataSourceRef As Jallavik.Macchine.Datasets.cemfuDataSet) As Boolean
            'Settiamo il dataset per il download delle informazioni
            Me.DataSource = dsDataSourceRef
            ' After a successful Init the new DataSource is stored, but nothing else is re-run.
            Init = Me.Init()
        End Function

        ''' <summary>
        ''' Inizializza la classe <see cref="UserMan">UserMan</see>, passando
        ''' l'istanza del <see cref="dsDataSource">DataSet</see> da utilizzare nella
        ''' gestione delle informazioni e la connessione ai dati <see cref="Factory">DataObjectFactory</see>
        ''' </summary>
        ''' <param name="dsDataSourceRef"><see cref="dsDataSource">DataSet</see>
        ''' per il recupero delle informazioni</param>
        ''' <param name="cFactoryRef"><see cref="Factory">DataObjectFactory</see>
        ''' per la definizione della connessione ai dati</param>
        Public Overloads Function Init(ByRef dsDataSourceRef As Jallavik.Macchine.Datasets.cemfuDataSet, _
                                       ByRef cFactoryRef As Jallavik.DataObjects.Library.DataObjectFactory) As Boolean
            'Settiamo il dataset per il download delle informazioni
            Me.DataSource = dsDataSourceRef
            'Settiamo la Factory per la connessione ai dati
            Me.Factory = cFactoryRef
            Init = Me.Init()
        End Function

        ''' <summary>
        ''' Inizializza la classe <see cref="UserMan">UserMan</see>, passando
        ''' l'istanza del <see cref="dsDataSource">DataSet</see> da utilizzare nella
        ''' gestione delle informazioni, la connessione ai dati <see cref="Factory">DataObjectFactory</see> ed
        ''' il nome del <see cref="sCommandName">comando</see> di lettura
        ''' delle informazioni da database
        ''' </summary>
        ''' <param name="dsDataSourceRef"><see cref="dsDataSource">DataSet</see>
        ''' per il recupero delle informazioni</param>
        ''' <param name="cFactoryRef"><see cref="Factory">DataObjectFactory</see>
        ''' per la definizione della connessione ai dati</param>
        ''' <param name="sCommandNameRef">Nome comando di lettura da database
        ''' associato a <see cref="cFactoryRef">DataObjectFactory</see></param>
        Public Overloads Function Init(ByRef dsDataSourceRef As Jallavik.Macchine.Datasets.cemfuDataSet, _
                                       ByRef cFactoryRef As Jallavik.DataObjects.Library.DataObjectFactory, _
                                       ByVal sCommandNameRef As String) As Boolean
            'Settiamo il dataset per il download delle informazioni
            Me.DataSource = dsDataSourceRef
            'Settiamo la Factory per la connessione ai dati
            Me.Factory = cFactoryRef
            'Settiamo il comando da utilizzare nella lettura delle informazioni
            Me.CommandName = sCommandNameRef
            Init = Me.Init()
        End Function

        ''' <summary>
        ''' Procedura di sincronizzazione delle informazioni presenti sul
        ''' database con il <see cref="DataSource">DataSet</see>
        ''' </summary>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Public Function Sync() As Boolean
            Dim boResult As Boolean = False

            Try

                ' Before a successful Init nothing is read and False is returned.
                If boInit Then
                    Dim ido As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = _
                        Factory.Create(Of DataSet)(Me.DataMemberTable)
                    Using dbCommand As New Global.Jallavik.DataObjects.Library.DataObjectCommand(Me.CommandName, Nothing, Me.ChildTables.ToArray)
                        ' The comparison is exact and case-sensitive. Any value other than "Fill"
                        ' runs Execute.
                        If (Me.CommandMethod = "Fill") Then
                            ido.Fill(Me.DataSource, dbCommand)
                        Else
                            ido.Execute(Me.DataSource, dbCommand)
                        End If
                        ' Without an ExecutedCommand handler this is True, so the read itself
                        ' decides success only through exceptions.
                        boResult = Me.OnExecuteCommand(dbCommand)
                    End Using
                End If

            Catch ex As Exception
                boResult = False

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Processo di sincronizzazione delle informazioni con passaggio
        ''' della tabella principale da sincronizzare con il Database
        ''' </summary>
        ''' <param name="sDataMemberTableRef"><see cref="clUtente">Tabella
        ''' principale</see> da sincronizzare (generalmente modificata
        ''' dall'utente) con le informazioni presenti sul DataBase utilizzato</param>
        ''' <returns>
        ''' <para>Vero: se la procedura di sincronizzazione è andata a buon fine;</para>
        ''' <para>Falso: in tutti gli altri casi</para>
        ''' </returns>
        Public Function Sync(ByVal sDataMemberTableRef As String)
            'Settiamo la sopracitata tabella principale
            Me.DataMemberTable = sDataMemberTableRef

            'Richiamo la procedura originale
            Return Me.Sync()
        End Function

        ''' <summary>
        ''' Eseguono il reale processo di Login dell'utente selezionato
        ''' </summary>
        ''' <param name="cLoggedUser">Utente selezionato come loggato</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Public Function Login(ByRef cLoggedUser As clUtente) As Boolean
            Dim boResult As Boolean = False
            ' The out parameter is cleared first, so a cancelled dialog or any failure leaves the
            ' caller with Nothing.
            cLoggedUser = Nothing

            Try
                Dim boUsaLDAP As Boolean = False
                Dim ruwUserSelected As Datasets.cemfuDataSet.UtenteRow = Nothing
                Dim sPassword As String = String.Empty
                Dim boWantBeDefaultUser As Boolean = False

                ' The directory dialog is used only when the system user has a value for
                ' "CEM41C.Utente.LDAP.Profili" and the connection manager reports a current
                ' profile CI. Otherwise the local dialog and database passwords apply.
                If Not String.IsNullOrEmpty(clUtente.SystemUser.Configurazione("CEM41C.Utente.LDAP.Profili")) Then
                    'Autenticazione con AD, ma senza Profili
                    boUsaLDAP = Not String.IsNullOrEmpty(LDAP.clUtenteLDAP.ConnectionMan.CurrentProfileCI)
                End If

                If Not boUsaLDAP Then
                    'Autenticazione classica, con gestione dati su DB
                    'Settiamo il form di login che deve essere
                    'visualizzato all'utente e gestiamo la procedura
                    'delle password utente
                    Dim frmLogindialog As New frmLogin

                    frmLogindialog.DataSource = Me.DataSource
                    Me.OnShowingLoginForm(frmLogindialog)

                    'Visualizziamo il form di login e ne otteniamo
                    'il risultato del suo utilizzo
                    Dim frmDialogResult As DialogResult = frmLogindialog.ShowDialog

                    ' The default-user choice is read before the dialog result is examined. It is
                    ' applied only to local users, at the WantBeDefaultUser step below.
                    boWantBeDefaultUser = frmLogindialog.IsDefaultUser
                    If (frmDialogResult = DialogResult.OK) Then
                        'Associamo l'utente identificato dal form, se esiste
                        ruwUserSelected = frmLogindialog.UserSelected
                        sPassword = frmLogindialog.Password
                    ElseIf (frmDialogResult = DialogResult.Cancel) AndAlso (frmLogindialog.ButtonClicked) Then
                        'Log in classico come utente Guest
                        Dim cGuestUser As Datasets.cemfuDataSet.UtenteRow
                        cGuestUser = Me.DataSource.Utente.FindByGUID(Framework.App.BaseApp.Current.GlobalGUID("Guest"))
                        If (cGuestUser IsNot Nothing) AndAlso (Not cGuestUser.IsStatoNull) AndAlso (cGuestUser.Stato = "CRE") Then
                            ruwUserSelected = cGuestUser
                        End If
                    End If

                    ' The CI is remembered so it can pre-fill the user name in the directory
                    ' dialog on a later attempt.
                    If (ruwUserSelected IsNot Nothing) Then Me.PreviousUserName = ruwUserSelected.CI
                    frmLogindialog.Dispose()
                Else
                    'Autenticazione con gestione dati presenti su LDAP (ad Es. Active Directory)
                    Dim frmLogindialog As New Framework.UI.frmGenericCredentials

                    frmLogindialog.Prompt = Framework.App.BaseApp.GetString("Inserisci le credenziali d'accesso così come configurate sul tuo server LDAP:")
                    ' The directory dialog starts with the last name used, and always with an
                    ' empty password.
                    frmLogindialog.UserName = Me.PreviousUserName
                    frmLogindialog.Password = String.Empty
                    Me.OnShowingLoginForm(frmLogindialog)

                    'Visualizziamo il form di login e ne otteniamo
                    'il risultato del suo utilizzo
                    If (frmLogindialog.ShowDialog = DialogResult.OK) Then
                        ' The typed name is used both for the directory sync and in the 9601
                        ' message.
                        Me.PreviousUserName = frmLogindialog.UserName
                        sPassword = frmLogindialog.Password
                        ' The literal name "Amministratore" bypasses the directory. The row with
                        ' the "Admin" global GUID is used, and it must be active ("CRE").
                        ' boUsaLDAP is switched off so a local clUtente is built and the password
                        ' is checked against the database.
                        If (Me.PreviousUserName = "Amministratore") Then
                            'Log in classico con Super-Utente
                            Dim cSuperUser As Datasets.cemfuDataSet.UtenteRow
                            cSuperUser = Me.DataSource.Utente.FindByGUID(Framework.App.BaseApp.Current.GlobalGUID("Admin"))
                            If (cSuperUser IsNot Nothing) AndAlso (Not cSuperUser.IsStatoNull) AndAlso (cSuperUser.Stato = "CRE") Then
                                ruwUserSelected = cSuperUser
                                'Impediamo quindi il Log in su LDAP
                                boUsaLDAP = False
                            End If
                        Else
                            'Tentiamo il log in con lo user inserito (Profilo LDAP al login)
                            Dim aRuwListUserSelected() As Datasets.cemfuDataSet.UtenteRow
                            ' Single quotes in the typed name are doubled so the name cannot break
                            ' out of the DataTable filter. Only active rows ("CRE") match. They
                            ' are ordered by Privilegio DESC, so when several active rows share
                            ' one CI the most privileged one is taken.
                            aRuwListUserSelected = DirectCast(Me.DataSource.Utente.Select(String.Format(" CI = '{0}' AND Stato = 'CRE'", If(Me.PreviousUserName, String.Empty).Replace("'", "''")), " Privilegio DESC "), Datasets.cemfuDataSet.UtenteRow())
                            If (aRuwListUserSelected.Length > 0) Then ruwUserSelected = aRuwListUserSelected(0)
                        End If

                        ' No matching row raises 9601 here. The flow then falls through with no
                        ' user and returns False.
                        If (ruwUserSelected Is Nothing) Then
                            Me.LastError = 9601
                            BaseApp.Current.EventMan.Generate(Me.LastError, Me.PreviousUserName)
                        End If
                    End If
                    frmLogindialog.Dispose()
                End If

                'N.B.: questo evento, se l'utente è selezionato, può causare
                '      un'eventuale log in con un utente teoricamente più
                '      privilegiato di quello selezionato (ad Es. Super-Utente)

                If ruwUserSelected IsNot Nothing Then
                    'Settiamo i dati dell'utente che si è loggato
                    If Not boUsaLDAP Then
                        ' The concrete type created here decides which login path runs below:
                        ' clUtenteLDAP goes to the directory, anything else to the database.
                        cLoggedUser = New clUtente
                    Else
                        cLoggedUser = New LDAP.clUtenteLDAP
                    End If

                    'Inizializziamo i dati dell'utente con quanto salvato su database
                    Me.LoadSelectedUserFromDataRow(ruwUserSelected, cLoggedUser)
                End If

                'Gestiamo l'effettivo login dell'utente
                If cLoggedUser IsNot Nothing Then
                    If (TypeOf cLoggedUser Is LDAP.clUtenteLDAP) Then
                        'Gestiamo il Log in con dati su server LDAP
                        Dim cLoggedUserLDAP As LDAP.clUtenteLDAP = DirectCast(cLoggedUser, LDAP.clUtenteLDAP)
                        boResult = Me.proLoginLDAPUser(cLoggedUserLDAP, sPassword)
                    Else
                        ' This flag travels in Campi to SaveUserToDataBase. Only there, and only
                        ' with authorization 11685 at value 255, does it make the user the company
                        ' default.
                        If boWantBeDefaultUser Then cLoggedUser.Campi("WantBeDefaultUser") = "1"
                        'Gestiamo il Log in con dati su Database
                        boResult = Me.proLoginLocalUser(cLoggedUser, sPassword)
                    End If
                End If

            Catch ex As Exception
                boResult = False

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            Finally
                ' On failure the ByRef user is always cleared, so callers never receive a
                ' half-loaded user. LastError is reset to 0 only on success.
                If (Not boResult) Then
                    cLoggedUser = Nothing
                Else
                    Me.LastError = 0
                End If
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Carica le informazioni relative all'utente dalla riga dati (sul
        ''' database abbinato all'utente selezionato) passata
        ''' </summary>
        ''' <param name="rowUserSelected">Riga dati da cui vengono ricavate le informazioni</param>
        ''' <param name="cLoggedUser">Utente Loggato</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Public Function LoadSelectedUserFromDataRow(ByVal rowUserSelected As Datasets.cemfuDataSet.UtenteRow, ByRef cLoggedUser As clUtente) As Boolean
            LoadSelectedUserFromDataRow = False

            Try
                If (cLoggedUser Is Nothing) Then cLoggedUser = New clUtente
                ' These nine fields are copied from the row. A failed copy raises 9604 and skips
                ' authorizations, configurations and sessions.
                If cLoggedUser.Sync(rowUserSelected, "CI", "Nominativo", "Password", _
                                    "Privilegio", "Firma", "Mansione", "dtUltimoAccesso", "SYS", "Stato") Then
                    Dim intAuthVersion As Integer = 0
                    'Impostiamo le autorizzazioni relative all'utente identificato
                    For Each rowAuth As Datasets.cemfuDataSet.UtenteAutorizzazioneRow In _
                        rowUserSelected.GetUtenteAutorizzazioneRows _
                        .Where(Function(aut) (Not aut.IsAutorizzazioneNull) AndAlso (Not aut.IsIDNull) AndAlso (aut.ID <= clAutorizzazioneUtente.GruppoOperazioniMassimo)) _
                        .OrderByDescending(Function(aut) aut.ID)
                        Using ms As New MemoryStream(Convert.FromBase64String(rowAuth.Autorizzazione), False)
                            LoadSelectedUserFromDataRow = cLoggedUser.LoadAutorizzazioni(ms)
                            If LoadSelectedUserFromDataRow Then intAuthVersion = rowAuth.ID
                            ms.Close()
                            ' Only the first, highest-ID row is ever decoded. Exit For runs
                            ' whether or not LoadAutorizzazioni succeeded, so older rows are never
                            ' tried as a fallback. A user with no qualifying row leaves the result
                            ' False and fails with 9604.
                            Exit For
                        End Using
                    Next

                    If LoadSelectedUserFromDataRow Then
                        'Gestiamo le autorizzazioni di default per tutti gli utenti
                        Dim cAuthUser As clAutorizzazioneUtente = Nothing
                        ' The loaded row ID plus one is passed on. For example, a blob stored with
                        ' ID 3 and a maximum of 5 passes 4. A blob already at the maximum gets no
                        ' defaults. Because of this, SaveSelectedUserAuthorizationsToDataRow
                        ' always writes at the maximum ID.
                        If (intAuthVersion < clAutorizzazioneUtente.GruppoOperazioniMassimo) Then cLoggedUser.SetAuthorizationDefault(intAuthVersion + 1)

                        'Otteniamo eventuali autorizzazioni specifiche legate
                        'al trattamento degli gli utenti
                        cAuthUser = cLoggedUser.Autorizzazioni(9617)
                        If (cAuthUser IsNot Nothing) Then
                            ' Elevation can be requested only when authorization 9617 is present
                            ' with value 255.
                            cLoggedUser.CanAskElevation = ((cAuthUser.Valore = 255))
                        Else
                            cLoggedUser.CanAskElevation = False
                        End If

                        ' The UserAuthorizationsLoaded handler can cancel and stop the load here.
                        LoadSelectedUserFromDataRow = Me.OnUserAuthorizationsLoaded(cLoggedUser)
                    Else
                        'Messaggio relativo alla mancata lettura delle autorizzazioni utente
                        Me.LastError = 9604
                        BaseApp.Current.EventMan.Generate(Me.LastError, If(rowUserSelected Is Nothing, _
                                                                           Framework.App.BaseApp.GetString("<sconosciuto>"), _
                                                                           rowUserSelected.CI))
                    End If

                    If LoadSelectedUserFromDataRow Then
                        'Inizializziamo le configurazioni per l'utente
                        Dim rowaUserConfigs As Datasets.cemfuDataSet.UtenteConfigurazioneRow()
                        rowaUserConfigs = DirectCast(rowUserSelected.GetUtenteConfigurazioneRows, Datasets.cemfuDataSet.UtenteConfigurazioneRow())
                        ' Configurations are imported only when rows exist. The
                        ' UserConfigurationLoaded handler still runs and can cancel.
                        If (rowaUserConfigs IsNot Nothing) AndAlso (rowaUserConfigs.Length > 0) Then cLoggedUser.ImportaConfigurazione(rowaUserConfigs)
                        'Gestiamo eventuali valorizzazioni dopo il caricamento delle configurazioni
                        LoadSelectedUserFromDataRow = Me.OnUserConfigurationLoaded(cLoggedUser)
                    End If

                    If LoadSelectedUserFromDataRow Then
                        'Importiamo le sessioni relative all'utente
                        Dim rowaUserSessions As Datasets.cemfuDataSet.UtenteSessioneRow()
                        rowaUserSessions = DirectCast(rowUserSelected.GetUtenteSessioneRows, Datasets.cemfuDataSet.UtenteSessioneRow())
                        ' Sessions are imported only when the UtenteSessione child table produced
                        ' rows.
                        If (rowaUserSessions IsNot Nothing) AndAlso (rowaUserSessions.Length > 0) Then WinManager.Extensions.clUtenteExtensions.ImportSessions(cLoggedUser, rowaUserSessions)
                    End If
                Else
                    'Messaggio relativo alla mancata sincronizzazione delle informazioni di base
                    Me.LastError = 9604
                    BaseApp.Current.EventMan.Generate(Me.LastError, If(rowUserSelected Is Nothing, _
                                                                       Framework.App.BaseApp.GetString("<sconosciuto>"), _
                                                                       rowUserSelected.CI))
                End If

            Catch ex As Exception
                LoadSelectedUserFromDataRow = False
                'Messaggio relativo alla mancata lettura delle autorizzazioni utente
                Me.LastError = 9604
                BaseApp.Current.EventMan.Generate(Me.LastError, If(rowUserSelected Is Nothing, _
                                                                   Framework.App.BaseApp.GetString("<sconosciuto>"), _
                                                                   rowUserSelected.CI))

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            Finally
                ' On any failure the ByRef user is reset to Nothing. Login relies on this: its
                ' check for a non-null user is what skips the password step after a failed load.
                If (Not LoadSelectedUserFromDataRow) Then
                    cLoggedUser = Nothing
                Else
                    Me.LastError = 0
                End If
            End Try
        End Function

        ''' <summary>
        ''' Sincronizza le informazioni relative all'utente selezionato (così
        ''' come gestiti al suo interno) con il database
        ''' </summary>
        ''' <param name="cLoggedUser">Utente da sincronizzare</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Public Function SaveUserToDataBase(ByVal cLoggedUser As clUtente) As Boolean
            SaveUserToDataBase = True

            Try
                ' A Nothing, not-logged or unknown user is not an error. Nothing is written and
                ' the method returns True.
                If (cLoggedUser IsNot Nothing) AndAlso (cLoggedUser.IsLogged) Then
                    Dim rowUser As Datasets.cemfuDataSet.UtenteRow
                    rowUser = Me.DataSource.Utente.FindByGUID(cLoggedUser.UserGUID)
                    If (rowUser IsNot Nothing) Then
                        Dim ido As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Utente")
                        Using cCommand As New Global.Jallavik.DataObjects.Library.DataObjectCommand("SaveUtenti", cLoggedUser.UserGUID, "Utente", "Statistiche")
                            ' The previous last-access value is moved to dtPenultimoAccesso before
                            ' being overwritten. On a first access it stays null.
                            If (Not rowUser.IsdtUltimoAccessoNull) Then rowUser.dtPenultimoAccesso = rowUser.dtUltimoAccesso
                            rowUser.dtUltimoAccesso = Now
                            'Salviamo che l'utente diventerà un possibile utente
                            'di default nel constesto dell'azienda solo se
                            'NON stiamo realmente trattando utenti LDAP
                            If Not (TypeOf cLoggedUser Is LDAP.clUtenteLDAP) AndAlso (cLoggedUser.Campi("WantBeDefaultUser", String.Empty) = "1") Then
                                'Essendo l'utente semplice monoditta, modifichiamo solo se ha data
                                'autorizzazioni a poterlo fare. Per tutti gli altri casi, si perde
                                'l'eventuale possibilità di diventare utente di default per l'azienda
                                Dim cAuthUser As clAutorizzazioneUtente = cLoggedUser.Autorizzazioni(11685)
                                If (cAuthUser IsNot Nothing) AndAlso _
                                    (cAuthUser.Valore = 255) Then
                                    Dim rowSocieta As Datasets.cemfuDataSet.SocietaRow
                                    rowSocieta = Me.DataSource.Societa.FindByGUID(BaseApp.Current.GlobalGUID("Societa"))
                                    If (rowSocieta IsNot Nothing) Then
                                        rowSocieta.flMonoutente = True
                                        rowSocieta.GUIDUtenteDefault = cLoggedUser.UserGUID
                                        BaseApp.Current.GlobalGUID("Mono") = cLoggedUser.UserGUID
                                        ' Adding "Societa" to the child tables makes the company
                                        ' row's changes go out in the same Update as the user row.
                                        cCommand.ChildTables.Add("Societa")
                                    End If
                                Else
                                    ' The result of the 11685 event decides only the return value.
                                    ' The Utente row below is still updated either way.
                                    If BaseApp.Current.EventMan.Generate(11685, cAuthUser, cLoggedUser.Campi("CI", String.Empty).ToString) Then _
                                        SaveUserToDataBase = False
                                End If
                            End If
                            ido.Update(Me.DataSource, cCommand)
                        End Using
                    End If
                End If

            Catch ex As Exception
                SaveUserToDataBase = False

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Sincronizza le informazioni relative alle configurazioni dell'utente selezionato (così
        ''' come gestiti al suo interno) con il database
        ''' </summary>
        ''' <param name="cSelectedUser">Utente da sincronizzare</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Public Function SaveUserConfigurationToDataBase(ByVal cSelectedUser As clUtente) As Boolean
            SaveUserConfigurationToDataBase = True

            Try
                If (cSelectedUser IsNot Nothing) AndAlso (cSelectedUser.IsSync) Then
                    Dim rowaConfigs As DataRow() = cSelectedUser.EsportaConfigurazione
                    If (rowaConfigs IsNot Nothing) AndAlso (rowaConfigs.Length > 0) Then
                        'Definiamo il dataset che sarà utilizzato
                        Dim dsNewData As New Datasets.cemfuDataSet
                        Dim ido As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("Utente")

                        ' Rows are filled and new rows are keyed by clUtente.CurrentUser's GUID,
                        ' not by cSelectedUser's.
                        Using dboComando As New Global.Jallavik.DataObjects.Library.DataObjectCommand("FillConfigurazione", _
                                                                Jallavik.Framework.Users.clUtente.CurrentUser.UserGUID, _
                                                                "UtenteConfigurazione", "Statistiche")
                            ' A fresh dataset is filled, so DataSource is not touched by this
                            ' save.
                            dboComando.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Item
                            ido.Fill(dsNewData, dboComando)

                            Dim rowUserConfiguration As Datasets.cemfuDataSet.UtenteConfigurazioneRow
                            For Each rowConfig As DataRow In rowaConfigs
                                ' Configurations are matched by GUID. An existing row gets only
                                ' Valore updated, keeping its ID and Dato. A new row copies ID,
                                ' Dato and Valore, keeping nulls as nulls.
                                Dim guidRoulz As Guid = rowConfig("GUID")

                                rowUserConfiguration = dsNewData.UtenteConfigurazione.FindByGUID(guidRoulz)
                                If (rowUserConfiguration Is Nothing) Then
                                    'Impostiamo la registrazione per lavorazione dato
                                    rowUserConfiguration = dsNewData.UtenteConfigurazione.NewUtenteConfigurazioneRow
                                    rowUserConfiguration.GUID = rowConfig("GUID")
                                    rowUserConfiguration.GUIDP_Utente = Jallavik.Framework.Users.clUtente.CurrentUser.UserGUID
                                    If Not rowConfig.IsNull("ID") Then
                                        rowUserConfiguration.ID = CInt(rowConfig("ID"))
                                    Else
                                        rowUserConfiguration.SetIDNull()
                                    End If
                                    If Not rowConfig.IsNull("Dato") Then
                                        rowUserConfiguration.Dato = CStr(rowConfig("Dato"))
                                    Else
                                        rowUserConfiguration.SetDatoNull()
                                    End If
                                    If Not rowConfig.IsNull("Valore") Then
                                        rowUserConfiguration.Valore = CStr(rowConfig("Valore"))
                                    Else
                                        rowUserConfiguration.SetValoreNull()
                                    End If
                                    dsNewData.UtenteConfigurazione.AddUtenteConfigurazioneRow(rowUserConfiguration)
                                Else
                                    If rowConfig.IsNull("Valore") Then
                                        rowUserConfiguration.SetValoreNull()
                                    Else
                                        rowUserConfiguration.Valore = rowConfig("Valore").ToString
                                    End If
                                End If
                            Next
                        End Using
                        Using dboComando As New Global.Jallavik.DataObjects.Library.DataObjectCommand("UpdateConfigurazione", _
                                                                Jallavik.Framework.Users.clUtente.CurrentUser.UserGUID, _
                                                                "UtenteConfigurazione", "Statistiche")
                            dboComando.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Item
                            ido.Update(dsNewData, dboComando)
                        End Using

                        'Salviamo sul database le configurazioni utente
                        SaveUserConfigurationToDataBase = True
                    Else
                        SaveUserConfigurationToDataBase = True
                    End If
                End If

            Catch ex As Exception
                SaveUserConfigurationToDataBase = False

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Carica in tabella la sessione relativa all'utente indicato, utilizzando
        ''' il <see cref="BaseForm.SesMan">gestore</see> di sessione passato
        ''' </summary>
        ''' <param name="cSelectedUser">Utente per cui saranno salvate le informazioni</param>
        Public Function SaveUserSessionToDatabase(ByVal cSelectedUser As clUtente, _
                                                  ByVal sName As String, _
                                                  ByVal cSesMan As FormManager.SesMan) As Boolean
            SaveUserSessionToDatabase = True

            Try
                ' Below database version 45 sessions are not saved, and the method still returns
                ' True.
                If (cSelectedUser IsNot Nothing) AndAlso _
                    (cSelectedUser.IsSync) AndAlso _
                    (BaseApp.Current.EventMan.DBVersion >= SESSIONS_MIN_DBVERSION) Then
                    'Definiamo il dataset che sarà utilizzato
                    Dim dsNewData As New Datasets.cemfuDataSet
                    Dim ido As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = Me.Factory.Create(Of DataSet)("UtenteSessione")

                    Using dboComando As New Global.Jallavik.DataObjects.Library.DataObjectCommand("FillSessione", _
                                                            cSelectedUser.UserGUID, _
                                                            "UtenteSessione", "Statistiche")
                        ' The fill is filtered on the user's GUID, so ExportSession sees only that
                        ' user's existing sessions.
                        dboComando.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Parent
                        ido.Fill(dsNewData, dboComando)

                    End Using

                    Dim rowUserSession As Datasets.cemfuDataSet.UtenteSessioneRow = WinManager.Extensions.clUtenteExtensions.ExportSession(cSelectedUser, _
                                                                                                sName, cSesMan, dsNewData.UtenteSessione)

                    ' When ExportSession returns no row nothing is written, and the result stays
                    ' True.
                    If (rowUserSession IsNot Nothing) Then
                        'Salviamo sul database la sessione utente
                        Using dboComando As New Global.Jallavik.DataObjects.Library.DataObjectCommand("UpdateSessione", _
                                                                rowUserSession.GUID, _
                                                                "UtenteSessione", "Statistiche")
                            dboComando.KeyType = Global.Jallavik.DataObjects.Library.Enums.enKeyType.Item
                            ido.Update(dsNewData, dboComando)
                        End Using

                        SaveUserSessionToDatabase = True
                    End If
                End If

            Catch ex As Exception
                SaveUserSessionToDatabase = False

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Salva le autorizzazioni relative all'utente indicato, nella riga dati
        ''' associata nell'autorizzazione utente relativa
        ''' </summary>
        ''' <param name="cSelectedUser">Utente per cui saranno salvate le informazioni</param>
        ''' <param name="rowUserSelectedAuthorizations">Riga dati da cui vengono salvate le informazioni</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Public Function SaveSelectedUserAuthorizationsToDataRow(ByVal cSelectedUser As clUtente, _
                                                                ByRef rowUserSelectedAuthorizations As Datasets.cemfuDataSet.UtenteAutorizzazioneRow) As Boolean
            SaveSelectedUserAuthorizationsToDataRow = False

            Try
                ' The out row is cleared first, so a failure never returns a stale row.
                rowUserSelectedAuthorizations = Nothing
                If (cSelectedUser IsNot Nothing) AndAlso (cSelectedUser.IsSync) Then
                    Dim sAuthBase64Version As String = String.Empty
                    'Salviamo le autorizzazioni per l'utente
                    Using ms As New MemoryStream
                        If Not cSelectedUser.SaveAutorizzazioni(ms) Then
                            SaveSelectedUserAuthorizationsToDataRow = False
                        Else
                            'Salviamo i dati sulla riga associata
                            sAuthBase64Version = Convert.ToBase64String(ms.ToArray)
                            ' An empty stream yields an empty Base64 string, which counts as
                            ' failure.
                            SaveSelectedUserAuthorizationsToDataRow = Not String.IsNullOrEmpty(sAuthBase64Version)
                        End If
                        ms.Close()

                    End Using

                    If SaveSelectedUserAuthorizationsToDataRow Then
                        'Cerchiamo l'autorizzazione legata al gruppo di operazioni
                        Dim rowsAuth As Datasets.cemfuDataSet.UtenteAutorizzazioneRow()
                        rowsAuth = DirectCast(Me.DataSource.UtenteAutorizzazione.Select(String.Format(" GUIDP_Utente = '{0}' AND ID IS NOT NULL ", cSelectedUser.UserGUID.ToString), " ID DESC "), Datasets.cemfuDataSet.UtenteAutorizzazioneRow())
                        If (rowsAuth IsNot Nothing) AndAlso (rowsAuth.Length > 0) Then
                            For Each aut As Datasets.cemfuDataSet.UtenteAutorizzazioneRow In rowsAuth
                                ' Only the row at GruppoOperazioniMassimo is rewritten. Rows with
                                ' lower IDs are left as they are.
                                If (aut.ID = clAutorizzazioneUtente.GruppoOperazioniMassimo) Then
                                    rowUserSelectedAuthorizations = aut
                                    Exit For
                                End If
                            Next
                        End If

                        'Creiamo o modifichiamo l'autorizzazione relativa
                        If (rowUserSelectedAuthorizations Is Nothing) Then
                            'Impostiamo la registrazione per lavorazione dato
                            rowUserSelectedAuthorizations = Me.DataSource.UtenteAutorizzazione.NewUtenteAutorizzazioneRow
                            rowUserSelectedAuthorizations.Autorizzazione = sAuthBase64Version
                            rowUserSelectedAuthorizations.GUID = Guid.NewGuid
                            rowUserSelectedAuthorizations.GUIDP_Utente = cSelectedUser.UserGUID
                            rowUserSelectedAuthorizations.ID = clAutorizzazioneUtente.GruppoOperazioniMassimo
                            ' The row is only added to DataSource here. Writing it to the database
                            ' is left to a later update of that dataset.
                            Me.DataSource.UtenteAutorizzazione.AddUtenteAutorizzazioneRow(rowUserSelectedAuthorizations)
                            SaveSelectedUserAuthorizationsToDataRow = True
                        Else
                            Dim sCurBase64Version As String = If(rowUserSelectedAuthorizations.IsAutorizzazioneNull, String.Empty, rowUserSelectedAuthorizations.Autorizzazione)
                            'Modifichiamo l'autorizzazione relativa, se diversa da quella precedentemente salvata
                            If (sAuthBase64Version <> sCurBase64Version) Then rowUserSelectedAuthorizations.Autorizzazione = sAuthBase64Version
                            SaveSelectedUserAuthorizationsToDataRow = True
                        End If

                    End If
                End If

            Catch ex As Exception
                SaveSelectedUserAuthorizationsToDataRow = False

                If Not Me.OnExceptionThrown(ex) Then Throw ex
            End Try
        End Function

        'Gestiamo AddCampoImage
        'Aggiungiamo all'utente l'immagine (avatar) della dimensione indicata, memorizzandola
        'nel campo "AVATAR.<dimensione>"; in assenza di un'immagine valida viene utilizzata
        'quella predefinita relativa al ruolo dell'utente
        Public Overloads Function AddCampoImage(ByRef cUserRef As Framework.Users.clUtente, _
                                                ByVal shSize As enIconSize) As Boolean
            Return AddCampoImage(cUserRef, shSize, DirectCast(Nothing, Image), enIconState.IconOnly)
        End Function
        Public Overloads Function AddCampoImage(ByRef cUserRef As Framework.Users.clUtente, _
                                                ByVal shSize As enIconSize, _
                                                ByVal sBase64String As String) As Boolean
            ' Sizes strictly between 16 and 128 default to the Forbidden overlay. For example, 32
            ' and 64 get it, while 16 and 128 get the Base state.
            Return AddCampoImage(cUserRef, shSize, sBase64String, If(((shSize > 16) AndAlso (shSize < 128)), enIconState.IconStateOver, enIconState.IconOnly))
        End Function
        Public Overloads Function AddCampoImage(ByRef cUserRef As Framework.Users.clUtente, _
                                                ByVal shSize As enIconSize, _
                                                ByVal sBase64String As String, _
                                                ByVal iState As enIconState) As Boolean
            AddCampoImage = False

            Try
                sBase64String = sBase64String.Trim
                ' Empty text or "FORBIDDEN" (any case) skips decoding. The Finally then falls back
                ' to the role default.
                If Not ((String.IsNullOrEmpty(sBase64String)) OrElse (sBase64String.ToUpperInvariant = "FORBIDDEN")) Then
                    'Trattiamo il Base64String già assegnato come se fosse
                    'un'immagine avatar
                    Using ms As New IO.MemoryStream(Convert.FromBase64String(sBase64String), False)
                        Dim imaUser As Image = _
                            Image.FromStream(ms)
                        If (imaUser IsNot Nothing) Then
                            AddCampoImage = AddCampoImage(cUserRef, shSize, imaUser, iState)

                        End If
                        ms.Close()
                    End Using
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                AddCampoImage = False
            Finally
                ' Any failure, including a Nothing string failing on Trim or undecodable data,
                ' ends in the role default image in the Base state.
                If (Not AddCampoImage) Then AddCampoImage = AddCampoImage(cUserRef, shSize)
            End Try
        End Function
        Public Overloads Function AddCampoImage(ByRef cUserRef As Framework.Users.clUtente, _
                                                ByVal shSize As enIconSize, _
                                                ByVal imaSource As Image) As Boolean
            Return AddCampoImage(cUserRef, shSize, imaSource, If(((shSize > 16) AndAlso (shSize < 128)), enIconState.IconStateOver, enIconState.IconOnly))
        End Function
        Public Overloads Function AddCampoImage(ByRef cUserRef As Framework.Users.clUtente, _
                                                ByVal shSize As enIconSize, _
                                                ByVal imaSource As Image, _
                                                ByVal iState As enIconState) As Boolean
            AddCampoImage = False

            Try
                Dim imaAvatar As Image = Nothing
                Dim imaUpResage As Image = Nothing
                ' The field name carries the numeric size. For example, size 32 gives "AVATAR.32",
                ' so each size is stored separately.
                Dim sCampoImage As String = String.Format("AVATAR.{0}", CInt(shSize))

                If (imaSource Is Nothing) Then
                    'Definiamo il Ruolo dell'utente, per la determinazione dell'Avatar
                    '"UP relative a quel Ruolo"
                    Dim sCategoryCode As String = CInt(cUserRef.Ruolo).ToString("000")
                    'Prendiamo l'Avatar dell'utente corrispondente a iSize
                    imaUpResage = If(String.IsNullOrEmpty(sCategoryCode), Nothing, absIconManager.Current.GetSingleResourceImage(String.Format("Up{0}ZZZ", sCategoryCode), shSize, False))
                ElseIf ((imaSource.Width <> shSize) Or (imaSource.Height <> shSize)) Then
                    'Bisogna ridimensionare
                    imaUpResage = New clBLOBMan().ResizeFixedSize(imaSource, CInt(shSize), CInt(shSize), Color.FromArgb(&H0, &HFF, &HFF, &HFF))
                Else
                    'Usiamo quello assegnato (identico)
                    imaUpResage = imaSource
                End If

                If (imaUpResage IsNot Nothing) AndAlso (iState = enIconState.IconStateOver) Then
                    'Definiamo il Ruolo dell'utente, per la determinazione dell'Avatar
                    '"UP relative a quel Ruolo"
                    Dim sCategoryCode As String = CInt(cUserRef.Ruolo).ToString("000")
                    'Prendiamo l'Avatar dell'utente corrispondente a iSize
                    Dim imaUpOverResage As Image = If(String.IsNullOrEmpty(sCategoryCode), Nothing, absIconManager.Current.GetSingleResourceImage(String.Format("OverUp{0}ZZZ", sCategoryCode), shSize, False))
                    If (imaUpOverResage IsNot Nothing) Then
                        Dim imaMaskOverResage As Image = If(String.IsNullOrEmpty(sCategoryCode), Nothing, absIconManager.Current.GetSingleResourceImage("OverMaskUpZZZZZZ", shSize, False))
                        imaAvatar = absIconManager.Current.DrawCompleteResource(imaUpResage, imaMaskOverResage, imaUpOverResage)
                    Else
                        imaAvatar = imaUpResage
                    End If
                Else
                    imaAvatar = imaUpResage
                End If

                'Settiamo sulla riga utente l'immagine elaborata
                If (imaAvatar IsNot Nothing) Then
                    cUserRef.Campi(sCampoImage) = imaAvatar
                    AddCampoImage = True
                Else
                    ' The field is cleared when no image is produced, so an older avatar of the
                    ' same size does not survive.
                    cUserRef.Campi(sCampoImage) = Nothing
                End If

            Catch ex As Exception
                ' Unlike the other methods, image errors are only logged, never passed to the
                ' exception handler.
                BaseApp.Current.GlobalLogger.Append(ex)
                AddCampoImage = False
            End Try
        End Function

        ''' <summary>
        ''' Gestisce il login dell'utente selezionato, utilizzando un profilo locale
        ''' </summary>
        ''' <param name="cLoggedUser">Utente Loggato</param>
        ''' <param name="sPasswordSelected">Password selezionata</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Protected Overridable Function proLoginLocalUser(ByVal cLoggedUser As clUtente, _
                                                         ByVal sPasswordSelected As String) As Boolean
            proLoginLocalUser = False

            'In assenza di password verifichiamo inizialmente che l'autorizzazione
            'relativa non impedisca l'accesso senza password
            Dim boSkipLogin As Boolean = False
            Dim boAllowTakeProfile As Boolean = True
            ' With an empty password, authorization 9679 on the system user at Concedi raises
            ' event 9679. If the event returns True, the profile cannot be taken.
            If (String.IsNullOrEmpty(sPasswordSelected)) Then
                If (clUtente.SystemUser.Autorizzazioni(9679) IsNot Nothing) AndAlso _
                    (clUtente.SystemUser.Autorizzazioni(9679).Valore = Framework.Users.enValoreAutorizzazione.Consenti) Then
                    Me.LastError = 9679
                    If BaseApp.Current.EventMan.Generate(Me.LastError, clUtente.SystemUser.Autorizzazioni(9679)) Then boAllowTakeProfile = False
                End If
            End If
            If boAllowTakeProfile Then
                If Not String.IsNullOrEmpty(sPasswordSelected) Then
                    'Definiamo lo UserSelected CON password
                    proLoginLocalUser = cLoggedUser.Login(sPasswordSelected)
                Else
                    'Definiamo lo UserSelected SENZA password, consentito
                    'solo se il campo "PasswordNULL" è valorizzato
                    If Not String.IsNullOrEmpty(CStr(cLoggedUser.Campi("PasswordNULL", String.Empty))) Then proLoginLocalUser = cLoggedUser.Login()
                End If
            End If

            ' Every failed local login raises 9601 with the user's CI, or "<sconosciuto>" when it
            ' is missing.
            If (Not proLoginLocalUser) Then
                Me.LastError = 9601
                BaseApp.Current.EventMan.Generate(Me.LastError, If(cLoggedUser Is Nothing, _
                                                                   Framework.App.BaseApp.GetString("<sconosciuto>"), _
                                                                   cLoggedUser.Campi("CI", Framework.App.BaseApp.GetString("<sconosciuto>")).ToString))
            End If
        End Function

        ''' <summary>
        ''' Gestisce il login dell'utente selezionato, utilizzando un profilo LDAP
        ''' </summary>
        ''' <param name="cLoggedUserLDAP">Utente Loggato</param>
        ''' <param name="sPasswordSelected">Password selezionata</param>
        ''' <returns>
        ''' <para><strong>True</strong> se l'esecuzione della procedura è andata a buon fine;</para>
        ''' <para><strong>False</strong> in tutti gli altri casi</para>
        ''' </returns>
        Protected Overridable Function proLoginLDAPUser(ByVal cLoggedUserLDAP As LDAP.clUtenteLDAP, _
                                                        ByVal sPasswordSelected As String) As Boolean
            proLoginLDAPUser = False

            ' The directory user is synced with the name typed in the dialog, and Login is tried
            ' only if that sync succeeds.
            If cLoggedUserLDAP.Sync(Me.PreviousUserName, sPasswordSelected) Then _
                proLoginLDAPUser = cLoggedUserLDAP.Login(sPasswordSelected)

            If (Not proLoginLDAPUser) Then
                Me.LastError = 9601
                BaseApp.Current.EventMan.Generate(Me.LastError, Me.PreviousUserName)
            End If
        End Function

        ''' <summary>
        ''' Procedura richiamata dallo stesso oggetto al completamento della procedura <strong>Init</strong>
        ''' </summary>
        ''' <returns>True se non devono esserci problemi al completamento dell'operazione
        ''' di inizializzazione, False altrimenti</returns>
        Friend Function OnInitCompleted() As Boolean
            OnInitCompleted = True

            If Me.InitCompletedDelegate IsNot Nothing Then
                'Gestiamo l'evento all'esterno della classe
                Dim ceaArgs As New CancelEventArgs

                Me.InitCompletedDelegate.Invoke(Me, ceaArgs)

                ' A cancelling handler leaves boInit False.
                OnInitCompleted = Not ceaArgs.Cancel
            End If
        End Function

        Friend Function OnExecuteCommand(ByRef commandref As Jallavik.DataObjects.Library.DataObjectCommand) As Boolean
            OnExecuteCommand = True

            If (Me.ExecutedCommandDelegate IsNot Nothing) Then
                'Gestiamo l'evento all'esterno della classe
                Dim ceaArgs As New CancelEventArgs(Of Global.Jallavik.DataObjects.Library.DataObjectCommand)(commandref)

                Me.ExecutedCommandDelegate.Invoke(Me, ceaArgs)

                OnExecuteCommand = Not ceaArgs.Cancel
            End If
        End Function

        Friend Sub OnShowingLoginForm(ByRef frmref As Form)
            If Me.ShowingLoginFormDelegate IsNot Nothing Then
                'Gestiamo l'evento all'esterno della classe
                Dim eaArgs As New EventArgs(Of Form)(frmref)

                Me.ShowingLoginFormDelegate.Invoke(Me, eaArgs)
            End If
        End Sub

        Friend Function OnUserAuthorizationsLoaded(ByRef cUserRef As clUtente) As Boolean
            OnUserAuthorizationsLoaded = True

            If (Me.UserAuthorizationsLoadedDelegate IsNot Nothing) Then
                'Gestiamo l'evento all'esterno della classe
                Dim ceaArgs As New CancelEventArgs(Of clUtente)(cUserRef)

                Me.UserAuthorizationsLoadedDelegate.Invoke(Me, ceaArgs)

                OnUserAuthorizationsLoaded = Not ceaArgs.Cancel
            End If
        End Function

        Friend Function OnUserConfigurationLoaded(ByRef cUserRef As clUtente) As Boolean
            OnUserConfigurationLoaded = True

            If (Me.UserConfigurationLoadedDelegate IsNot Nothing) Then
                'Gestiamo l'evento all'esterno della classe
                Dim ceaArgs As New CancelEventArgs(Of clUtente)(cUserRef)

                Me.UserConfigurationLoadedDelegate.Invoke(Me, ceaArgs)

                OnUserConfigurationLoaded = Not ceaArgs.Cancel
            End If
        End Function

        ''' <summary>
        ''' Without a handler this returns True and every caller swallows the exception. A handler
        ''' that sets Cancel makes it return False, and the caller then rethrows. Cancel here means
        ''' "do not treat as handled".
        ''' </summary>
        Friend Function OnExceptionThrown(ByRef ex As Exception) As Boolean
            OnExceptionThrown = True

            If Me.ExceptionThrownDelegate IsNot Nothing Then
                'Gestiamo l'evento all'esterno della classe
                Dim ceaArgs As New CancelEventArgs(Of Exception)(ex)

                Me.ExceptionThrownDelegate.Invoke(Me, ceaArgs)

                OnExceptionThrown = Not ceaArgs.Cancel
            End If
        End Function

        ''' <summary>
        ''' Nome della <see cref="clConnectionManager">connessione</see>
        ''' relativa al database di riferimento
        ''' </summary>
        ''' <value>FactoryConfiguration</value>
        ''' <returns>FactoryConfiguration</returns>
        Public ReadOnly Property FactoryConfiguration() As String Implements Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.FactoryConfiguration
            Get
                ' This is the connection configuration name passed to the DataObjectFactory that
                ' Init creates.
                Return "cemfu.sqlclient"
            End Get
        End Property

        ''' <summary>
        ''' Nome della tabella trattata nell'ambito dei dati
        ''' </summary>
        ''' <value>sDataMemberTable</value>
        ''' <returns>sDataMemberTable</returns>
        ''' <remarks>Nella nuova architettura in uso, il nome della tabella
        ''' <strong>deve</strong> coincidere col nome della tabella memorizzata
        ''' nell'anagrafica documenti</remarks>
        Public Property DataMemberTable() As String Implements Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.DataMemberTable
            Get
                Return sDataMemberTable
            End Get
            Protected Set(value As String)
                sDataMemberTable = value
            End Set
        End Property
        ''' <summary>
        ''' "Societa" is the default main table used by Sync().
        ''' </summary>
        Private sDataMemberTable As String = "Societa"

        ''' <summary>
        ''' Percorso su cui sono registrate informazioni legate all'esecuzione
        ''' dell'applicazione
        ''' </summary>
        ''' <value>FactoryDataPath</value>
        ''' <returns>FactoryDataPath</returns>
        Public ReadOnly Property FactoryDataPath() As String Implements Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.FactoryDataPath
            Get
                ' The application's own directory is used as the factory data path.
                Return My.Application.Info.DirectoryPath
            End Get
        End Property

        ''' <summary>
        ''' Sorgente dati utilizzato per il flusso dei dati
        ''' </summary>
        ''' <returns>DataSource</returns>
        ''' <remarks><strong>Attenzione!!</strong> il tipo di ritorno deve
        ''' corrispondere al tipo di proprietà attribuita nel set-up della proprietà
        ''' sorgente dati nei componenti grafici relativi</remarks>
        Public ReadOnly Property ConsumerDataSource() As DataSet Implements Global.Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.ConsumerDataSource
            Get
                Return Me.DataSource
            End Get
        End Property

#End Region
    End Class

End Namespace
