Option Explicit On

Imports Jallavik.Framework.Data.JSON

Imports Jallavik.Framework.Core.Time.TimeUtils
Imports Jallavik.Framework.App.BaseApp

Imports Jallavik.Framework.Security
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Nduja.Service
Imports System.ServiceModel
Imports System.Linq
Imports System.Data
Imports Jallavik.Framework.AutoUpdater

Namespace Jallavik.Framework.Nduja

    Public Class clNdujaGUI : Implements ISpicyGUI

#Region "Campi Privati"
        'Chiave Web Service
        Private sAuthenticationCode As String = String.Empty
        'Chiave
        Private cNduja As clNduja = Nothing
        'Riferimento al WS
        Private cServiceRef As jallavikwsdlPortTypeClient
        Private dicResources As Dictionary(Of String, Object)
        Private dicConfiguration As Dictionary(Of String, String)

        'Remember for WASABI: Logic to be deleted
        Private boDemo As Boolean = False
        Private byWasabiKeyStatus As enWasabiKeyStatus = enWasabiKeyStatus.Unknown
        'Riferimento al clAutoUpdaterWS
        Private cAutoUpdater As clAutoUpdaterWS
        Private boForceAdvice As Boolean = False
        Private boForceEventDisplay As Boolean = False

        Private sSystemInformation As String = String.Empty

        Protected ReadOnly Events As New System.ComponentModel.EventHandlerList()
#End Region


