#If NET472_OR_GREATER Then
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Net
Imports System.Net.Mail
Imports System.ComponentModel
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.AutoUpdater.Legacy
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.Nduja.Legacy
''' <summary>
''' Classe principale di gestione del sistema NDUJA lato GUI.
''' </summary>
Public MustInherit Class clBaseNdujaGUI
    Inherits absBaseSpicyGUI(Of clNduja)

#Region " Proprieta' Pubbliche "

    Private cServiceRef As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient = Nothing

    Private byWasabiKeyStatus As enWasabiKeyStatus = enWasabiKeyStatus.Unknown

    ''' <summary>
    ''' Ritorna la connessione al servizio
    ''' </summary>
    Public ReadOnly Property Service() As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient

        Get

            If cServiceRef Is Nothing Then

                Dim sUserDefinedAddress As String = Configuration("EndpointAddress")
                Dim sEndPointAddress As String = If(System.Environment.OSVersion.Version.Major > 5, "https://update.vendor.example/ws/service.php?wsdl",
                                                                                                    "http://update.vendor.example/ws/service.php?wsdl")
                Dim sLocatioToCall As String = If(String.IsNullOrEmpty(sUserDefinedAddress), sEndPointAddress, sUserDefinedAddress)
                Dim oBasicHttpBinding As New System.ServiceModel.BasicHttpBinding With {
                    .Name = "jallavikwsdlBinding",
                    .CloseTimeout = TimeSpan.FromMinutes(20),
                    .OpenTimeout = TimeSpan.FromMinutes(20),
                    .ReceiveTimeout = TimeSpan.FromMinutes(20),
                    .SendTimeout = TimeSpan.FromMinutes(20),
                    .AllowCookies = False,
                    .BypassProxyOnLocal = False,
                    .UseDefaultWebProxy = True
                    }

                If Not BaseApp.Current.MyProxy.UseDefaultWindowsProxy Then
                    WebRequest.DefaultWebProxy = BaseApp.Current.MyProxy.GetProxy()
                End If

                With oBasicHttpBinding
                    .HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
                    .MaxBufferSize = Integer.MaxValue
                    .MaxReceivedMessageSize = 2147483647
                    .MaxBufferPoolSize = 524288
                    .MessageEncoding = WSMessageEncoding.Text
                    .TextEncoding = System.Text.Encoding.UTF8
                    .TransferMode = TransferMode.Buffered
                    .ReaderQuotas.MaxDepth = 32
                    .ReaderQuotas.MaxStringContentLength = Integer.MaxValue
                    .ReaderQuotas.MaxArrayLength = 16384
                    .ReaderQuotas.MaxBytesPerRead = 4096
                    .ReaderQuotas.MaxNameTableCharCount = 16384
                End With

                If sLocatioToCall.StartsWith("https") Then
                    oBasicHttpBinding.Security.Mode = BasicHttpSecurityMode.Transport
                Else
                    oBasicHttpBinding.Security.Mode = BasicHttpSecurityMode.None
                End If

                oBasicHttpBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
                oBasicHttpBinding.Security.Transport.Realm = String.Empty
                oBasicHttpBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
                oBasicHttpBinding.Security.Message.AlgorithmSuite = System.ServiceModel.Security.SecurityAlgorithmSuite.Default

                Dim newEndpoint = New EndpointAddress(sLocatioToCall)
                cServiceRef = New Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient(oBasicHttpBinding, newEndpoint)

                If cServiceRef IsNot Nothing Then

                    Dim sCodiceVenditore As String = GetLicenseValue(Of String)(enNdujaValueType.LicenceKey, String.Empty)

                    If Not String.IsNullOrEmpty(sCodiceVenditore) Then
                        Dim sRefererURL As String = $"http://{sCodiceVenditore.ToLowerInvariant()}.{BaseApp.Current.ProductInternalCode.ToLowerInvariant()}.{BaseApp.Localisation.ToLowerInvariant()}"

                        cServiceRef.Endpoint.Behaviors.Add(New Net.HttpRefererEndpointBehavior(sRefererURL))
                    End If

                    cServiceRef.Endpoint.Behaviors.Add(New Net.HttpUserAgentEndpointBehavior(BaseApp.Current.DefaultUserAgent))
                End If

            End If

            Return cServiceRef

        End Get

    End Property

    ''' <summary>
    ''' Stabilisce e ritorna lo stato della chiave Wasabi.
    ''' </summary>
    <Obsolete("Proprieta' transitoria per supporto Wasabi: sarà rimossa nelle versioni future")>
    Public ReadOnly Property WasabiKeyStatus() As enWasabiKeyStatus
        Get
            Return byWasabiKeyStatus
        End Get
    End Property

#End Region

#Region " Proprieta' Protected "

#Region " Hooks "

    ''' <summary>
    ''' Aggancia l'evento ExceptionThrown dell'oggetto Nduja.NdujaInstance
    ''' per la gestione delle eccezioni che vengono lanciate per errori 
    ''' dentro le classi real-time che eseguono un codice asincrono.
    ''' </summary>
    Friend Overrides ReadOnly Property NdujaExceptionThrownDelegate() As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        Get
            Return AddressOf cNduja_ExceptionThrown
        End Get
    End Property

