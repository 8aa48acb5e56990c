' Builds and caches the web-service client that this licensing GUI base class uses, maps
' license-row columns onto typed license values, and drives activation, status checks and renewal
' through asynchronous service calls. Each proStart method and CheckUpdates subscribes one
' completion handler on Service and fires an Async call. The matching cService_..._Completed
' handler unsubscribes itself, turns the reply into an error code through
' Nduja.GenerateWebServiceError and continues the chain: revoke leads to download, and GET_STATUS
' leads to CheckStatus, which may start UPDATE_NDUJA. Shared state lives in cServiceRef,
' byWasabiKeyStatus, the license row column ULTIMO_GET_STATUS_001 and the Configuration entries
' CODICEACCESSO, OldWasabiKey and DemoStartTimeStamp.
#Region "3 - Framework.Nduja.Legacy.clBaseNdujaGUI"
Imports System.ComponentModel
Imports System.Net
Imports System.ServiceModel
Imports System.ServiceModel.Security
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.AutoUpdater.Legacy
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Net
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Service
Imports System.Text


Namespace Jallavik.Framework.Nduja.Legacy
Partial Public MustInherit Class clBaseNdujaGUI
    Inherits absBaseSpicyGUI(Of clNduja)

    ''' <summary>
    ''' Cached client, created lazily by Service and set back to Nothing by IgnoreAndKillService, so
    ''' the next Service access builds a fresh one with current settings.
    ''' </summary>
    Private cServiceRef As jallavikwsdlPortTypeClient = Nothing
    ''' <summary>
    ''' Starts as Unknown. CheckActivation sets it from WasabiActivationCheck, and a successful
    ''' download activation resets it to NotFound. WasabiKeyStatus exposes it.
    ''' </summary>
    Private byWasabiKeyStatus As enWasabiKeyStatus = enWasabiKeyStatus.Unknown

    ''' <summary>
    ''' The shorter constructors chain to the three-argument one, passing empty strings for the
    ''' codes they do not receive.
    ''' </summary>
    Protected Sub New()
        Me.New(String.Empty, String.Empty)
    End Sub

    Protected Sub New(sAuthenticationCodeNEW As String)
        Me.New(sAuthenticationCodeNEW, String.Empty)
    End Sub

    Protected Sub New(sAuthenticationCodeNEW As String, sProductCodeFinaleNEW As String)
        MyBase.New(sAuthenticationCodeNEW, sProductCodeFinaleNEW)
    End Sub