#Region "Proprietà Pubbliche"
        Public ReadOnly Property Nduja As clNduja
            Get
                Return cNduja
            End Get
        End Property

        Public ReadOnly Property Service() As jallavikwsdlPortTypeClient
            Get
                If cServiceRef Is Nothing Then
                    Dim sEndpointAddressCustom As String = Configuration("EndpointAddress")
                    Dim sDefaultSSLEndpoint As String = If(Environment.OSVersion.Version.Major > 5, "https://update.vendor.example/ws/service.php?wsdl", "http://update.vendor.example/ws/service.php?wsdl")

                    Dim sEndpointAddress As String = If(String.IsNullOrEmpty(sEndpointAddressCustom), sDefaultSSLEndpoint, sEndpointAddressCustom)

                    Dim cBasicHttpBinding As New BasicHttpBinding()
                    With cBasicHttpBinding
                        .Name = "jallavikwsdlBinding"

                        .CloseTimeout = TimeSpan.FromMinutes(1)
                        .OpenTimeout = TimeSpan.FromMinutes(1)
                        .ReceiveTimeout = TimeSpan.FromMinutes(10)
                        .SendTimeout = TimeSpan.FromMinutes(1)

                        .AllowCookies = False
                        .BypassProxyOnLocal = False
                        .UseDefaultWebProxy = True

                        If Not BaseApp.Current.MyProxy.UseDefaultWindowsProxy Then
                            'Assegnamento eventuale proxy esplicito
                            System.Net.WebRequest.DefaultWebProxy = BaseApp.Current.MyProxy.GetProxy
                        End If
                        .HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
                        .MaxBufferSize = Integer.MaxValue
                        .MaxReceivedMessageSize = Integer.MaxValue
                        .MaxBufferPoolSize = 512 * 1024

                        .MessageEncoding = WSMessageEncoding.Text
                        .TextEncoding = System.Text.Encoding.UTF8
                        .TransferMode = TransferMode.Buffered

                        .ReaderQuotas.MaxDepth = 32
                        .ReaderQuotas.MaxStringContentLength = Integer.MaxValue
                        .ReaderQuotas.MaxArrayLength = 16384
                        .ReaderQuotas.MaxBytesPerRead = 4096
                        .ReaderQuotas.MaxNameTableCharCount = 16384

                        Dim boIsURLBasedOnHTTPS As Boolean = sEndpointAddress.StartsWith("https")

                        If boIsURLBasedOnHTTPS Then
                            'Con https: usiamo SSL
                            .Security.Mode = BasicHttpSecurityMode.Transport
                        Else
                            'Senza https: non usiamo SSL
                            .Security.Mode = BasicHttpSecurityMode.None
                        End If

                        .Security.Transport.ClientCredentialType = HttpClientCredentialType.None
                        .Security.Transport.Realm = String.Empty

                        .Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
                        .Security.Message.AlgorithmSuite = System.ServiceModel.Security.SecurityAlgorithmSuite.Default

                    End With
                    Dim cEndpointAddress As New EndpointAddress(sEndpointAddress)
                    cServiceRef = New jallavikwsdlPortTypeClient(cBasicHttpBinding, cEndpointAddress)
                End If
                Return cServiceRef
            End Get
        End Property

        Public Property Resource(ByVal sKey As String) As Object
            Get
                Dim objValue As Object = Nothing
                If dicResources IsNot Nothing AndAlso dicResources.Count > 0 Then
                    If Not dicResources.TryGetValue(sKey, objValue) Then
                        objValue = Nothing
                    End If
                End If
                Return objValue
            End Get
            Set(ByVal value As Object)
                If dicResources Is Nothing Then dicResources = New Dictionary(Of String, Object)(10)
                If Not dicResources.ContainsKey(sKey) Then
                    dicResources.Add(sKey, value)
                Else
                    dicResources(sKey) = value
                End If
            End Set
        End Property

        Public Property Configuration(ByVal sKey As String) As String
            Get
                Dim sValue As String = String.Empty
                If dicConfiguration IsNot Nothing AndAlso dicConfiguration.Count > 0 Then
                    If Not dicConfiguration.TryGetValue(sKey, sValue) Then
                        sValue = String.Empty
                    End If
                End If
                Return sValue
            End Get
            Set(ByVal value As String)
                If dicConfiguration Is Nothing Then dicConfiguration = New Dictionary(Of String, String)(10)
                If Not dicConfiguration.ContainsKey(sKey) Then
                    dicConfiguration.Add(sKey, value)
                Else
                    dicConfiguration(sKey) = value
                End If
            End Set
        End Property

        Public ReadOnly Property IsDemo() As Boolean
            Get
                Return boDemo
            End Get
        End Property

        Protected WriteOnly Property SetDemo() As Boolean
            Set(ByVal value As Boolean)
                boDemo = value
                If boDemo Then
                    BaseApp.Current.AutoUpdateServiceBlockedReason = GetString("Aggiornamenti non disponibili per le licenze demo")
                Else
                    BaseApp.Current.AutoUpdateServiceBlockedReason = String.Empty
                End If
            End Set
        End Property

        <Obsolete("Proprieta' transitoria per supporto Wasabi: sarà rimossa nelle versioni future")>
        Public ReadOnly Property WasabiKeyStatus As enWasabiKeyStatus
            Get
                Return byWasabiKeyStatus
            End Get
        End Property

        Public ReadOnly Property LeftDays(ByVal sType As String) As Integer
            Get
                Dim iDays As Integer = 0
                Dim tsSpan As TimeSpan = Nduja.LeftTimeSpan(sType, Now)
                If tsSpan <= TimeSpan.Zero Then
                    iDays = 0
                ElseIf tsSpan = TimeSpan.MinValue Then
                    iDays = Integer.MinValue
                ElseIf tsSpan = TimeSpan.MaxValue Then
                    iDays = Integer.MaxValue
                Else
                    iDays = CType(Math.Ceiling(tsSpan.TotalDays), Integer)
                End If
                Return iDays
            End Get

        End Property

        Public ReadOnly Property AutoUpdater As Global.Jallavik.Framework.AutoUpdater.Core.absAutoupdater
            Get
                Return cAutoUpdater
            End Get
        End Property

        Public Property ForceAdvice As Boolean
            Get
                Return boForceAdvice
            End Get
            Set(ByVal value As Boolean)
                boForceAdvice = value
            End Set
        End Property
        Public Property ForceEventDisplay As Boolean
            Get
                Return boForceEventDisplay
            End Get
            Set(ByVal value As Boolean)
                boForceEventDisplay = value
            End Set
        End Property

        Public ReadOnly Property LicenceDetailedDescription As String
            Get
                Dim sInformations As String = String.Empty
                If Not IsDemo Then
                    Dim rRow As DataRow = Nduja.LicenceRow
                    If rRow IsNot Nothing Then
                        Dim iDays As Integer = LeftDays("{RENEW}")
                        Dim dtStartDate As DateTime = CType(rRow("DATA_ATTIVAZIONE"), DateTime).ToLocalTime
                        Dim dtEndDate As DateTime = CType(rRow("DATA_SCADENZA"), DateTime).ToLocalTime
                        If iDays > 60 Then
                            sInformations = GetStringFormat("Questa licenza di aggiornamento consente di scaricare ed installare tutti i futuri aggiornamenti del prodotto che saranno rilasciati da " &
                                  "Jallavik dalla data {0} alla data {1}.", dtStartDate.ToShortDateString, dtEndDate.ToShortDateString)
                        ElseIf iDays <= 0 Then
                            Dim iDaysEx As Integer = LeftDays("{GRACE}")
                            Dim sRenewDate As String = String.Empty
                            If iDaysEx <= 0 Then
                                'Non rinnovabile
                                sRenewDate = GetStringFormat("{0} e non può essere rinnovata", dtEndDate.ToShortDateString)
                            Else
                                Dim iRenewRange As Integer = CType(rRow("GIORNI_RINNOVABILITA"), Integer)
                                Dim dtShortenDate As DateTime = dtEndDate.AddDays(CDbl(iRenewRange))
                                sRenewDate = GetStringFormat("{0} ma può ancora essere rinnovata entro la data {1}", dtEndDate.ToShortDateString, dtShortenDate.ToShortDateString)
                            End If
                            sInformations = GetStringFormat("La licenza di aggiornamento è scaduta in data {0}. Gli aggiornamenti automatici sono stati disabilitati.", sRenewDate)
                        Else
                            Dim sDays As String = If(iDays = 1, GetString("entro 1 giorno"), GetStringFormat("entro {0} giorni", iDays))
                            sInformations = GetStringFormat("Gli aggiornamenti automatici saranno disabilitati {0}.", sDays)
                        End If
                    Else
                        sInformations = GetStringFormat("Impossibile verificare lo stato della licenza ({0})", WasabiKeyStatus)
                    End If
                Else
                    Dim iDays As Integer = LeftDays("{DEMO}")
                    Dim sDay As String = String.Empty
                    If iDays >= 2 Then
                        sDay = GetStringFormat("entro {0} giorni", iDays)
                    ElseIf iDays = 1 Then
                        sDay = GetString("entro 1 giorno")
                    Else
                        sDay = GetString("Adesso").ToLowerInvariant
                    End If
                    sInformations = GetStringFormat("Attivare il prodotto {0} per poter continuare ad usare il software.", sDay)
                End If
                Return sInformations
            End Get
        End Property

        Public ReadOnly Property SystemInformation As String
            Get
                Try
                    If String.IsNullOrEmpty(sSystemInformation) Then

                        Dim dicInfo As Dictionary(Of String, Object) = CType(BaseApp.Current.EventMan.GetSystemInformation(), Dictionary(Of String, Object))
                        dicInfo.Add("Nduja.ProductCode", Nduja.ProductCode)
                        dicInfo.Add("Nduja.ProductBuildDate", Nduja.ProductBuildDate.FromDateTimeToUTCUnixTimeStamp)
                        dicInfo.Add("Nduja.DemoStartDate", Nduja.DemoStartDate.FromDateTimeToUTCUnixTimeStamp)
                        dicInfo.Add("Nduja.DemoEndDate", Nduja.DemoEndDate.FromDateTimeToUTCUnixTimeStamp)
                        If dicConfiguration IsNot Nothing AndAlso dicConfiguration.Count > 0 Then
                            For Each sKey As String In dicConfiguration.Keys
                                Dim sFullKey As String = $"BaseApp.Current.TasteSpicy.Configuration.{sKey}"
                                dicInfo.Add(sFullKey, Me.Configuration(sKey))
                            Next
                        End If
                        Dim jpm As New JSONParameters
                        sSystemInformation = JSON.Instance.ToJSON(dicInfo, jpm)
                    End If

                Catch ex As Exception
                    sSystemInformation = String.Empty
                    BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                End Try
                Return sSystemInformation
            End Get
        End Property