#End Region

#End Region

#Region " Metodi Pubblici "

    ''' <summary>
    ''' Estrae un valore tra quelli previsti dalla NdujaValueType.
    ''' </summary>
    ''' <typeparam name="T">Tipo della variabile da restituire</typeparam>
    ''' <param name="byType">NdujaValueType da restituire</param>
    ''' <param name="objDefaultValue">Valore Default da rimandare in caso di problemi</param>
    ''' <param name="rowLicenseExternal">Riga di licenza da usare al posto di quella corrente</param>
    ''' <returns>Il valore richiesto</returns>
    Public Overrides Function GetLicenseValue(Of T)(byType As enNdujaValueType, objDefaultValue As T,
                                                    rowLicenseExternal As DataRow) As T
        Dim tReturn As T = objDefaultValue

        If (Nduja IsNot Nothing) Then
            Select Case byType
                Case enNdujaValueType.PurchaseAccessCode To enNdujaValueType.LicenseExpiredAt

                    Dim rowSourceLicense As DataRow = If(rowLicenseExternal Is Nothing, Nduja.LicenceRow, rowLicenseExternal)

                    If rowSourceLicense IsNot Nothing Then
                        Select Case byType
                            Case enNdujaValueType.PurchaseAccessCode

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("CODICEACCESSO"), CObj(objDefaultValue), rowSourceLicense("CODICEACCESSO")), T)
                            Case enNdujaValueType.LicenceKey

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("CHIAVE"), CObj(objDefaultValue), rowSourceLicense("CHIAVE")), T)
                            Case enNdujaValueType.LicenceState, enNdujaValueType.LicenseLastState

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("ULTIMO_GET_STATUS_001"),
                                            CObj(objDefaultValue),
                                            rowSourceLicense("ULTIMO_GET_STATUS_001").
                                            ToString.
                                            Replace(ControlChars.Quote, String.Empty).
                                            ToUpperInvariant()), T)
                            Case enNdujaValueType.LicenceStateLocale

                                Dim sBaseString As String = GetLicenseValue(Of String)(enNdujaValueType.LicenceState, String.Empty, rowLicenseExternal)

                                If String.IsNullOrEmpty(sBaseString) Then Exit Select
                                tReturn = DirectCast(CObj(BaseApp.GetString(sBaseString)), T)
                            Case enNdujaValueType.LicenseType

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("TIPO"), CObj(objDefaultValue), rowSourceLicense("TIPO")), T)
                            Case enNdujaValueType.LicenseTypeLocale

                                Dim sCodice As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseType, String.Empty, rowLicenseExternal)
                                tReturn = DirectCast(CObj(If(sCodice = "DKT", "Desktop", "Client")), T)
                            Case enNdujaValueType.LicenseValidityDays

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("GIORNI_VALIDITA"), CObj(objDefaultValue), rowSourceLicense("GIORNI_VALIDITA")), T)
                            Case enNdujaValueType.LicensePendingDays

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("GIORNI_RINNOVABILITA"), CObj(objDefaultValue), rowSourceLicense("GIORNI_RINNOVABILITA")), T)
                            Case enNdujaValueType.LicenseProductVersion

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("CODICE_PRODOTTO"), CObj(objDefaultValue), rowSourceLicense("CODICE_PRODOTTO")), T)
                            Case enNdujaValueType.LicenseStartedAt, enNdujaValueType.LicenseActivatedAt

                                tReturn = DirectCast(If(rowSourceLicense.IsNull("DATA_ATTIVAZIONE"), CObj(objDefaultValue), CObj(CDate(rowSourceLicense("DATA_ATTIVAZIONE")).ToLocalTime)), T)
                            Case enNdujaValueType.LicenseExpiredAt
                                tReturn = DirectCast(If(rowSourceLicense.IsNull("DATA_SCADENZA"), CObj(objDefaultValue), CObj(CDate(rowSourceLicense("DATA_SCADENZA")).ToLocalTime)), T)
                            Case Else

                                tReturn = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
                        End Select
                    End If
                Case Else

                    tReturn = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
            End Select
        End If

        Return tReturn
    End Function

    ''' <summary>
    ''' Mostra l'Advice e ritorna se la licenza corrente
    ''' e' Demo.
    ''' </summary>
    ''' <returns>True se la licenza e' Demo</returns>
    Public Overrides Function ShowAdvice() As Boolean
        Return ShowAdvice(String.Empty, True)
    End Function

    ''' <summary>
    ''' Controlla o meno se il prodotto e' correttamente attivato e ritorna un 
    ''' valore booleano che determina l'esito dell'azione.
    ''' </summary>
    ''' <returns>True se il prdodotto e' ok</returns>
    Public Overrides Function CheckActivation() As Boolean

        Dim bReturn As Boolean = False

        Try

            Select Case Nduja.ActivationCheck()
                Case Is < enNdujaKeyStatus.Revoked
                    bReturn = True

                Case enNdujaKeyStatus.Revoked

                    BaseApp.Current.EventMan.Display()

                Case enNdujaKeyStatus.RevokedAndExit

                    BaseApp.Current.EventMan.Display()
                    Return False

                Case Is > enNdujaKeyStatus.RevokedAndExit

                    Dim sOldKey As String = String.Empty
                    byWasabiKeyStatus = Nduja.WasabiActivationCheck(sOldKey)

                    If Not String.IsNullOrEmpty(sOldKey) Then
                        Configuration("OldWasabiKey") = sOldKey
                    End If

                    If WasabiKeyStatus < enWasabiKeyStatus.OKDemo Then
                        bReturn = ShowAdvice()

                        If bReturn Then
                            BaseApp.Current.AutoUpdateServiceBlockedReason = If(WasabiKeyStatus = enWasabiKeyStatus.OKServer,
                                                                                BaseApp.GetString("Servizio di aggiornamento non attivo"),
                                                                                BaseApp.GetString("Attivare il prodotto per abilitare gli aggiornamenti"))
                        End If

                    End If

                    If (WasabiKeyStatus = enWasabiKeyStatus.OKDemo Or
                       WasabiKeyStatus = enWasabiKeyStatus.NotFound Or
                       WasabiKeyStatus = enWasabiKeyStatus.Exception Or
                       WasabiKeyStatus = enWasabiKeyStatus.Unknown) AndAlso
                       Nduja.DecodeDemoStartTimeStamp(Configuration("DemoStartTimeStamp")) Then

                        IsDemo = True

                        bReturn = ShowAdvice()
                        If bReturn Then
                            bReturn = Me(enNdujaIntervalType.GraceDays) > 0
                        End If

                    End If

            End Select

            If bReturn = False Then bReturn = ActivationWizard()

        Catch ex As Exception

            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)

        End Try

        Return bReturn

    End Function

    ''' <summary>
    ''' Controlla l'eventuale presenza di aggiornamenti e li applica se richiesto e se l'utente lo vuole.
    ''' </summary>
    Public Overrides Function CheckUpdates(frm As System.Windows.Forms.Form) As Boolean

        Dim bReturn As Boolean = False

        Try
            Dim sNewBlockMessage As String = Configuration("AutoUpdateServiceBlockedReason").Trim
            If Not String.IsNullOrEmpty(sNewBlockMessage) AndAlso
                String.IsNullOrEmpty(BaseApp.Current.AutoUpdateServiceBlockedReason) Then

                BaseApp.Current.AutoUpdateServiceBlockedReason = sNewBlockMessage
            End If

            If AutoUpdater Is Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then

                AutoUpdater = New Jallavik.Framework.AutoUpdater.Legacy.clAutoUpdaterWS(Me)

            End If

            Dim sCodiceLicenza As String = GetLicenseValue(Of String)(enNdujaValueType.LicenceKey, String.Empty)

            If Not String.IsNullOrEmpty(sCodiceLicenza) Then
                Dim sStato As String = GetLicenseValue(Of String)(enNdujaValueType.InternalProductCode, String.Empty)

                AddHandler Service.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                Service.GET_STATUS_001Async(AuthenticationCode, sCodiceLicenza, sStato)

                bReturn = True
            Else
                BaseApp.Current.EventMan.Generate(88116, {BaseApp.GetString("Non è stato possibile caricare le informazioni di licenza.")})
            End If
        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Controlla lo stato della licenza effettuando una richiesta al servizio.
    ''' </summary>
    Public Overridable Function CheckStatus(sStatus As String) As Boolean

        Dim bReturn As Boolean = False

        Dim sLastLicenseState As String = If(Nduja.LicenceRow.IsNull("ULTIMO_GET_STATUS_001"), String.Empty, Nduja.LicenceRow("ULTIMO_GET_STATUS_001").ToString)
        Dim sCheckableStatus As String = If(String.IsNullOrEmpty(sStatus), sLastLicenseState, sStatus)
        Dim iError As Integer = GenerateWebServiceError(sCheckableStatus)

        Select Case iError

            Case 0

                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)

                If sStatus = """OK""" Then
                    bReturn = ShowAdvice()
                Else
                    bReturn = True
                End If

            Case 88100

                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)

                If ForceEventDisplay Then BaseApp.Current.EventMan.Display()
                bReturn = ShowAdvice()

            Case 88117

                If sCheckableStatus <> sLastLicenseState Then
                    Nduja.LicenceRow("ULTIMO_GET_STATUS_001") = sCheckableStatus
                    Nduja.SaveFiles()
                End If

                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.RevokedAndExit)
                BaseApp.Current.EventMan.Display()
                BaseApp.Current.Exit(False)
                Return False

            Case 88164 'Licenza Rinnovata

                If Not String.IsNullOrEmpty(sStatus) Then proStartUpdateNduja()

                sCheckableStatus = """OK"""
                bReturn = True

            Case Else

                If sStatus.StartsWith("""OK") Then
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)
                    bReturn = ShowAdvice()
                Else
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Revoked)

                    BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                    If ForceEventDisplay Then BaseApp.Current.EventMan.Display()

                    bReturn = True
                End If

        End Select

        If sCheckableStatus <> sLastLicenseState Then
            Nduja.LicenceRow("ULTIMO_GET_STATUS_001") = sCheckableStatus
            Nduja.SaveFiles()
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Gestisce lo stop e l'eliminazione del Service Web Reference
    ''' in modo da ignorare attivita' in corso
    ''' </summary>
    Public Function IgnoreAndKillService() As Boolean
        IgnoreAndKillService = True
        Try
            If cServiceRef IsNot Nothing Then
                RemoveHandler cServiceRef.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
                RemoveHandler cServiceRef.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
                RemoveHandler cServiceRef.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                RemoveHandler cServiceRef.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
                RemoveHandler cServiceRef.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
                cServiceRef = Nothing
            End If
        Catch ex As Exception
            IgnoreAndKillService = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
        End Try
    End Function

#End Region

#Region " Metodi Protetti "

    ''' <summary>
    ''' Attiva il servizio allo scopo di ottenere la lista delle licenze
    ''' credibilmente associabili al computer sul quale il softwaree e' in esecuzione.
    ''' </summary>
    ''' <param name="sUserName">Nome utente</param>
    ''' <param name="sPassword">Password Utente</param>
    Protected Overridable Function proStartGetLicenseList(ByVal sUserName As String, ByVal sPassword As String) As Boolean

        Dim bReturn As Boolean = True

        Try

            OnOperationChanged(BaseApp.GetString("GET_LICENSE_LIST_001"))

            AddHandler Service.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed

            Dim SOFT_CODE As String = GetLicenseValue(Of String)(enNdujaValueType.InternalProductCode, String.Empty)

            Service.GET_LICENSE_LIST_002Async(AuthenticationCode, sUserName, sPassword, SOFT_CODE, SystemInformationCache)

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
            Nduja.LastException = ex
        End Try


        Return bReturn

    End Function

    ''' <summary>
    ''' Attiva il servizio per rilasciare una licenza precedentemente registrata online, dato il suo numero seriale.
    ''' </summary>
    ''' <param name="sLicenceKey">Numero seriale della licenza da rilasciare</param>
    ''' <remarks>da TKT 31374</remarks>
    Protected Overridable Function proStartRevokeLicense(ByVal sLicenceKey As String, ByVal sAccessCode As String, ByVal sOldComputerName As String) As Boolean

        Dim bReturn As Boolean = True

        Try

            If String.IsNullOrEmpty(sOldComputerName) Then
                sOldComputerName = BaseApp.GetString("(senzanome)")
            End If

            Configuration("CODICEACCESSO") = sAccessCode

            OnOperationChanged(BaseApp.GetString("REVOKE_LICENSE_001"))

            AddHandler Service.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed

            Service.REVOKE_LICENSE_001Async(AuthenticationCode, sLicenceKey,
                                            BaseApp.GetStringFormat("Reinstallazione del prodotto dal computer {0} al computer {1} effettuata in data {2}",
                                                                sOldComputerName, My.Computer.Name, Now.ToShortDateString),
                                            "COPY")

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
            Nduja.LastException = ex
        End Try


        Return bReturn

    End Function

    ''' <summary>
    ''' Attiva il servizio allo scopo di scaricare il file seriale da associare al computer e attivare il prodotto.
    ''' </summary>
    ''' <param name="sAccessCode">Codice di accesso (immmesso dall'utente in fase di post acquisto)</param>
    Protected Overridable Function proStartDownloadNduja(ByVal sAccessCode As String) As Boolean

        Dim bReturn As Boolean = True

        Try

            OnOperationChanged(BaseApp.GetString("DOWNLOAD_NDUJA_001"))
            AddHandler Service.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed

            Service.DOWNLOAD_NDUJA_001Async(AuthenticationCode, sAccessCode.ToLowerInvariant, SystemInformationCache)

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
            Nduja.LastException = ex
        End Try


        Return bReturn

    End Function

    Protected Overridable Function proStartUpdateNduja() As Boolean

        Dim bReturn As Boolean = False
        Dim sLicenceKey As String = String.Empty

        Try

            sLicenceKey = Nduja.LicenceRow("CHIAVE").ToString
            bReturn = True

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
        Finally

            If bReturn Then
                AddHandler Service.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
                Service.UPDATE_NDUJA_001Async(AuthenticationCode, sLicenceKey)
            End If

        End Try


        Return bReturn

    End Function

#Region " Metodi eventi (Si presuppone che vengano gestiti nella classe figlia) "

    Protected Sub frmRegistra_StartCheckNdujaCredentials(sender As Object, e As Events.StartCheckNdujaCredentialsCancelEventArgs)

        Dim bStart As Boolean = False

        If Nduja.TestFiles Then
            bStart = proStartGetLicenseList(e.UserName, e.Password)
        End If

        e.Cancel = Not bStart


    End Sub

    Protected Sub frmRegistra_AbortAsyncOperation(sender As Object, e As CancelEventArgs)
        e.Cancel = Not IgnoreAndKillService()
    End Sub

#End Region

#End Region

#Region " Metodi Privati "

#Region " Metodi eventi "

    ''' <summary>
    ''' Gestisce il ritorno dell'elenco delle licenze associate all'utente
    ''' </summary>
    Private Sub cService_GET_LICENSE_LIST_Completed(sender As Object, e As Jallavik.Framework.Nduja.Service.GET_LICENSE_LIST_002CompletedEventArgs)
        Dim obj As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient)
        If obj IsNot Nothing Then RemoveHandler obj.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
        If e.Error IsNot Nothing Then
            Nduja.LastException = e.Error
            Exit Sub
        End If
        Dim sResult As String = e.Result
        If sResult = "[]" Or String.IsNullOrEmpty(sResult) Then
            sResult = """NOLICENSE"""
        End If
        If GenerateWebServiceError(sResult) = 0 Then
            Dim dsLicenses As DataSet = Nduja.ParseLicenseList(sResult)
            If Not ChooseLicense(dsLicenses) Then
                OnOperationChanged(String.Empty)
                BaseApp.Current.EventMan.Display()
            End If
        Else
            OnOperationChanged(String.Empty)
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub cService_DOWNLOAD_NDUJA_Completed(sender As Object, e As Jallavik.Framework.Nduja.Service.DOWNLOAD_NDUJA_001CompletedEventArgs)

        Dim obj As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient)
        If obj IsNot Nothing Then RemoveHandler obj.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed

        If e.Error IsNot Nothing Then
            Nduja.LastException = e.Error
            Exit Sub
        End If

        Dim sResult As String = e.Result
        Dim bActivated As Boolean = False
        If GenerateWebServiceError(sResult) = 0 Then bActivated = Nduja.Activate(sResult)

        If bActivated Then
            IsDemo = False
            byWasabiKeyStatus = enWasabiKeyStatus.NotFound
            BaseApp.Current.EventMan.Display()
            OnNdujaActivationCompleted()
        Else
            OnOperationChanged(String.Empty)
            BaseApp.Current.EventMan.Display()
        End If

    End Sub

    Private Sub cService_GET_STATUS_Completed(sender As Object, e As Jallavik.Framework.Nduja.Service.GET_STATUS_001CompletedEventArgs)
        Dim obj As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient)
        If obj IsNot Nothing Then RemoveHandler obj.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed

        If e.Error Is Nothing Then
            CheckStatus(e.Result)
        Else
            BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
            If ForceEventDisplay Then
                Nduja.LastException = e.Error
            End If
        End If

    End Sub

    Private Sub cService_REVOKE_LICENSE_Completed(sender As Object, e As Jallavik.Framework.Nduja.Service.REVOKE_LICENSE_001CompletedEventArgs)

        Dim obj As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient)
        If obj IsNot Nothing Then RemoveHandler obj.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed

        If e.Error IsNot Nothing Then
            Nduja.LastException = e.Error
        Else

            'Qui viene chiamato il download della seconda licenza di esercizio
            Dim sAccessoCode As String = Configuration("CODICEACCESSO")

            If Not String.IsNullOrEmpty(sAccessoCode) Then

                Dim sResult As String = e.Result
                Dim bUpdated As Boolean = False

                If GenerateWebServiceError(sResult) = 0 Then
                    bUpdated = proStartDownloadNduja(sAccessoCode)
                End If

                If Not bUpdated Then
                    OnOperationChanged(String.Empty)
                    BaseApp.Current.EventMan.Display()
                End If

                Configuration("CODICEACCESSO") = String.Empty

            End If

        End If

    End Sub

    Private Sub cService_UPDATE_NDUJA_Completed(sender As Object, e As Jallavik.Framework.Nduja.Service.UPDATE_NDUJA_001CompletedEventArgs)

        Dim obj As Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Jallavik.Framework.Nduja.Service.jallavikwsdlPortTypeClient)
        If obj IsNot Nothing Then RemoveHandler obj.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
        If e.Error Is Nothing Then

            Dim sResult As String = CStr(e.Result)
            Dim bUpdated As Boolean = False

            If GenerateWebServiceError(sResult) = 0 Then
                bUpdated = Nduja.Activate(sResult)
            End If

            If Not bUpdated Then
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)

                BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                If ForceEventDisplay Then
                    BaseApp.Current.EventMan.Display()
                End If

            Else

                ShowAdvice(BaseApp.GetString("Grazie per aver rinnovato la licenza di aggiornamento!"), False)

                CheckUpdates(Nothing)

            End If

        Else

            OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)

            BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
            If ForceEventDisplay Then
                Nduja.LastException = e.Error
            End If

        End If

    End Sub

    Private Sub cNduja_ExceptionThrown(sender As Object, e As ExceptionThrownEventArgs)
        Try
            OnOperationChanged("EX: " & e.Exception.Message)

            If BaseApp.Current.EventMan.Generate(88199, e.Exception) Then
                BaseApp.Current.EventMan.Display()
            End If

            OnOperationChanged(String.Empty)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Sev2, ex)
        End Try
    End Sub

#End Region

#End Region

#Region " New & Dispose "

    Protected Sub New()
        MyClass.New(String.Empty, String.Empty)
    End Sub

    Protected Sub New(sAuthenticationCodeNEW As String)
        MyClass.New(sAuthenticationCodeNEW, String.Empty)
    End Sub

    Protected Sub New(sAuthenticationCodeNEW As String, sProductCodeFinaleNEW As String)
        MyBase.New(sAuthenticationCodeNEW, sProductCodeFinaleNEW)
    End Sub

#End Region

End Class

End Namespace
#End If