#Region "Nduja properties"

    ''' <summary>
    ''' Later reads return the same client instance until IgnoreAndKillService clears it, so
    ''' endpoint, proxy and header changes only take effect after that reset.
    ''' </summary>
    Public ReadOnly Property Service() As jallavikwsdlPortTypeClient
        Get
            If (cServiceRef Is Nothing) Then
                'EndpointAddress personalizzabile tramite MergeXML
                Dim sCustomEndpointAddress As String = Configuration("EndpointAddress")
                ' A non-empty configured EndpointAddress always wins. Otherwise the secure default
                ' is chosen only when the OS major version is greater than 5, and older systems
                ' get the plain-http default.
                Dim sDefaultEndpointAddress As String = If(Environment.OSVersion.Version.Major > 5, "https://update.jallavik.example/ws/jallavik.php?wsdl", "http://update.jallavik.example/ws/jallavik.php?wsdl")
                Dim sEndpointAddress As String = If(String.IsNullOrEmpty(sCustomEndpointAddress), sDefaultEndpointAddress, sCustomEndpointAddress)

                Dim oBinding As New BasicHttpBinding
                oBinding.Name = "jallavikwsdlBinding"

                ' All four binding timeouts are twenty minutes, so a stalled call can keep an
                ' operation pending for that long before its completion handler receives an error.
                oBinding.CloseTimeout = TimeSpan.FromMinutes(20)
                oBinding.OpenTimeout = TimeSpan.FromMinutes(20)
                oBinding.ReceiveTimeout = TimeSpan.FromMinutes(20)
                oBinding.SendTimeout = TimeSpan.FromMinutes(20)
                oBinding.AllowCookies = False
                oBinding.BypassProxyOnLocal = False
                oBinding.UseDefaultWebProxy = True
                'Modificato per eliminare le vecchie impostazioni direttamente da app.config e obbligare ad usare Settings
                If (Not BaseApp.Current.MyProxy.UseDefaultWindowsProxy) Then WebRequest.DefaultWebProxy = BaseApp.Current.MyProxy.GetProxy

                oBinding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
                ' In buffered transfer mode MaxBufferSize must equal MaxReceivedMessageSize, so
                ' both are set to Integer.MaxValue together.
                oBinding.MaxBufferSize = Integer.MaxValue
                oBinding.MaxReceivedMessageSize = Integer.MaxValue
                oBinding.MaxBufferPoolSize = 524288L
                oBinding.MessageEncoding = WSMessageEncoding.Text
                oBinding.TextEncoding = System.Text.Encoding.UTF8
                oBinding.TransferMode = TransferMode.Buffered

                oBinding.ReaderQuotas.MaxDepth = 32
                ' String content is unlimited, but arrays are capped at 16384 elements and element
                ' nesting at 32 levels.
                oBinding.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
                oBinding.ReaderQuotas.MaxArrayLength = 16384
                oBinding.ReaderQuotas.MaxBytesPerRead = 4096
                oBinding.ReaderQuotas.MaxNameTableCharCount = 16384

                ' The security mode follows the address scheme. The comparison is case-sensitive,
                ' so only an address starting with lowercase "https" gets Transport security.
                If (sEndpointAddress.StartsWith("https")) Then
                    oBinding.Security.Mode = BasicHttpSecurityMode.Transport
                Else
                    oBinding.Security.Mode = BasicHttpSecurityMode.None
                End If

                oBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
                oBinding.Security.Transport.Realm = String.Empty
                oBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
                oBinding.Security.Message.AlgorithmSuite = SecurityAlgorithmSuite.Default

                Dim oEndpoint As New EndpointAddress(sEndpointAddress)

                cServiceRef = New jallavikwsdlPortTypeClient(oBinding, oEndpoint)
                ' The custom Referer is added only when a license key is already stored, so calls
                ' made before activation carry only the User-Agent behavior.
                If (cServiceRef IsNot Nothing) Then
                    'Imposto un Referer diverso dal Default
                    Dim sCliente As String = [GetLicenseValue](Of String)(enNdujaValueType.LicenseKey, String.Empty)
                    If (Not String.IsNullOrEmpty(sCliente)) Then
                        ' The Referer host is made of three lowercased parts joined by dots: the
                        ' license key, the product internal code and the localisation.
                        Dim sReferer As String = $"http://{sCliente.ToLowerInvariant}.{BaseApp.Current.ProductInternalCode.ToLowerInvariant}.{BaseApp.Localisation.ToLowerInvariant}"
                        cServiceRef.Endpoint.Behaviors.Add(New HttpRefererEndpointBehavior(sReferer))
                    End If

                    cServiceRef.Endpoint.Behaviors.Add(New HttpUserAgentEndpointBehavior(BaseApp.Current.DefaultUserAgent))
                End If
            End If

            Return cServiceRef
        End Get
    End Property