#End Region


#Region "Public Methods"

        '''<summary>
        ''' Visualizza un messaggio informativo in base al risultato del check degli stati della licenza
        '''</summary>
        Public Overridable Function ShowAdvice() As Boolean Implements ISpicyGUI.ShowAdvice
            Return ShowAdvice(String.Empty, True)
        End Function

        '''<summary>
        ''' Visualizza un messaggio informativo in base al risultato del check degli stati della licenza
        '''</summary>
        Public Overridable Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean Implements ISpicyGUI.ShowAdvice
            Dim byUserFeedback As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Unknown
            Dim boResult As Boolean = False

            Try
                If String.IsNullOrEmpty(sCustomInformationMessage) Then
                    If IsDemo Then
                        byUserFeedback = frmRegistraAvviso.ShowDemoMessageForm(Me)
                    Else
                        If WasabiKeyStatus = enWasabiKeyStatus.OKServer Then
                            byUserFeedback = enNdujaUserFeedbackAfterMessage.ContinueUseSoftware
                        ElseIf WasabiKeyStatus = enWasabiKeyStatus.OKClassic Or WasabiKeyStatus = enWasabiKeyStatus.Expired Then
                            Return ShowAdvice(GetStringFormat("A causa di una variazione del sistema di aggiornamento automatico è richiesta una nuova attivazione del prodotto.{0}Il software può essere utilizzato ugualmente, tuttavia il servizio di aggiornamento automatico non sarà disponibile.", " "), True)
                        Else
                            If Nduja.LicenceRow Is Nothing Then
                                boResult = False
                            Else
                                byUserFeedback = frmRegistraAvviso.ShowReNewMessageForm(Me)
                            End If
                        End If
                    End If
                Else
                    If boIsModal Then

                        byUserFeedback = frmRegistraAvviso.ShowCustomMessageForm(Me, sCustomInformationMessage)
                    Else
                        byUserFeedback = frmRegistraAvviso.ShowCustomMessageFormNotModal(Me, sCustomInformationMessage)
                    End If
                End If

            Catch ex As Exception
                byUserFeedback = enNdujaUserFeedbackAfterMessage.Unknown
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            Finally
                'boResult di default restituisce false: sorta di whitelist
                boResult = byUserFeedback <> enNdujaUserFeedbackAfterMessage.StartActivationWizard
            End Try

            Return boResult
        End Function

        '''<summary>
        ''' Mostra una Dialog per l'attivazione del software
        '''</summary>
        Public Overridable Function ActivationWizard() As Boolean
            Dim boResult As Boolean = False
            Dim frmReg As New frmRegistra(Me)

            Try
                With frmReg
                    .TitleLogo = CType(Resource("logo32"), System.Drawing.Image)
                    .LinkForgot = BaseApp.Current.EventMan.Constants("Nduja.RegisterLink")
                    .Welcome = CStr(Resource("WelcomeText"))
                    .WasabiIsAllowed = False

                    'WARNING: associare handler prima di queste istruzioni
                    AddHandler .StartCheckNdujaCredentials, AddressOf frmReg_StartCheckNdujaCredentials
                    AddHandler .AbortAsyncOperation, AddressOf frmReg_AbortAsyncOperation

                    Dim dgRes As System.Windows.Forms.DialogResult = .ShowDialog()

                    If dgRes = System.Windows.Forms.DialogResult.OK Then
                        boResult = True
                        My.Settings.WasabiDataAvviso = New DateTime(634068864000000000)
                        My.Settings.Save()
                    ElseIf dgRes = System.Windows.Forms.DialogResult.Retry Then
                        boResult = False
                    End If

                End With
            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            Finally
                RemoveHandler frmReg.StartCheckNdujaCredentials, AddressOf frmReg_StartCheckNdujaCredentials
                RemoveHandler frmReg.AbortAsyncOperation, AddressOf frmReg_AbortAsyncOperation
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Controllo attivazione offline: in base allo stato restituito dalla verifica rilasciata da clNduja viene mostrato un avviso o viene lanciato
        ''' il wizard di attivazione.
        ''' </summary>
        ''' <returns>La possibilita' di utilizzo del software in caso di successo</returns>
        Public Overridable Function CheckActivation() As Boolean Implements ISpicyGUI.CheckActivation
            Dim boResult As Boolean = False

            Try
                Dim byLocalActivation As enNdujaKeyStatus = Me.Nduja.ActivationCheck

                If byLocalActivation < 128 Then

                    'Si tratta di condizioni che permettono l'utilizzo del software, non sono richieste particolari azioni
                    boResult = True

                Else
                    If byLocalActivation = enNdujaKeyStatus.Revoked Then
                        BaseApp.Current.EventMan.Display()

                    ElseIf byLocalActivation = enNdujaKeyStatus.RevokedAndExit Then
                        BaseApp.Current.EventMan.Display()
                        Return False

                    ElseIf byLocalActivation > 129 Then
                        'Per tutti gli altri stati possiamo verificare se ci sono elementi di compatibilita' con il sistema di attivazione Wasabi. 
                        'Questo si rende necessario perche' all'interno della Nduja presente in locale (su cui abbiamo eseguito il check)
                        'potrebbero essere presenti elementi che indicano la presenza di una Wasabi Key

                        Dim sOldWasabiKey As String = String.Empty

                        byWasabiKeyStatus = Me.Nduja.WasabiActivationCheck(sOldWasabiKey)
                        If Not String.IsNullOrEmpty(sOldWasabiKey) Then Me.Configuration("OldWasabiKey") = sOldWasabiKey

                        If Me.WasabiKeyStatus < 128 Then
                            'Visualizzazione messaggio avviso
                            boResult = ShowAdvice()
                            If boResult Then
                                BaseApp.Current.AutoUpdateServiceBlockedReason = If(WasabiKeyStatus = enWasabiKeyStatus.OKServer, GetString("Servizio di aggiornamento non attivo"), GetString("Attivare il prodotto per abilitare gli aggiornamenti"))
                            End If
                        End If

                        'Solo nelle condizioni di ciclo di vita demo arriviamo a questo punto
                        If Me.WasabiKeyStatus = enWasabiKeyStatus.OKDemo Or _
                           Me.WasabiKeyStatus = enWasabiKeyStatus.NotFound Or _
                           Me.WasabiKeyStatus = enWasabiKeyStatus.Exception Or _
                           Me.WasabiKeyStatus = enWasabiKeyStatus.Unknown Then
                            If Me.Nduja.DecodeDemoStartTimeStamp(Me.Configuration("DemoStartTimeStamp")) Then

                                SetDemo = True
                                'Tutto gestito in ShowAdvice in quanto al suo interno viene ri-controllata la mancata presenza della firma veda
                                boResult = ShowAdvice() 'Per avere una coerenza di condizioni con i prodotti vecchi (se demo scaduto, evitare che venga fatta la prima fase attivazione licenza)
                                If boResult Then boResult = LeftDays("{DEMO}") > 0

                            End If

                        End If

                    End If

                End If

                If Not boResult Then boResult = ActivationWizard()

            Catch ex As Exception
                boResult = False '# THE CAGE SHOULD BE CLOSED!!! SAY TO THE CAGE TO CLOSE!!! THE CAGE MUST TO CLOSE!!!
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            End Try

            Return boResult

        End Function

        '''<summary>
        ''' Verifica lo stato online della chiave e schedula INoppureDopo l'aggiornamento dell'oggetto clNdujaWS e del file di licenza locale
        '''</summary>
        Public Overridable Function CheckUpdates() As Boolean Implements ISpicyGUI.CheckUpdates
            Dim boResult As Boolean = False
            Try
                Dim sLocalBlockReason As String = Me.Configuration("AutoUpdateServiceBlockedReason").Trim
                If Not String.IsNullOrEmpty(sLocalBlockReason) Then
                    'Possiamo impostare nella App (se non è già valorizzata) il motivo di blocco 
                    If String.IsNullOrEmpty(BaseApp.Current.AutoUpdateServiceBlockedReason) Then BaseApp.Current.AutoUpdateServiceBlockedReason = sLocalBlockReason
                End If

                If cAutoUpdater Is Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then
                    'Non avendo lo stato di autoupdate ancora inizializzato e potendolo fare, lo inizializziamo e avviamo il Launcher
                    cAutoUpdater = New clAutoUpdaterWS(Me)
                    cAutoUpdater.Launcher.LauncherLaunch()
                End If

                Dim rLicenceRow As DataRow = Nduja.LicenceRow

                If rLicenceRow IsNot Nothing Then

                    Dim sKeyLicenza As String = rLicenceRow.Item("CHIAVE").ToString
                    AddHandler Service.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                    Service.GET_STATUS_001Async(sAuthenticationCode, sKeyLicenza, cNduja.ProductCode)

                    boResult = True
                Else
                    BaseApp.Current.EventMan.Generate(88116, GetString("Non è stato possibile caricare le informazioni di licenza."))
                End If

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            End Try

            Return boResult

        End Function
        '''<summary>
        ''' Verifica lo stato online della chiave e schedula INoppureDopo l'aggiornamento dell'oggetto clNdujaWS e del file di licenza locale
        '''</summary>
        Public Overridable Function CheckStatus() As Boolean
            Return CheckStatus(String.Empty)
        End Function

        '''<summary>
        ''' Verifica lo stato online della chiave e schedula INoppureDopo l'aggiornamento dell'oggetto clNdujaWS e del file di licenza locale
        '''</summary>
        Public Overridable Function CheckStatus(ByVal sStatus As String) As Boolean
            Dim boResult As Boolean = False

            Dim sOldStatus As String = If(Me.Nduja.LicenceRow.IsNull("ULTIMO_GET_STATUS_001"), String.Empty, Me.Nduja.LicenceRow.Item("ULTIMO_GET_STATUS_001").ToString)
            Dim sStatusToCheck As String = If(String.IsNullOrEmpty(sStatus), sOldStatus, sStatus)
            Dim iCode As Integer = GetWebServiceError(sStatusToCheck)

            'Stato di licenza online: estendiamo quello locale aggiungendo la nozione del grado di compatibilità di questa chiave con il tipo di attivazione attualmente in uso da parte del prodotto (legacy o Wasabi)
            Select Case iCode
                Case 0
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)

                    'Visualizzazione messaggio avviso se e solo se lo stato è cambiato (sStatus has to be "OK")
                    'Non è infatti possibile richiedere solo lo stato della licenza senza includere saltuariamente anche il check dello stato local key
                    If sStatus = """OK""" Then
                        boResult = ShowAdvice()
                    Else
                        boResult = True
                    End If

                Case 88100

                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                    If ForceEventDisplay Then BaseApp.Current.EventMan.Display()
                    boResult = ShowAdvice()

                Case 88117

                    'Ultimo Stato On Line particolare: la licenza è stata revocata e non è possibile scaricare la nuova chiave, per cui va cancellata la prima
                    If sStatusToCheck <> sOldStatus Then
                        Me.Nduja.LicenceRow.Item("ULTIMO_GET_STATUS_001") = sStatusToCheck
                        Me.Nduja.SaveFile()
                    End If

                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.RevokedAndExit)
                    BaseApp.Current.EventMan.Display()
                    BaseApp.Current.Exit(False)

                    Return False

                Case 88164 'La chiave è OK e sta solo segnalando che è disponibile un aggiornamento

                    'Messaggio non bloccante sul quale non abbiamo alcun controllo in ForceEventDisplay:va sempre mostrato
                    'oppure vedremo sparire il messaggio a seguito dell'aggiornamento della licenza mentre stiamo ancora proseguendo
                    'e in queste condizioni non bisogna ripetere per forza la richiesta

                    'In ogni caso procediamo con il controllo poiche' potrebbe esserci un nuovo aggiornamento che va scaricato
                    If Not String.IsNullOrEmpty(sStatus) Then
                        'Il messaggio 88164 si otterra' solo se cambia lo status 

                        'Nel caso in cui è disponibile una versione da scaricare (decifriamo la chiave nuova scaricata e la memorizziamo in licenza)
                        'Chiamiamo l'aggiornamento della licenza perché contiene una nuova Nduja
                        priStartUpdateNduja()
                    End If

                    sStatusToCheck = """OK"""

                    boResult = True

                Case Else

                    If sStatus.StartsWith("""OK") Then

                        'Va gestito il caso in cui lo stato della chiave sia una versione o un aggiornamento ()
                        OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)

                        boResult = ShowAdvice()

                    Else

                        OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Revoked)
                        BaseApp.Current.AutoUpdateServiceBlockedReason = GetString("Impossibile verificare lo stato della licenza")
                        If ForceEventDisplay Then BaseApp.Current.EventMan.Display()
                        boResult = True 'Se si sono verficate altre anomalie permettiamo in ogni caso l'utilizzo del software

                    End If

            End Select

            If sStatusToCheck <> sOldStatus Then
                Me.Nduja.LicenceRow.Item("ULTIMO_GET_STATUS_001") = sStatusToCheck 'Memorizzare lo stato verificato piuttosto che quello in memoria in Nduja
                Me.Nduja.SaveFile()
            End If

            Return boResult

        End Function

        Public Function GetWebServiceError(ByVal sReturnString As String) As Integer
            Dim iCode As Integer = 0
            Try
                iCode = CType(Nduja.WebServiceErrorCode(sReturnString), Integer)
                If iCode > 0 Then
                    Dim sMsg As String = Nduja.ErrorContent(sReturnString)
                    If Not String.IsNullOrEmpty(sMsg) Then
                        BaseApp.Current.EventMan.Generate(iCode, sMsg)
                    Else
                        BaseApp.Current.EventMan.Generate(iCode)
                    End If
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Nduja.LastException = ex
            End Try
            Return iCode
        End Function

        ''' <summary>
        ''' Effettua il reset del web service ignorando i messaggi in ingresso
        ''' </summary>
        ''' <returns>True se il reset è riuscito</returns>
        Public Function IgnoreAndKillService() As Boolean
            Dim boResult As Boolean = True
            Try
                'Siamo fuori dal momento di download chiave e decriptaggio, quindi resettiamo il web service
                If cServiceRef IsNot Nothing Then
                    RemoveHandler cServiceRef.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
                    RemoveHandler cServiceRef.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
                    RemoveHandler cServiceRef.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                    RemoveHandler cServiceRef.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
                    RemoveHandler cServiceRef.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed

                    cServiceRef = Nothing
                End If
            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            End Try
            Return boResult

        End Function

#End Region

#Region "Private Methods"

        '''<summary>
        ''' 1. Risolve i casi in cui sia presente una sola licenza ACQUISTATA e disponibile
        ''' 2. Risolve i casi in cui NON vi siano licenze disponibili ma siano presenti stazioni di lavoro associate alla stessa licenza
        ''' 3. Applicando i due criteri in precedenza si mostra il form per la scelta della licenza rispetto ai casi in cui siano
        '''    presenti licenze disponibili multiple
        '''</summary>
        Private Function priChooseLicense(ByVal dsLicence As DataSet) As Boolean
            Dim boResult As Boolean = False
            Try
                If dsLicence IsNot Nothing _
                    AndAlso (dsLicence.Tables.Contains("Available") _
                    And dsLicence.Tables.Contains("Used")) Then

                    Dim dtAvailable As DataTable = dsLicence.Tables("Available")
                    Dim dtUsed As DataTable = dsLicence.Tables("Used")
                    Dim dtOrder As DataTable = dsLicence.Tables("Order")

                    If dtAvailable.Rows.Count = 1 Then
                        'Risolve i casi in 1.

                        Dim rAvailable As DataRow = dtAvailable.Rows(0)
                        Dim sCodiceAccesso As String = If(rAvailable.IsNull("CODICEACCESSO"), String.Empty, rAvailable.Item("CODICEACCESSO").ToString)

                        boResult = priStartDownloadNduja(sCodiceAccesso)

                    ElseIf dtAvailable.Rows.Count > 1 Then

                        Dim sCodiceAccesso As String = String.Empty
                        If dtOrder.Rows.Count = 1 Then

                            Dim enMsgBoxResult As enMsgBoxResult = Core.Log.enMsgBoxResult.Abort

                            Dim rAvailable As DataRow = dtAvailable.Rows(0)
                            sCodiceAccesso = If(rAvailable.IsNull("CODICEACCESSO"), String.Empty, rAvailable.Item("CODICEACCESSO").ToString)

                            enMsgBoxResult = Core.Log.enMsgBoxResult.Ok
                            If Nduja.InfoLicenceList(dsLicence) Then
                                OnOperationChanged(GetString("WAIT_USER"))
                                enMsgBoxResult = BaseApp.Current.EventMan.Display()
                            End If

                            If enMsgBoxResult = Core.Log.enMsgBoxResult.Ok Then
                                boResult = priStartDownloadNduja(sCodiceAccesso)
                            End If

                        Else

                            OnOperationChanged(GetString("WAIT_USER"))
                            Dim frm As New frmScegliLicenza

                            frm.Licenze = dsLicence
                            Dim DialogResult As enMsgBoxResult = CType(frm.ShowDialog(), enMsgBoxResult)
                            If DialogResult = Core.Log.enMsgBoxResult.Ok Then
                                boResult = priStartDownloadNduja(frm.CodiceAccesso)

                            ElseIf DialogResult = Core.Log.enMsgBoxResult.Abort Then

                                If dtUsed.Rows.Count > 0 Then
                                    'Fase di revoca della chiave alla quale è associato il Codice di Accesso, in modo da poter ricevere
                                    'un codice nuovo associato alla licenza acquistata con un codice di accesso associato alla chiave nuova
                                    Dim frmRevoca As New frmRevocaLicenza

                                    frmRevoca.Licenze = dsLicence
                                    frmRevoca.FiltroCodiceAccesso = frm.CodiceAccesso
                                    If frmRevoca.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                                        Configuration("CODICEACCESSO") = frmRevoca.CodiceAccesso
                                        boResult = priStartRevokeLicense(frmRevoca.CodiceChiave, frmRevoca.CodiceAccesso, frmRevoca.Computer)
                                    End If
                                End If

                            End If

                        End If

                    ElseIf dtUsed.Rows.Count > 0 Then
                        'Risolve i casi in 2

                        OnOperationChanged(GetString("WAIT_USER"))
                        Dim frmRevoca As New frmRevocaLicenza
                        frmRevoca.Licenze = dsLicence
                        If frmRevoca.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            boResult = priStartRevokeLicense(frmRevoca.CodiceChiave, frmRevoca.CodiceAccesso, frmRevoca.Computer)
                        End If

                    Else
                        'Caso 8 non ancora gestito dal client Vb: presente solo qualora la chiave sia attiva

                        'Disabilitato 15/07/2014: Dove GET_LICENSE_LIST_00x puo' tornare NOLICENSE, la versione server con Wasabi non lo manda
                        'all'avvio della Demo, considerando l'utente un utente tradizionale 
                        boResult = False

                    End If

                End If

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            Finally
                If Not boResult Then BaseApp.Current.EventMan.Generate(88100, "Procedura di attivazione annullata.")
            End Try
            Return boResult
        End Function

        '''<summary>
        ''' Restituisce una chiave indicativa nel caso in cui il codice non è impostata
        ''' nel file di configurazione: NB infatti andrebbe previsto il caso di chiave vuota
        '''</summary>
        Private Function priGetDefaultAuthenticationCode() As String
            Dim sAuthenticationCode As String = String.Empty

            Select Case BaseApp.Current.ProductInternalCode
                Case "CEMFUL"
                    'Mail Full
                    sAuthenticationCode = "<AUTHENTICATION_CODE_CEMFUL>"
                Case "ADRFUL"
                    'Adr Client Full
                    sAuthenticationCode = "<AUTHENTICATION_CODE_ADRFUL>"
                Case Else
                    Try 'Se si presenta una eccezione restituisce una stringa vuota

                        Dim cAttribCustom As Runtime.InteropServices.GuidAttribute = _
                            CType( _
                                 Reflection.Assembly.GetEntryAssembly().GetCustomAttributes(GetType(Runtime.InteropServices.GuidAttribute), True)(0), _
                                 Runtime.InteropServices.GuidAttribute _
                               )
                        If cAttribCustom IsNot Nothing Then sAuthenticationCode = cAttribCustom.Value

                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                        sAuthenticationCode = String.Empty
                    End Try

            End Select
            Return sAuthenticationCode
        End Function

        '''<summary>
        ''' La richiesta di informazioni client viene fatta prevedendo nella busta il messaggio xml che ha per
        ''' valore la chiave del prodotto in buono coi controlli interni. 
        '''</summary>
        Private Function priStartGetLicenseList(ByVal sUserName As String, ByVal sPassword As String) As Boolean
            Dim boResult As Boolean = True

            Try

                OnOperationChanged(GetString("GET_LICENSE_LIST_001"))
                AddHandler Service.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
                Service.GET_LICENSE_LIST_002Async(sAuthenticationCode, sUserName, sPassword, Nduja.ProductCode, SystemInformation)
            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Nduja.LastException = ex
            End Try

            Return boResult
        End Function

        '''<summary>
        ''' Revoca di una licenza con associato ID hardware, al fine di poter effettuare attivazioni temprane su nuovi hardware
        '''</summary>
        Private Function priStartRevokeLicense(ByVal sLicenceKey As String, ByVal sAccessCode As String, ByVal sOldComputerName As String) As Boolean
            Dim boResult As Boolean = True
            Try

                If String.IsNullOrEmpty(sOldComputerName) Then sOldComputerName = GetString("(senzanome)")
                Me.Configuration("CODICEACCESSO") = sAccessCode
                OnOperationChanged(GetString("REVOKE_LICENSE_001"))
                AddHandler Service.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
                Service.REVOKE_LICENSE_001Async(sAuthenticationCode, sLicenceKey, GetStringFormat("Reinstallazione del prodotto dal computer {0} al computer {1} effettuata in data {2}", sOldComputerName, My.Computer.Name, Now.ToShortDateString), "COPY")

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Nduja.LastException = ex
            End Try

            Return boResult
        End Function

        '''<summary>
        ''' Download della chiave Nduja scaricata in forma criptata
        '''</summary>
        Private Function priStartDownloadNduja(ByVal sAccessCode As String) As Boolean
            Dim boResult As Boolean = True

            Try
                OnOperationChanged(GetString("DOWNLOAD_NDUJA_001"))
                AddHandler Service.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
                Service.DOWNLOAD_NDUJA_001Async(sAuthenticationCode, sAccessCode.ToLowerInvariant, SystemInformation)

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Nduja.LastException = ex
            End Try

            Return boResult

        End Function

        ''' <summary>
        ''' Invio della richiesta di aggiornamento della chiave in uso, qualora la chiave corrente sia già valida per il software in uso.
        ''' </summary>
        ''' <returns>True se la richiesta di aggiornamento è stata avviata, false in caso di problema nella lettura della chiave in uso</returns>
        ''' <remarks>Fase successiva all'invio della richiesta di stato della chiave che ha come conseguenza l'aggiornamento della chiave</remarks>
        Private Function priStartUpdateNduja() As Boolean

            Dim boResult As Boolean = False
            Dim sLocalNdujaKey As String = String.Empty

            Try
                sLocalNdujaKey = Me.Nduja.LicenceRow.Item("CHIAVE").ToString
                boResult = True

            Catch ex As Exception
                boResult = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)

            Finally

                If boResult Then
                    AddHandler Service.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
                    Service.UPDATE_NDUJA_001Async(sAuthenticationCode, sLocalNdujaKey)
                End If

            End Try

            Return boResult

        End Function


#End Region

#Region "Web Service Operations"

        '''<summary>
        ''' Configurazione del WS e avvio della richiesta della chiave
        '''</summary>
        Private Sub frmReg_StartCheckNdujaCredentials(ByVal sender As Object, ByVal e As StartCheckNdujaCredentialsCancelEventArgs)
            Dim boResult As Boolean = False

            If Me.Nduja.TestFile() Then

                boResult = priStartGetLicenseList(e.UserName, e.Password)

            End If

            e.Cancel = Not boResult

        End Sub

        Private Sub frmReg_AbortAsyncOperation(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            e.Cancel = Not IgnoreAndKillService()
        End Sub

        Private Sub cNduja_ExceptionThrown( _
                         ByVal sender As clNduja, _
                         ByVal e As Core.ExceptionThrownEventArgs _
                        )
            Try
                'Forzata un changement di operazione per interagire eventualmente con la userinterface 
                OnOperationChanged("EX: " & e.Exception.Message)
                If BaseApp.Current.EventMan.Generate(88199, e.Exception) Then
                    BaseApp.Current.EventMan.Display()
                End If
                OnOperationChanged(String.Empty)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            End Try
        End Sub

        Private Sub cService_GET_LICENSE_LIST_Completed(ByVal sender As Object, ByVal e As GET_LICENSE_LIST_002CompletedEventArgs)
            Dim cCallerWS As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If cCallerWS IsNot Nothing Then RemoveHandler cCallerWS.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed

            If e.Error IsNot Nothing Then
                Nduja.LastException = e.Error
                Return
            End If

            Dim sReturnedLicences As String = e.Result
            'Lista vuota: nessuna licenza disponibile
            If sReturnedLicences = "[]" Then sReturnedLicences = """NOLICENSE"""
            If GetWebServiceError(sReturnedLicences) = 0 Then
                Dim dsResult As DataSet = Nduja.ParseLicenseList(sReturnedLicences)
                If Not priChooseLicense(dsResult) Then
                    OnOperationChanged(String.Empty)
                    BaseApp.Current.EventMan.Display()
                End If
            Else
                'Poiche' abbiamo bloccato il GUI e abbiamo fallito la chiamata, è necessario sia riabilitato
                OnOperationChanged(String.Empty)
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub cService_DOWNLOAD_NDUJA_Completed(ByVal sender As Object, ByVal e As DOWNLOAD_NDUJA_001CompletedEventArgs)
            Dim cCallerWS As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If cCallerWS IsNot Nothing Then RemoveHandler cCallerWS.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed

            If e.Error IsNot Nothing Then
                Nduja.LastException = e.Error
                Return
            End If

            Dim sDownloadedNduja As String = e.Result
            Dim boNdujaActivated As Boolean = False
            If GetWebServiceError(sDownloadedNduja) = 0 Then
                boNdujaActivated = Nduja.Activate(sDownloadedNduja)
            End If

            If Not boNdujaActivated Then
                'Poiche' abbiamo bloccato il GUI e abbiamo fallito la chiamata, è necessario sia riabilitato
                OnOperationChanged(String.Empty)
                BaseApp.Current.EventMan.Display()
                Return
            End If

            'Visualizziamo eventuali avvisi, come la revoca della chiave
            SetDemo = False
            byWasabiKeyStatus = enWasabiKeyStatus.NotFound
            BaseApp.Current.EventMan.Display()

            OnNdujaActivationCompleted()
        End Sub

        Private Sub cService_GET_STATUS_Completed(ByVal sender As Object, ByVal e As GET_STATUS_001CompletedEventArgs)
            Dim cCallerWS As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If cCallerWS IsNot Nothing Then RemoveHandler cCallerWS.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed

            If e.Error Is Nothing Then

                CheckStatus(e.Result)

            Else

                BaseApp.Current.AutoUpdateServiceBlockedReason = GetString("Impossibile verificare lo stato della licenza")
                If ForceEventDisplay Then
                    Nduja.LastException = e.Error
                End If

            End If
        End Sub

        Private Sub cService_REVOKE_LICENSE_Completed(ByVal sender As Object, ByVal e As REVOKE_LICENSE_001CompletedEventArgs)

            Dim cCallerWS As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If cCallerWS IsNot Nothing Then RemoveHandler cCallerWS.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed

            If e.Error IsNot Nothing Then
                Nduja.LastException = e.Error
                Return
            End If

            Dim sAccessCode As String = Me.Configuration("CODICEACCESSO")
            If Not String.IsNullOrEmpty(sAccessCode) Then

                Dim sRevokeKey As String = e.Result

                Dim boActivate As Boolean = False

                If GetWebServiceError(sRevokeKey) = 0 Then

                    'Prima fase in cui applichiamo la soluzione della riattivazione temprana: revocata la chiave possiamo procedere con
                    'il download della nuova chiave, che sostituira' la precedente e verra' letta dal client
                    boActivate = priStartDownloadNduja(sAccessCode)

                End If

                If Not boActivate Then
                    'Poiché abbiamo bloccato il GUI e abbiamo fallito la chiamata, è necessario sia riabilitato
                    OnOperationChanged(String.Empty)
                    BaseApp.Current.EventMan.Display()
                End If

                Me.Configuration("CODICEACCESSO") = String.Empty

            End If
        End Sub

        Private Sub cService_UPDATE_NDUJA_Completed(ByVal sender As Object, ByVal e As UPDATE_NDUJA_001CompletedEventArgs)
            Dim cCallerWS As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)

            If cCallerWS IsNot Nothing Then RemoveHandler cCallerWS.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed

            If e.Error Is Nothing Then

                Dim sDownloadedNduja As String = e.Result
                Dim boNdujaActivated As Boolean = False
                If GetWebServiceError(sDownloadedNduja) = 0 Then
                    boNdujaActivated = Nduja.Activate(sDownloadedNduja)
                End If

                If Not boNdujaActivated Then
                    'Lo stato è risultato OK (è questo punto in cui è chiamato), ma ad oggi non sono disponibili
                    'nuove chiavi valide al momento del rinnovo: implica la richiesta di nuova ativazione: non possiamo fare 
                    'altro che interrompere la verifica online per ritentarla alla prossima verifica
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                    BaseApp.Current.AutoUpdateServiceBlockedReason = GetString("Impossibile verificare lo stato della licenza")
                    If ForceEventDisplay Then BaseApp.Current.EventMan.Display()
                Else
                    ShowAdvice(GetString("Grazie per aver rinnovato la licenza di aggiornamento!"), False)

                    'Siamo di nuovo dentro al check updates qui: attenzione a non rendere questa dicitura infinita per eventi mancati
                    CheckUpdates()
                End If

            Else

                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                BaseApp.Current.AutoUpdateServiceBlockedReason = GetString("Impossibile verificare lo stato della licenza")
                If ForceEventDisplay Then Nduja.LastException = e.Error

            End If
        End Sub


        ''' <summary>
        ''' Eventi alzati da clNduja: mapping con clSpicyGUI
        ''' </summary>
        Protected Sub OnNdujaActivationCompleted()
            If Events("NdujaActivationCompleted") IsNot Nothing Then
                RaiseEvent NdujaActivationCompleted(Me, New System.EventArgs())
            End If
        End Sub
        Protected Sub OnCheckOnlineNdujaKeyStatusCompleted(ByVal byStatus As enNdujaKeyStatus)
            If Events("CheckOnlineNdujaKeyStatusCompleted") IsNot Nothing Then
                RaiseEvent CheckOnlineNdujaKeyStatusCompleted(Me, New EventArgs(Of enNdujaKeyStatus)(byStatus))
            End If
        End Sub

        ''' <summary>
        ''' Notify the end of the process
        ''' </summary>
        Public Custom Event NdujaActivationCompleted As EventHandler(Of System.EventArgs) Implements ISpicyGUI.NdujaActivationCompleted
            AddHandler(ByVal value As EventHandler(Of System.EventArgs))
                Dim hHandler As EventHandler(Of System.EventArgs) = CType(Events("NdujaActivationCompleted"), EventHandler(Of System.EventArgs))
                If hHandler Is Nothing Then
                    Events.AddHandler("NdujaActivationCompleted", value)
                Else
                    Events("NdujaActivationCompleted") = CType([Delegate].Combine(hHandler, value), EventHandler(Of System.EventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
                Dim hHandler As EventHandler(Of System.EventArgs) = CType(Events("NdujaActivationCompleted"), EventHandler(Of System.EventArgs))
                If hHandler Is Nothing Then
                    Events.RemoveHandler("NdujaActivationCompleted", value)
                Else
                    Events("NdujaActivationCompleted") = CType([Delegate].Remove(hHandler, value), EventHandler(Of System.EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
                Dim hHandler As EventHandler(Of System.EventArgs) = CType(Events("NdujaActivationCompleted"), EventHandler(Of System.EventArgs))
                If hHandler IsNot Nothing Then
                    hHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event CheckOnlineNdujaKeyStatusCompleted As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) Implements ISpicyGUI.CheckOnlineNdujaKeyStatusCompleted
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                Dim hHandler As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If hHandler Is Nothing Then
                    Events.AddHandler("CheckOnlineNdujaKeyStatusCompleted", value)
                Else
                    Events("CheckOnlineNdujaKeyStatusCompleted") = CType([Delegate].Combine(hHandler, value), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                Dim hHandler As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If hHandler Is Nothing Then
                    Events.RemoveHandler("CheckOnlineNdujaKeyStatusCompleted", value)
                Else
                    Events("CheckOnlineNdujaKeyStatusCompleted") = CType([Delegate].Remove(hHandler, value), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of enNdujaKeyStatus))
                Dim hHandler As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If hHandler IsNot Nothing Then
                    hHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Custom Events"

        ''' <summary>
        ''' Segnala a UI la modifica dello stato interno dell'applicazione
        ''' </summary>
        ''' <param name="sNewOperation">Tipo della nuova operazione corrente (vedere override per gestire traduzioni)</param>
        Protected Overridable Sub OnOperationChanged(ByVal sNewOperation As String)
            If Events("OperationChanged") IsNot Nothing Then
                RaiseEvent OperationChanged(Me, New EventArgs(Of String)(sNewOperation))
            End If
        End Sub

        Public Custom Event OperationChanged As EventHandler(Of EventArgs(Of String))
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
                Dim hHandler As EventHandler(Of EventArgs(Of String)) = CType(Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If hHandler Is Nothing Then
                    Events.AddHandler("OperationChanged", value)
                Else
                    Events("OperationChanged") = CType([Delegate].Combine(hHandler, value), EventHandler(Of EventArgs(Of String)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
                Dim hHandler As EventHandler(Of EventArgs(Of String)) = CType(Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If hHandler Is Nothing Then
                    Events.RemoveHandler("OperationChanged", value)
                Else
                    Events("OperationChanged") = CType([Delegate].Remove(hHandler, value), EventHandler(Of EventArgs(Of String)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of String))
                Dim hHandler As EventHandler(Of EventArgs(Of String)) = CType(Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If hHandler IsNot Nothing Then
                    hHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
#End Region

#Region " Costruttori "

        Sub New()
            Me.New(String.Empty)
        End Sub

        Sub New(ByVal sAuthenticationCodeNEW As String)
            MyBase.New()

            sAuthenticationCode = If(String.IsNullOrEmpty(sAuthenticationCodeNEW), priGetDefaultAuthenticationCode(), sAuthenticationCodeNEW)

            BaseApp.Current.EventMan.Constants("Nduja.RegisterLink") = GetString("Nduja.RegisterLink")
            BaseApp.Current.EventMan.Constants("Nduja.StoreLink") = GetString("Nduja.StoreLink")

            cNduja = New clNduja()
            AddHandler cNduja.ExceptionThrown, AddressOf cNduja_ExceptionThrown
            cNduja.Init() 'NB: Va chiamata dopo l'inizializzazione campi e costanti eventi di sistema

        End Sub

#End Region

    End Class

End Namespace