#Enable Warning BC42301 ' Tag XML senza commento
    ''' <summary>
    ''' Proprieta' transitoria per supporto Wasabi: sarà rimossa nelle versioni future
    ''' </summary>
    ''' <value>Wasabi key status</value>
    ''' <returns>Wasabi key status if found; otherwise, -1.</returns>
    ''' <remarks>
    ''' </remarks>
    <Obsolete("Proprieta' transitoria per supporto Wasabi: sarà rimossa nelle versioni future")>
    Public ReadOnly Property WasabiKeyStatus() As enWasabiKeyStatus
        Get
            ' Returns the field last written by CheckActivation or by the download completion
            ' handler.
            Return byWasabiKeyStatus
        End Get
    End Property
#Enable Warning BC42301 ' Tag XML senza commento

#End Region


#Region "Protected Access: Nduja Evaluated Property"

    ''' <summary>
    ''' Gives the base class the handler it should attach to exception events, so these exceptions
    ''' are reported through cNduja_ExceptionThrown.
    ''' </summary>
    Friend Overrides ReadOnly Property NdujaExceptionThrownDelegate() As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        Get
            Return AddressOf cNduja_ExceptionThrown
        End Get
    End Property

    ''' <summary>
    ''' Values in the enum range PurchaseAccessCode to LicenseExpiredAt come from
    ''' rowLicenseExternal, or from Nduja.LicenseRow when no row is passed. Every other value, and
    ''' every value when Nduja is Nothing, is delegated to the base. A DBNull column yields
    ''' objDefaultValue.
    ''' </summary>
    Public Overrides Function [GetLicenseValue](Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T, ByVal rowLicenseExternal As DataRow) As T
        Dim objReturn As T = objDefaultValue

        If (Nduja IsNot Nothing) Then
            Select Case byType
                ' The range test relies on the enum's numeric order; a new member placed inside
                ' this range is handled by the inner Select and reaches the base only through its
                ' Case Else.
                Case enNdujaValueType.PurchaseAccessCode To enNdujaValueType.LicenseExpiredAt
                    Dim dr As DataRow = If(rowLicenseExternal Is Nothing, Nduja.LicenseRow, rowLicenseExternal)

                    ' When no row is available for an in-range value, the default is returned
                    ' without consulting the base.
                    If (dr IsNot Nothing) Then
                        Select Case byType
                            Case enNdujaValueType.PurchaseAccessCode : objReturn = If(dr.IsNull("CODICEACCESSO"), objDefaultValue, dr("CODICEACCESSO"))    '12/03/2009
                            Case enNdujaValueType.LicenseKey : objReturn = If(dr.IsNull("CHIAVE"), objDefaultValue, dr("CHIAVE"))                           '06/01/2005
                            ' Quotes are stripped and the text uppercased, so a stored value of
                            ' "OK" in quotes is returned as OK.
                            Case enNdujaValueType.LicenseLastState, enNdujaValueType.LicenseState : objReturn = If(dr.IsNull("ULTIMO_GET_STATUS_001"), objDefaultValue, dr("ULTIMO_GET_STATUS_001").ToString.Replace("""", String.Empty).ToUpperInvariant)
                            ' Recurses for LicenseState with the same row, then localises it
                            ' through BaseApp.GetString; an empty state leaves objDefaultValue
                            ' untouched.
                            Case enNdujaValueType.LicenseStateLocale : Dim sDefaultValue As String = [GetLicenseValue](Of String)(enNdujaValueType.LicenseState, String.Empty, rowLicenseExternal)
                                If (Not String.IsNullOrEmpty(sDefaultValue)) Then objReturn = CType(CObj(BaseApp.GetString(sDefaultValue)), T)

                            Case enNdujaValueType.LicenseType : objReturn = If(dr.IsNull("TIPO"), objDefaultValue, dr("TIPO"))
                            ' TIPO equal to DKT gives Desktop, and any other value, including a
                            ' missing one, gives Client. T must accept a String through CType.
                            Case enNdujaValueType.LicenseTypeLocale : objReturn = CType(CObj(If([GetLicenseValue](Of String)(enNdujaValueType.LicenseType, String.Empty, rowLicenseExternal) = "DKT", "Desktop", "Client")), T)
                            Case enNdujaValueType.LicenseValidityDays : objReturn = If(dr.IsNull("GIORNI_VALIDITA"), objDefaultValue, dr("GIORNI_VALIDITA"))
                            Case enNdujaValueType.LicensePendingDays : objReturn = If(dr.IsNull("GIORNI_RINNOVABILITA"), objDefaultValue, dr("GIORNI_RINNOVABILITA"))
                            Case enNdujaValueType.LicenseProductVersion : objReturn = If(dr.IsNull("CODICE_PRODOTTO"), objDefaultValue, dr("CODICE_PRODOTTO"))
                            ' Activation and start dates share one column and, like the expiry
                            ' date, are converted to local time.
                            Case enNdujaValueType.LicenseActivatedAt, enNdujaValueType.LicenseStartedAt : objReturn = If(dr.IsNull("DATA_ATTIVAZIONE"), objDefaultValue, CDate(dr("DATA_ATTIVAZIONE")).ToLocalTime)
                            Case enNdujaValueType.LicenseExpiredAt : objReturn = If(dr.IsNull("DATA_SCADENZA"), objDefaultValue, CDate(dr("DATA_SCADENZA")).ToLocalTime)
                            Case Else : objReturn = MyBase.[GetLicenseValue](byType, objDefaultValue, rowLicenseExternal)
                        End Select
                    End If

                Case Else
                    objReturn = MyBase.[GetLicenseValue](byType, objDefaultValue, rowLicenseExternal)
            End Select
        Else
            objReturn = MyBase.[GetLicenseValue](byType, objDefaultValue, rowLicenseExternal)
        End If

        Return objReturn
    End Function

#End Region


    ''' <summary>
    ''' Presenta una finestra di promemoria dello stato della soluzione.
    ''' Usato per gestire l'attivazione della Demo e la scadenza della licenza
    ''' </summary>
    ''' <returns>If the user clicked the close button, a value of either True or False; otherwise, returns False.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function ShowAdvice() As Boolean
        ' Default advice: no custom message and True for the second flag.
        Return ShowAdvice(String.Empty, True)
    End Function

    ''' <summary>
    ''' A final status below Revoked counts as active. Revoked displays pending events and falls
    ''' through to ActivationWizard. RevokedAndExit returns False at once without the wizard, and
    ''' statuses above NotFound go through the Wasabi and demo checks.
    ''' </summary>
    Public Overrides Function CheckActivation() As Boolean
        'Assumo un default false per il checkActivation
        Dim bReturn As Boolean = False

        Try
            Dim kFinalStatus As enNdujaKeyStatus = Nduja.ActivationCheck

            ' Relies on the enum order: every status numerically below Revoked is treated as
            ' success.
            If (kFinalStatus < enNdujaKeyStatus.Revoked) Then 'OK
                bReturn = True
            Else
                Select Case kFinalStatus
                    Case enNdujaKeyStatus.Revoked
                        'Arriva qui se la chiave è valida ma pending (iniziata validazione online prima della scadenza della licenza)
                        'in quel frangente il proxy client aggiorna la licenza, se diventa expired non scatta il promemoria di scadenza ma il pannello che invita al rinnovo
                        BaseApp.Current.EventMan.Display()

                    Case enNdujaKeyStatus.RevokedAndExit
                        'Indica che la chiave esiste ma è revoked e quindi non è attivabile
                        BaseApp.Current.EventMan.Display()
                        ' This Return inside the Try skips the ActivationWizard fallback below.
                        Return False

                    Case Is > enNdujaKeyStatus.NotFound
                        'Creo una stringa temporanea, se la chiave è dismessa non voglio sovrascrivere la precedente che è necessaria al proxy client
                        Dim sTemp As String = String.Empty
                        'Controllo che la chiave esista e che non sia dismessa
                        byWasabiKeyStatus = Nduja.WasabiActivationCheck(sTemp)
                        ' OldWasabiKey is overwritten only when the check returned a key, so an
                        ' empty result keeps the previously stored one.
                        If (Not String.IsNullOrEmpty(sTemp)) Then Configuration("OldWasabiKey") = sTemp

                        If (WasabiKeyStatus < 128) Then
                            'Licensed o Expired
                            bReturn = ShowAdvice()
                            ' When the advice returns True, the blocked-update reason depends on
                            ' whether the status is OKServer.
                            If (bReturn) Then BaseApp.Current.AutoUpdateServiceBlockedReason = If(WasabiKeyStatus = enWasabiKeyStatus.OKServer, BaseApp.GetString("Servizio di aggiornamento non attivo"), BaseApp.GetString("Attivare il prodotto per abilitare gli aggiornamenti"))
                        End If

                        ' The demo path needs both a status of OKDemo, NotFound, Exception or
                        ' Unknown and a stored DemoStartTimeStamp that DecodeDemoStartTimeStamp
                        ' accepts.
                        If (WasabiKeyStatus = enWasabiKeyStatus.OKDemo Or WasabiKeyStatus = enWasabiKeyStatus.NotFound Or WasabiKeyStatus = enWasabiKeyStatus.Exception Or WasabiKeyStatus = enWasabiKeyStatus.Unknown) AndAlso
                            (Nduja.DecodeDemoStartTimeStamp(Configuration("DemoStartTimeStamp"))) Then
                            'DKT-CLI-01, controllo supporto per attivazione demo
                            Me.IsDemo = True
                            bReturn = ShowAdvice()

                            ' Even after the advice is accepted, the demo passes only while the
                            ' DemoTime interval read through the default indexer is still
                            ' positive.
                            If (bReturn) Then bReturn = Me(enNdujaIntervalType.DemoTime) > 0
                        End If
                End Select
            End If

            'Gestisco gli stati non contemplati, di norma sono DISMESSI o dovuti ad errori di programmazione
            If (bReturn = False) Then bReturn = ActivationWizard()
        Catch oEx As Exception
            'Gestisco le eccezioni interrompendo immediatamente l'esecuzione del programma
            bReturn = False
            ' An exception forces False and is logged as critical; the ActivationWizard fallback
            ' is skipped because it sits inside the same Try.
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Verifica se la soluzione dispone di aggiornamenti
    ''' </summary>
    ''' <param name="frm">The owner form</param>
    ''' <returns><c>true</c> if started successfully; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function CheckUpdates(frm As Form) As Boolean
        ' True means only that the GET_STATUS request was started. The actual license evaluation
        ' happens later in cService_GET_STATUS_Completed through CheckStatus.
        Dim bReturn As Boolean = False

        Try
            Dim sLastestUpdateServiceBlockedReason As String = Configuration("AutoUpdateServiceBlockedReason").Trim
            ' A blocked reason persisted in configuration is restored only when the application
            ' has none set yet.
            If (Not String.IsNullOrEmpty(sLastestUpdateServiceBlockedReason)) AndAlso (String.IsNullOrEmpty(BaseApp.Current.AutoUpdateServiceBlockedReason)) Then BaseApp.Current.AutoUpdateServiceBlockedReason = sLastestUpdateServiceBlockedReason

            ' The updater is created once and only while updates are not blocked, so a reason
            ' restored above can prevent its creation.
            If (AutoUpdater Is Nothing) AndAlso (Not BaseApp.Current.AutoUpdateServiceBlocked) Then AutoUpdater = New Jallavik.Framework.AutoUpdater.Legacy.clAutoUpdaterWS(Me)

            'Eseguo un controllo dello stato della licenza, con restituzione immediata in caso di parametri assenti
            Dim sLicenseKey As String = [GetLicenseValue](Of String)(enNdujaValueType.LicenseKey, String.Empty)
            If (Not String.IsNullOrEmpty(sLicenseKey)) Then
                Dim sMacAddress As String = [GetLicenseValue](Of String)(enNdujaValueType.GeneralMacAddress, String.Empty)
                ' The completion handler removes this subscription, so each started request pairs
                ' one AddHandler with one RemoveHandler.
                AddHandler Service.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                Service.GET_STATUS_001Async(AuthenticationCode, sLicenseKey, sMacAddress)
                bReturn = True
            Else
                'Memorizzo il caricamento di una licenza fallato
                BaseApp.Current.EventMan.Generate(88116, BaseApp.GetString("Non è stato possibile caricare le informazioni di licenza."))
            End If
        Catch oEx As Exception
            'Gestisco le eccezioni interrompendo immediatamente l'esecuzione del programma
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' An empty sStatus re-evaluates the status stored in ULTIMO_GET_STATUS_001. A non-empty one is
    ''' a fresh service reply. A changed status is written back and saved at the end, except on the
    ''' 88117 path, which saves and exits early.
    ''' </summary>
    Public Overridable Function CheckStatus(ByVal sStatus As String) As Boolean
        Dim bReturn As Boolean = False
        ' Assumes Nduja.LicenseRow exists; a missing row raises here, before any evaluation.
        Dim sPreviousStatus As String = If(Nduja.LicenseRow.IsNull("ULTIMO_GET_STATUS_001"), String.Empty, Nduja.LicenseRow("ULTIMO_GET_STATUS_001").ToString)
        Dim sStatusToCheck As String = If(String.IsNullOrEmpty(sStatus), sPreviousStatus, sStatus)
        Dim iErrorCode As Integer = Nduja.GenerateWebServiceError(sStatusToCheck)

        Select Case iErrorCode
            Case 0
                'EX: {"OK","ATTIVO","CLIENTE","ABC123ABC123","14/09/2026","365","365","ATT","OKSTD"}
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)

                ' Only a bare quoted OK reply shows the advice. A full array reply like the
                ' example above returns True silently.
                If (sStatus = """OK""") Then
                    bReturn = ShowAdvice()
                Else
                    bReturn = True
                End If

            Case 88100
                'EX: {"OK","SCADUTA","PROXY_CLIENT","12345678912345","29/09/2017","365","365","ATT", "OKSTD"}
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                If (DisplaySeverity >= enGlobalLoggerSeverity.Error) Then BaseApp.Current.EventMan.Display()
                bReturn = ShowAdvice()

            Case 88117
                'EX: {"KO","NOLICENSE"}
                'EX: {"KO","DISMESSA","PROXY_CLIENT","12345678912345"}
                'EX: {"KO","NOLICENSE","NEXUS_4","78451274925147"}
                If (sStatusToCheck <> sPreviousStatus) Then
                    ' Saved here because the Return below skips the common save at the end of the
                    ' method.
                    Nduja.LicenseRow("ULTIMO_GET_STATUS_001") = sStatusToCheck
                    Nduja.SaveFiles() 'Salvo lo status anche se Dismessa
                End If
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.RevokedAndExit)
                BaseApp.Current.EventMan.Display()
                ' The application is told to exit, and the method returns False without reaching
                ' the final save.
                BaseApp.Current.Exit(False)
                Return False

            Case 88164
                'EX: {"KO","INATTIVA"}
                If (Not String.IsNullOrEmpty(sStatus)) Then proStartUpdateNduja()
                'Forzo questo stato solo se soddisfo la richiesta originale
                sStatusToCheck = """OK"""
                ' Only a fresh reply starts UPDATE_NDUJA. The stored status then becomes quoted OK
                ' and is saved below unless it already was.
                bReturn = True

            Case Else
                ' This test uses the raw reply rather than sStatusToCheck, so re-checking a stored
                ' status with an empty argument always takes the Revoked branch here.
                If (sStatus.StartsWith("""OK")) Then
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)
                    bReturn = ShowAdvice()
                Else
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Revoked)
                    BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                    If (DisplaySeverity >= enGlobalLoggerSeverity.Error) Then BaseApp.Current.EventMan.Display()
                    bReturn = True
                End If
        End Select

        ' The row is saved only on a real change, which avoids rewriting files on every identical
        ' check.
        If (sStatusToCheck <> sPreviousStatus) Then
            Nduja.LicenseRow("ULTIMO_GET_STATUS_001") = sStatusToCheck
            Nduja.SaveFiles()
        End If

        Return bReturn
    End Function

#Enable Warning BC42301 ' Tag XML senza commento
    ''' <summary>
    ''' Ignora (e rilascia) la referenza al Web Service senza terminare l'esecuzione.
    ''' </summary>
    ''' <returns>True if successful; otherwise, false.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function IgnoreAndKillService() As Boolean
        ' Unhooks all five completion handlers from the cached client and drops it, so replies
        ' still in flight no longer reach this class. Returns True also when no client exists.
        Dim bReturn As Boolean = True

        Try
            'Se richiesto annullamento/uscita ignoro l'eventuale errore
            If (cServiceRef IsNot Nothing) Then
                RemoveHandler cServiceRef.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
                RemoveHandler cServiceRef.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
                RemoveHandler cServiceRef.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                RemoveHandler cServiceRef.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
                RemoveHandler cServiceRef.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
                cServiceRef = Nothing
            End If
        Catch oEx As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
        End Try

        Return bReturn
    End Function
#Enable Warning BC42301 ' Tag XML senza commento

    ''' <summary>
    ''' Returns True when the request was started. A startup failure is logged and stored in
    ''' Nduja.LastException, and the result arrives in cService_GET_LICENSE_LIST_Completed.
    ''' </summary>
    Protected Overridable Function proStartGetLicenseList(ByVal sUserName As String, ByVal sPassword As String) As Boolean
        Dim bReturn As Boolean = True

        Try
            OnOperationChanged(BaseApp.GetString("GET_LICENSE_LIST_001"))
            AddHandler Service.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
            ' The general MAC address value is sent as the extension code together with
            ' SystemInformationCache.
            Dim sExtensionCode As String = [GetLicenseValue](Of String)(enNdujaValueType.GeneralMacAddress, String.Empty)
            Service.GET_LICENSE_LIST_002Async(AuthenticationCode, sUserName, sPassword, sExtensionCode, SystemInformationCache)
        Catch oEx As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
            Nduja.LastException = oEx
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' The access code is parked in Configuration so that cService_REVOKE_LICENSE_Completed can
    ''' start the download after a successful revoke. The revoke reason names the old and current
    ''' computer and today's date.
    ''' </summary>
    Protected Overridable Function proStartRevokeLicense(ByVal sLicenseKey As String, ByVal sAccessCode As String, ByVal sOldComputerName As String) As Boolean
        Dim bReturn As Boolean = True

        Try
            ' A missing old computer name is replaced by a localised placeholder so the reason
            ' text stays complete.
            If (String.IsNullOrEmpty(sOldComputerName)) Then sOldComputerName = BaseApp.GetString("(senzanome)")
            Configuration("CODICEACCESSO") = sAccessCode
            OnOperationChanged(BaseApp.GetString("REVOKE_LICENSE_001"))
            AddHandler Service.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
            Service.REVOKE_LICENSE_001Async(AuthenticationCode, sLicenseKey, BaseApp.GetStringFormat("Reinstallazione del prodotto dal computer {0} al computer {1} effettuata in data {2}", sOldComputerName, My.Computer.Name, Now.ToShortDateString), "COPY")
        Catch oEx As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
            Nduja.LastException = oEx
        End Try

        Return bReturn
    End Function

    Protected Overridable Function proStartDownloadNduja(ByVal sAccessCode As String) As Boolean
        Dim bReturn As Boolean = True

        Try
            OnOperationChanged(BaseApp.GetString("DOWNLOAD_NDUJA_001"))
            AddHandler Service.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
            ' The access code is sent lowercased regardless of how it was typed.
            Service.DOWNLOAD_NDUJA_001Async(AuthenticationCode, sAccessCode.ToLowerInvariant, SystemInformationCache)
        Catch oEx As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
            Nduja.LastException = oEx
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' The key is read first and the call is made in the Finally block only when the read
    ''' succeeded. An exception raised by the service call itself in that Finally is not caught here
    ''' and reaches the caller.
    ''' </summary>
    Protected Overridable Function proStartUpdateNduja() As Boolean
        Dim bReturn As Boolean = False
        Dim sLicenseKey As String = String.Empty

        Try
            sLicenseKey = Nduja.LicenseRow("CHIAVE").ToString
            bReturn = True
        Catch oEx As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, oEx)
        Finally
            If (bReturn) Then
                AddHandler Service.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
                Service.UPDATE_NDUJA_001Async(AuthenticationCode, sLicenseKey)
            End If
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' The request starts only when Nduja.TestFiles succeeds. Cancel is set when nothing was
    ''' started, so the registration form stops and shows the error again.
    ''' </summary>
    Protected Sub frmRegistra_StartCheckNdujaCredentials(sender As Object, e As Global.Jallavik.Framework.Nduja.Core.Events.StartCheckNdujaCredentialsCancelEventArgs)
        'Approccio legacy: avvio a cascata il download delle informazioni dal WebServizio
        Dim bOK As Boolean = False

        If (Nduja.TestFiles) Then bOK = proStartGetLicenseList(e.UserName, e.Password)

        'Indico che voglio fermare il processo di avvio del GET_LICENSE per fare in modo che venga ristampato l'errore
        e.Cancel = Not bOK
    End Sub

    Protected Sub frmRegistra_AbortAsyncOperation(sender As Object, e As CancelEventArgs)
        ' The abort is cancelled only when releasing the service failed.
        e.Cancel = Not IgnoreAndKillService()
    End Sub


#Region "Nduja Event Handler"

    ''' <summary>
    ''' Like every completion handler here, it first removes its own subscription, then stores any
    ''' transport error in Nduja.LastException and stops.
    ''' </summary>
    Private Sub cService_GET_LICENSE_LIST_Completed(sender As Object, e As GET_LICENSE_LIST_002CompletedEventArgs)
        Dim oSender As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
        If (oSender IsNot Nothing) Then RemoveHandler oSender.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
        If (e.Error IsNot Nothing) Then Nduja.LastException = e.Error : Exit Sub

        Dim sValue As String = e.Result
        ' An empty reply or an empty JSON array is turned into a quoted NOLICENSE so it follows
        ' the same error path as a no-license answer.
        If (sValue = "[]" Or String.IsNullOrEmpty(sValue)) Then sValue = """NOLICENSE"""

        If (Nduja.GenerateWebServiceError(sValue) = 0) Then
            Dim ds As DataSet = Nduja.ParseLicenseList(sValue)
            ' On a failed choice the operation text is cleared and pending events are displayed;
            ' success is left to ChooseLicense.
            If (Not ChooseLicense(ds)) Then OnOperationChanged(String.Empty) : BaseApp.Current.EventMan.Display() : Exit Sub
        Else
            OnOperationChanged(String.Empty) : BaseApp.Current.EventMan.Display() : Exit Sub
        End If
    End Sub

    Private Sub cService_DOWNLOAD_NDUJA_Completed(sender As Object, e As DOWNLOAD_NDUJA_001CompletedEventArgs)
        Dim oSender As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
        If (oSender IsNot Nothing) Then RemoveHandler oSender.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
        If (e.Error IsNot Nothing) Then Nduja.LastException = e.Error : Exit Sub

        Dim sValue As String = e.Result
        Dim bOK As Boolean = False

        ' Activation is attempted only when the reply yields error code 0; any other code counts
        ' as failure.
        If (Nduja.GenerateWebServiceError(sValue) = 0) Then bOK = Nduja.Activate(sValue)

        If (Not bOK) Then
            OnOperationChanged(String.Empty) : BaseApp.Current.EventMan.Display() : Exit Sub
        Else
            ' A successful download ends demo mode and resets the Wasabi status to NotFound before
            ' the activation-completed notification.
            Me.IsDemo = False
            byWasabiKeyStatus = enWasabiKeyStatus.NotFound

            BaseApp.Current.EventMan.Display()
            OnNdujaActivationCompleted()
        End If
    End Sub

    ''' <summary>
    ''' A transport error blocks updates with a reason, and the exception is stored only when
    ''' DisplaySeverity is at least Error. Otherwise the raw reply goes to CheckStatus.
    ''' </summary>
    Private Sub cService_GET_STATUS_Completed(sender As Object, e As GET_STATUS_001CompletedEventArgs)
        Dim oSender As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
        If (oSender IsNot Nothing) Then RemoveHandler oSender.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
        If (e.Error IsNot Nothing) Then
            BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
            If (DisplaySeverity >= enGlobalLoggerSeverity.Error) Then Nduja.LastException = e.Error
            Exit Sub
        End If

        CheckStatus(e.Result)
    End Sub

    Private Sub cService_REVOKE_LICENSE_Completed(sender As Object, e As REVOKE_LICENSE_001CompletedEventArgs)
        Dim oSender As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
        If (oSender IsNot Nothing) Then RemoveHandler oSender.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
        If (e.Error IsNot Nothing) Then Nduja.LastException = e.Error : Exit Sub

        ' Continues only if proStartRevokeLicense stored an access code. The code is cleared
        ' afterwards whatever the outcome, so a later completion does nothing.
        Dim sAccessCode As String = Configuration("CODICEACCESSO")
        If (Not String.IsNullOrEmpty(sAccessCode)) Then
            Dim sValue As String = e.Result
            Dim bOK As Boolean = False
            ' The download starts only after a revoke reply that yields error code 0.
            If (Nduja.GenerateWebServiceError(sValue) = 0) Then bOK = proStartDownloadNduja(sAccessCode)
            If (Not bOK) Then OnOperationChanged(String.Empty) : BaseApp.Current.EventMan.Display()
            Configuration("CODICEACCESSO") = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' A successful renewal shows a thank-you advice and calls CheckUpdates, which queries the
    ''' status again. A failed activation or a transport error marks the key Expired and blocks
    ''' updates.
    ''' </summary>
    Private Sub cService_UPDATE_NDUJA_Completed(sender As Object, e As UPDATE_NDUJA_001CompletedEventArgs)
        Dim oSender As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
        If (oSender IsNot Nothing) Then RemoveHandler oSender.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
        If (e.Error Is Nothing) Then
            Dim sValue As String = e.Result
            Dim bOK As Boolean = False

            If (Nduja.GenerateWebServiceError(sValue) = 0) Then bOK = Nduja.Activate(sValue)
            If (Not bOK) Then
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                If (DisplaySeverity >= enGlobalLoggerSeverity.Error) Then
                    BaseApp.Current.EventMan.Display()
                End If
            Else
                ShowAdvice(BaseApp.GetString("Grazie per aver rinnovato la licenza di aggiornamento!"), False)
                CheckUpdates(Nothing)
            End If
        Else
            OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
            BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
            If (DisplaySeverity >= enGlobalLoggerSeverity.Error) Then Nduja.LastException = e.Error
        End If
    End Sub

    ''' <summary>
    ''' Shows the exception message as the current operation, displays event 88199 only if it was
    ''' generated, then clears the operation text. A failure in this handler is logged, not
    ''' rethrown.
    ''' </summary>
    Private Sub cNduja_ExceptionThrown(sender As Object, e As ExceptionThrownEventArgs)
        'Personalizzazione della gestione dell'eccezione
        Try
            OnOperationChanged("EX: " & e.Exception.Message)
            If (BaseApp.Current.EventMan.Generate(88199, e.Exception)) Then BaseApp.Current.EventMan.Display()
            OnOperationChanged(String.Empty)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.CRITICAL, ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
#End Region
