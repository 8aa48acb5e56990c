Imports System.ServiceModel
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Nduja.Service

Namespace Jallavik.Framework.Nduja

    ''' <summary>
    ''' Classe di interfaccia tra la libreria di gestione delle chiavi Nduja e l'Interfaccia Utente
    ''' </summary>
    ''' <status>Preliminary</status>
    ''' <remarks>Non etichettare come SerializableBaseObject perchè contiene dei riferimenti a oggetti non serializzabili</remarks>
    Public MustInherit Class clBaseNdujaGUI
        Implements Security.ISpicyGUI

#Region "Fields"

        Private cEvents As ComponentModel.EventHandlerList = Nothing

        ''' <summary>
        '''  Stringa di autenticazione Nduja
        ''' </summary>
        ''' <remarks>
        ''' Rappresenta il codice d'infrastruttura unico e univoco elargito a ciascuna suite di Jallavik
        ''' (ad esempio CEMFUL = Jallavik Essenziale Monoutente Full) e adottato per l'autenticazione dei
        ''' sistemi Nduja, al fine di garantire l'isolamento tra le diverse famiglie.
        ''' </remarks>
        Private sAuthenticationCode As String

        Private cNduja As clNduja
        Private cServiceRef As jallavikwsdlPortTypeClient = Nothing

        Private dicResources As Dictionary(Of String, Object) = Nothing
        Private dicConfiguration As Dictionary(Of String, String) = Nothing

        ''' <summary>
        ''' Utilizzare IsDemo
        ''' </summary>
        Private boDemo As Boolean = False

        ''' <summary>
        '''  Utilizzare WasabiKeyStatus
        ''' </summary>
        Private byWasabiKeyStatus As enWasabiKeyStatus = enWasabiKeyStatus.Unknown

        Private cAutoUpdater As AutoUpdater.clAutoUpdaterWS = Nothing

        ''' <summary>
        ''' <see cref="ISpicyGUI.ForceAdvice"/>
        ''' </summary>
        Private boForceAdvice As Boolean = False

        ''' <summary>
        ''' <see cref="ISpicyGUI.ForceEventDisplay"/>
        ''' </summary>
        Private boForceEventDisplay As Boolean = False

        Private sSystemInformationCache As String = String.Empty

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Costruttore senza parametri, singleton Nduja, Rilevamento codice d'instanza da EntryAssembly
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub New()
            Me.New(String.Empty, String.Empty)
        End Sub

        ''' <summary>
        ''' Costruttore con parametri, rilevamento codice riferimento da parametro senza colpo d'occhio, taciturno
        ''' </summary>
        ''' <param name="sAuthenticationCodeNEW">
        '''  Codice di identificazione infrastruttura Nduja (singola suite).
        ''' </param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal sAuthenticationCodeNEW As String)
            Me.New(sAuthenticationCodeNEW, String.Empty)
        End Sub

        ''' <summary>
        ''' Costruttore con parametri, rilevamento codice riferimento da parametro senza colpo d'occhio, taciturno
        ''' </summary>
        ''' <param name="sAuthenticationCodeNEW">
        '''  Codice di identificazione infrastruttura Nduja (singola suite).
        ''' </param>
        ''' <param name="sProductCodeFinaleNEW">
        '''  Codice di identificazione prodotto finale, es: ADRFULOP
        ''' </param>
        ''' <remarks></remarks>
        Protected Sub New(ByVal sAuthenticationCodeNEW As String, ByVal sProductCodeFinaleNEW As String)
            MyBase.New()

            Me.sAuthenticationCode = If(String.IsNullOrEmpty(sAuthenticationCodeNEW), clBaseNdujaGUI.GetDefaultAuthenticationCode(), sAuthenticationCodeNEW)

            BaseApp.Current.EventMan.Constants("Nduja.RegisterLink") = BaseApp.GetString("Nduja.RegisterLink")
            BaseApp.Current.EventMan.Constants("Nduja.StoreLink") = BaseApp.GetString("Nduja.StoreLink")

            cNduja = New clNduja()
            AddHandler cNduja.ExceptionThrown, AddressOf cNduja_ExceptionThrown

            If String.IsNullOrEmpty(sProductCodeFinaleNEW) Then
                'Per retrocompatibilita'
                cNduja.Init()
            Else
                cNduja.Init(sProductCodeFinaleNEW)
            End If
        End Sub

        ''' <summary>
        ''' Restituisce il codice di autenticazione predefinito in base al prodotto corrente
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Shared Function GetDefaultAuthenticationCode() As String
            Dim sReturn As String = String.Empty
            If BaseApp.Current.ProductInternalCode = "CEMFUL" Then
                sReturn = "<CEMFUL-AUTHENTICATION-CODE>"
            ElseIf BaseApp.Current.ProductInternalCode = "ADRFUL" Then
                sReturn = "<ADRFUL-AUTHENTICATION-CODE>"
            Else
                Try
                    Dim cGuidAttribute As System.Runtime.InteropServices.GuidAttribute = CType(System.Reflection.Assembly.GetEntryAssembly().GetCustomAttributes(GetType(System.Runtime.InteropServices.GuidAttribute), True)(0), System.Runtime.InteropServices.GuidAttribute)
                    If cGuidAttribute IsNot Nothing Then
                        sReturn = cGuidAttribute.Value
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
                    sReturn = String.Empty
                End Try
            End If
            Return sReturn
        End Function

#End Region

#Region "TasteSpicy"

        ''' <summary>
        ''' Ritorna il valore assoluto della prima riga della tabella licenze caricata
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property LicenceRow() As DataRow Implements Security.ISpicyGUI.LicenceRow
            Get
                Return Me.Nduja?.LicenseRow
            End Get
        End Property

#End Region ' TasteSpicy

#Region "Properties"

        ''' <summary>
        '''  Ritorna il codice autenticazione utilizzato dal Nduja, solitamente il codice assegnato alla relativa suite
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        '''  Rappresenta il codice d'infrastruttura unico e univoco elargito a ciascuna suite di Jallavik
        '''  (ad esempio CEMFUL = Jallavik Essenziale Monoutente Full) e adottato per l'autenticazione dei
        '''  sistemi Nduja, al fine di garantire l'isolamento tra le diverse famiglie.
        ''' </remarks>
        Friend ReadOnly Property AuthenticationCode() As String
            Get
                Return Me.sAuthenticationCode
            End Get
        End Property

        ''' <summary>
        ''' Ritorna il riferimento all'istanza Nduja utilizzata dalla classe
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Nduja() As clNduja
            Get
                Nduja = Me.cNduja
            End Get
        End Property

        ''' <summary>
        ''' Riferimento al webservice (Stub)
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Istanziato on-demand</remarks>
        Public ReadOnly Property Service() As jallavikwsdlPortTypeClient
            Get
                If Me.cServiceRef Is Nothing Then
                    Dim sEndPointConfiguration As String = Me.Configuration("EndpointAddress")
                    Dim sDefaultNewEndPointAddress As String = If(System.Environment.OSVersion.Version.Major > 5, "https://update.example/ws/service.php?wsdl", "http://update.example/ws/service.php?wsdl")
                    Dim sEffectiveEndPointAddress As String = If(String.IsNullOrEmpty(sEndPointConfiguration), sDefaultNewEndPointAddress, sEndPointConfiguration)
                    '* jallavikwsdlBinding 
                    Dim cPreviousBinding As BasicHttpBinding = New BasicHttpBinding With {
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
                        System.Net.WebRequest.DefaultWebProxy = BaseApp.Current.MyProxy.GetProxy
                    End If
                    '* * wsdl:types
                    '* * wsdl:input
                    '* * wsdl:output
                    cPreviousBinding.HostNameComparisonMode = HostNameComparisonMode.StrongWildcard
                    '** BasicHttpBinding
                    '** * Reader Quotes
                    cPreviousBinding.MaxBufferSize = Integer.MaxValue
                    cPreviousBinding.MaxReceivedMessageSize = 2147483647
                    cPreviousBinding.MaxBufferPoolSize = 524288
                    cPreviousBinding.MessageEncoding = WSMessageEncoding.Text
                    cPreviousBinding.TextEncoding = System.Text.Encoding.UTF8
                    cPreviousBinding.TransferMode = TransferMode.Buffered
                    cPreviousBinding.ReaderQuotas.MaxDepth = 32
                    cPreviousBinding.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
                    cPreviousBinding.ReaderQuotas.MaxArrayLength = 16384
                    cPreviousBinding.ReaderQuotas.MaxBytesPerRead = 4096
                    cPreviousBinding.ReaderQuotas.MaxNameTableCharCount = 16384
                    '** Security
                    If sEffectiveEndPointAddress.StartsWith("https") Then
                        cPreviousBinding.Security.Mode = BasicHttpSecurityMode.Transport
                    Else
                        cPreviousBinding.Security.Mode = BasicHttpSecurityMode.None
                    End If
                    cPreviousBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
                    cPreviousBinding.Security.Transport.Realm = String.Empty
                    cPreviousBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.UserName
                    '** * Algorithm Suite Basic256
                    cPreviousBinding.Security.Message.AlgorithmSuite = System.ServiceModel.Security.SecurityAlgorithmSuite.Default
                    '* EndPoint
                    Dim cPreviousEndpointAddress As New EndpointAddress(sEffectiveEndPointAddress)
                    '* Attach Image reference to its webservice namespace
                    Me.cServiceRef = New jallavikwsdlPortTypeClient(cPreviousBinding, cPreviousEndpointAddress)
                    ' Referer header injection (non tocca il valore eventualmente presente)
                    If (Me.cServiceRef IsNot Nothing) Then
                        'Applico all'HttpReferer la shard di succursale, altrimenti applico il localisation
                        Dim myLicenceRow As DataRow = Me.Nduja.LicenseRow
                        If myLicenceRow IsNot Nothing Then
                            Dim sKey As String = myLicenceRow.Item("CHIAVE").ToString()
                            If Not String.IsNullOrEmpty(sKey) Then
                                Dim sReferer As String = String.Format("http://{0}.{1}.{2}", sKey.ToLowerInvariant(), BaseApp.Current.ProductInternalCode.ToLowerInvariant(), BaseApp.Localisation.ToLowerInvariant())
                                Me.cServiceRef.Endpoint.Behaviors.Add(New Net.HttpRefererEndpointBehavior(sReferer))
                            End If
                        End If
                        'User Agent injection (sostituisce il valore eventualmente presente)
                        Me.cServiceRef.Endpoint.Behaviors.Add(New Net.HttpUserAgentEndpointBehavior(BaseApp.Current.DefaultUserAgent))
                    End If
                End If
                Return Me.cServiceRef
            End Get
        End Property

        ''' <summary>
        ''' Accede a una risorsa generica memorizzata in dicionary
        ''' </summary>
        ''' <param name="sKey">Chiave della coppia</param>
        ''' <value>Solitamente una stringa</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Resource(ByVal sKey As String) As Object Implements Security.ISpicyGUI.Resource
            Get
                Dim objReturn As Object = Nothing
                If Me.dicResources IsNot Nothing Then
                    If dicResources.Count > 0 Then
                        If Not Me.dicResources.TryGetValue(sKey, objReturn) Then
                            objReturn = Nothing
                        End If
                    End If
                End If
                Return objReturn
            End Get
            Set(ByVal value As Object)
                If Me.dicResources Is Nothing Then
                    Me.dicResources = New Dictionary(Of String, Object)(10)
                End If
                If Not Me.dicResources.ContainsKey(sKey) Then
                    Me.dicResources.Add(sKey, value)
                Else
                    Me.dicResources(sKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Accede a un parametro di configurazione
        ''' </summary>
        ''' <param name="sKey">Chiave della coppia</param>
        ''' <value>Stringa vuota: parametro skippato</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Configuration(ByVal sKey As String) As String Implements Security.ISpicyGUI.Configuration
            Get
                Dim sReturn As String = String.Empty
                If Me.dicConfiguration IsNot Nothing Then
                    If dicConfiguration.Count > 0 Then
                        If Not Me.dicConfiguration.TryGetValue(sKey, sReturn) Then
                            sReturn = String.Empty
                        End If
                    End If
                End If
                Return sReturn
            End Get
            Set(ByVal value As String)
                If Me.dicConfiguration Is Nothing Then
                    Me.dicConfiguration = New Dictionary(Of String, String)(10)
                End If
                If Not Me.dicConfiguration.ContainsKey(sKey) Then
                    Me.dicConfiguration.Add(sKey, value)
                Else
                    Me.dicConfiguration(sKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Indica se questa licenza e' demo
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <remarks></remarks>
        Public Property IsDemo() As Boolean Implements Security.ISpicyGUI.IsDemo
            Get
                Return Me.boDemo
            End Get
            Protected Set(ByVal value As Boolean)
                Me.boDemo = value
                If Me.boDemo Then
                    BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Aggiornamenti non disponibili per le licenze demo")
                Else
                    BaseApp.Current.AutoUpdateServiceBlockedReason = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Espone lo stato corrente dell'entitlement
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <remarks></remarks>
        <Obsolete("Proprieta' transitoria per supporto Wasabi: sarà rimossa nelle versioni future")>
        Public ReadOnly Property WasabiKeyStatus() As enWasabiKeyStatus
            Get
                Return Me.byWasabiKeyStatus
            End Get
        End Property

        ''' <summary>
        ''' Restituisce il numero di giorni della licenza corrente.
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <value>
        '''  Se maggiore di zero indica i giorni mancanti al {RENEW}, diventa l'indicatore dei giorni di aggiornamenti impiegato ad
        '''  oltranza nella formattazione del messaggio di licenza cosi' come dalla parametrizzazione corrente. <br/><br/>
        '''  Se minore o uguale a zero indica i giorni mancanti al {GRACE}, diventa l'indicatore dei giorni impiegato
        '''  ad oltranza nella formattazione del messaggio di licenza cosi' come dalla parametrizzazione corrente.<br/><br/>
        '''  In codice:
        '''  <code>MyBase.ShowAdvice(Math.Max(Me.LeftDays("{RENEW}"),Me.LeftDays("{GRACE}")))</code>
        ''' </value>
        ''' <param name="sType">Tipo della data invocata ({RENEW}, {GRACE}, {DEMO})</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property LeftDays(ByVal sType As String) As Integer Implements Security.ISpicyGUI.LeftDays
            Get
                Const CHyFalse As Integer = Integer.MinValue
                Const CHyTrue As Integer = Integer.MaxValue

                Dim fsTimeSpan As TimeSpan = Me.Nduja.LeftTimeSpan(sType, Now())

                If fsTimeSpan <= TimeSpan.Zero Then
                    Return 0 ' by convenzione: Restituisce sempre zero: "Licensa terminata"
                End If

                If fsTimeSpan = TimeSpan.MinValue Then
                    Return CHyFalse
                End If

                If fsTimeSpan = TimeSpan.MaxValue Then
                    Return CHyTrue
                End If

                Return CInt(Math.Ceiling(fsTimeSpan.TotalDays))
            End Get
        End Property

        ''' <summary>
        ''' Restituisce l'istanza della classe AutoUpdater controllata dalla classe
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AutoUpdater As AutoUpdater.Core.absAutoupdater Implements Security.ISpicyGUI.AutoUpdater
            Get
                Return Me.cAutoUpdater
            End Get
            Protected Set(value As AutoUpdater.Core.absAutoupdater)
                Me.cAutoUpdater = CType(value, AutoUpdater.clAutoUpdaterWS)
            End Set
        End Property

        ''' <summary>
        ''' Forza la visualizzazione dei messaggi Advice 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ForceAdvice As Boolean Implements Security.ISpicyGUI.ForceAdvice
            Get
                Return Me.boForceAdvice
            End Get
            Set(value As Boolean)
                Me.boForceAdvice = value
            End Set
        End Property

        ''' <summary>
        ''' Forza direttamente la visualizzazione del gestore eventi allo scattare degli eventi Nduja ed Autoupdate
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <remarks></remarks>
        Public Property ForceEventDisplay As Boolean Implements Security.ISpicyGUI.ForceEventDisplay
            Get
                Return Me.boForceEventDisplay
            End Get
            Set(value As Boolean)
                Me.boForceEventDisplay = value
            End Set
        End Property

        ''' <summary>
        ''' Descrizione estesa della licenza corrente
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property LicenceDetailedDescription As String Implements Security.ISpicyGUI.LicenceDetailedDescription
            Get
                Dim sLicenseDescription As String = String.Empty

                If Me.IsDemo = False Then
                    Dim cLicenceRow As System.Data.DataRow = Me.Nduja.LicenseRow
                    If cLicenceRow IsNot Nothing Then
                        Dim iLeftDaysRenewType As Integer = Me.LeftDays("{RENEW}")
                        Dim dtActivation As Date = CDate(cLicenceRow.Item("DATA_ATTIVAZIONE")).ToLocalTime
                        Dim dtExpire As Date = CDate(cLicenceRow.Item("DATA_SCADENZA")).ToLocalTime()

                        If iLeftDaysRenewType > 60 Then
                            sLicenseDescription += BaseApp.GetStringFormat("Questa licenza di aggiornamento consente di scaricare ed installare tutti i futuri aggiornamenti del prodotto che saranno rilasciati da Jallavik dalla data {0} alla data {1}.", dtActivation.ToShortDateString, dtExpire.ToShortDateString)
                        ElseIf iLeftDaysRenewType <= 0 Then
                            Dim iLeftDaysGraceType As Integer = Me.LeftDays("{GRACE}")
                            Dim sMoreDetail As String = String.Empty
                            If iLeftDaysGraceType <= 0 Then
                                sMoreDetail = BaseApp.GetStringFormat("{0} e non può essere rinnovata", dtExpire.ToShortDateString())
                            Else
                                Dim iRenewable As Integer = CInt(cLicenceRow("GIORNI_RINNOVABILITA"))
                                Dim dtExpireAndRenewable As Date = dtExpire.AddDays(iRenewable)
                                sMoreDetail = BaseApp.GetStringFormat("{0} ma può ancora essere rinnovata entro la data {1}", dtExpire.ToShortDateString(), dtExpireAndRenewable.ToShortDateString())
                            End If
                            sLicenseDescription += BaseApp.GetStringFormat("La licenza di aggiornamento è scaduta in data {0}. Gli aggiornamenti automatici sono stati disabilitati.", sMoreDetail)
                        Else
                            Dim sMoreDetail As String = If(iLeftDaysRenewType = 1, BaseApp.GetString("entro 1 giorno"), BaseApp.GetStringFormat("entro {0} giorni", iLeftDaysRenewType))
                            sLicenseDescription += BaseApp.GetStringFormat("Gli aggiornamenti automatici saranno disabilitati {0}.", sMoreDetail)
                        End If
                    Else
                        sLicenseDescription += BaseApp.GetStringFormat("Impossibile verificare lo stato della licenza ({0})", Me.WasabiKeyStatus)
                    End If
                Else
                    ' Caso demo
                    Dim iLeftDemoSoftDays As Integer = Me.LeftDays("{DEMO}")
                    Dim sMoreDetail As String = String.Empty
                    If iLeftDemoSoftDays >= 2 Then
                        sMoreDetail = BaseApp.GetStringFormat("entro {0} giorni", iLeftDemoSoftDays)
                    ElseIf iLeftDemoSoftDays = 1 Then
                        sMoreDetail = BaseApp.GetString("entro 1 giorno")
                    Else
                        sMoreDetail = BaseApp.GetString("Adesso").ToLowerInvariant()
                    End If
                    sLicenseDescription += BaseApp.GetStringFormat("Attivare il prodotto {0} per poter continuare ad usare il software.", sMoreDetail)
                End If

                Return sLicenseDescription
            End Get
        End Property

        ''' <summary>
        ''' Stringa composta da tutte le proprieta' della classe che sono nella sezione Attributes.
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property SystemInformationCache As String
            Get
                Try
                    If String.IsNullOrEmpty(Me.sSystemInformationCache) Then
                        Dim dicSystemInformation As Dictionary(Of String, Object) = Nothing
                        Using cImageEventDumper As New Log.EventDumper.clEventDumper
                            dicSystemInformation = CType(cImageEventDumper.GetSystemInformation(), Dictionary(Of String, Object))
                        End Using

                        '* Adding Jallavik related informations
                        If Me.dicConfiguration IsNot Nothing AndAlso Me.dicConfiguration.Count > 0 Then
                            For Each sKey As String In Me.dicConfiguration.Keys
                                Dim sNewKey As String = String.Format("BaseApp.Current.TasteSpicy.Configuration.{0}", sKey)
                                dicSystemInformation.Add(sNewKey, Me.Configuration(sKey))
                            Next
                        End If

                        Dim dicJOptions As New JSON.JSONParameters
                        Me.sSystemInformationCache = JSON.JSON.Instance.ToJSON(dicSystemInformation, dicJOptions)
                    End If
                Catch ex As Exception
                    Me.sSystemInformationCache = String.Empty
                    BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
                End Try
                SystemInformationCache = Me.sSystemInformationCache
            End Get
        End Property

        ' License advice are now decided by GUI
        ''' <summary>
        ''' Visualizza l'advice della licenza corrente
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function ShowAdvice() As Boolean Implements Security.ISpicyGUI.ShowAdvice
            Return ShowAdvice(String.Empty, True)
        End Function

#End Region ' Properties

#Region "Events"

        ''' <summary>
        ''' Elenco dei gestori degli eventi della classe
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Istanziato on-demand</remarks>
        Protected Overridable ReadOnly Property Events() As ComponentModel.EventHandlerList
            Get
                If Me.cEvents Is Nothing Then
                    Me.cEvents = New ComponentModel.EventHandlerList()
                End If
                Return Me.cEvents
            End Get
        End Property

        ''' <summary>
        ''' Lanciato in una attivazione da mailbox con successo
        ''' </summary>
        ''' <remarks></remarks>
        Public Custom Event NdujaActivationCompleted As EventHandler(Of System.EventArgs) Implements Security.ISpicyGUI.NdujaActivationCompleted
            AddHandler(ByVal value As EventHandler(Of System.EventArgs))
                Dim hCurrent As EventHandler(Of System.EventArgs) = CType(Events("NdujaActivationCompleted"), EventHandler(Of System.EventArgs))
                If hCurrent Is Nothing Then
                    Events.AddHandler("NdujaActivationCompleted", value)
                    Return
                End If
                Events("NdujaActivationCompleted") = CType([Delegate].Combine(hCurrent, value), EventHandler(Of System.EventArgs))
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
                Dim hCurrent As EventHandler(Of System.EventArgs) = CType(Events("NdujaActivationCompleted"), EventHandler(Of System.EventArgs))
                If hCurrent Is Nothing Then
                    Events.RemoveHandler("NdujaActivationCompleted", value)
                    Return
                End If
                Events("NdujaActivationCompleted") = CType([Delegate].Remove(hCurrent, value), EventHandler(Of System.EventArgs))
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
                Dim hCurrent As EventHandler(Of System.EventArgs) = CType(Events("NdujaActivationCompleted"), EventHandler(Of System.EventArgs))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Protected Overridable Sub OnNdujaActivationCompleted()
            If cEvents IsNot Nothing AndAlso Events("NdujaActivationCompleted") IsNot Nothing Then
                RaiseEvent NdujaActivationCompleted(Me, System.EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Lanciato alla conclusione della verifica di una chiave sul servizio online
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <remarks>In fase di redesing attualmente non ancora affidabile</remarks>
        Public Custom Event CheckOnlineNdujaKeyStatusCompleted As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) Implements Security.ISpicyGUI.CheckOnlineNdujaKeyStatusCompleted
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                Dim hCurrent As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If hCurrent Is Nothing Then
                    Events.AddHandler("CheckOnlineNdujaKeyStatusCompleted", value)
                    Return
                End If
                Events("CheckOnlineNdujaKeyStatusCompleted") = CType([Delegate].Combine(hCurrent, value), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                Dim hCurrent As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If hCurrent Is Nothing Then
                    Events.RemoveHandler("CheckOnlineNdujaKeyStatusCompleted", value)
                    Return
                End If
                Events("CheckOnlineNdujaKeyStatusCompleted") = CType([Delegate].Remove(hCurrent, value), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of enNdujaKeyStatus))
                Dim hCurrent As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) = CType(Events("CheckOnlineNdujaKeyStatusCompleted"), EventHandler(Of EventArgs(Of enNdujaKeyStatus)))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Protected Sub OnCheckOnlineNdujaKeyStatusCompleted(ByVal byStatus As enNdujaKeyStatus)
            If cEvents IsNot Nothing AndAlso Events("CheckOnlineNdujaKeyStatusCompleted") IsNot Nothing Then
                RaiseEvent CheckOnlineNdujaKeyStatusCompleted(Me, New EventArgs(Of enNdujaKeyStatus)(byStatus))
            End If
        End Sub

        ''' <summary>
        ''' Notifica UI dell'operazione attualmente in corso 
        ''' </summary>
        ''' <remarks>
        '''  Descrizione dell'azione corrente o stringa vuota in caso di completamento dell'azione
        '''  (per instanziare lo spinner in moda da evidenziare il completamento dell'operazione).
        '''  Chiamata tramite delegato AH#WCF
        ''' </remarks>
        Public Custom Event OperationChanged As EventHandler(Of EventArgs(Of String))
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
                Dim hCurrent As EventHandler(Of EventArgs(Of String)) = CType(Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If hCurrent Is Nothing Then
                    Events.AddHandler("OperationChanged", value)
                    Return
                End If
                Events("OperationChanged") = CType([Delegate].Combine(hCurrent, value), EventHandler(Of EventArgs(Of String)))
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
                Dim hCurrent As EventHandler(Of EventArgs(Of String)) = CType(Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If hCurrent Is Nothing Then
                    Events.RemoveHandler("OperationChanged", value)
                    Return
                End If
                Events("OperationChanged") = CType([Delegate].Remove(hCurrent, value), EventHandler(Of EventArgs(Of String)))
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of String))
                Dim hCurrent As EventHandler(Of EventArgs(Of String)) = CType(Events("OperationChanged"), EventHandler(Of EventArgs(Of String)))
                If hCurrent IsNot Nothing Then
                    hCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        Protected Overridable Sub OnOperationChanged(ByVal sNewOperation As String)
            If cEvents IsNot Nothing AndAlso Events("OperationChanged") IsNot Nothing Then
                RaiseEvent OperationChanged(Me, New EventArgs(Of String)(sNewOperation))
            End If
        End Sub

#End Region ' Events

#Region "SelfDiagnose"

        ''' <summary>
        ''' Verifica e ritorna lo stato delle licenze, sia in locale che in nei valori espressi da configurazione.
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <returns>Falso se desidera uscire</returns>
        ''' <remarks></remarks>
        Public Overridable Function CheckActivation() As Boolean Implements Security.ISpicyGUI.CheckActivation
            Dim boReturn As Boolean = False
            Try
                '** Controlla prima la presenza di una licenza valida sul computer
                Select Case Me.Nduja.ActivationCheck()
                    Case Is < enNdujaKeyStatus.GUIBase
                        boReturn = True
                    Case enNdujaKeyStatus.Revoked
                        ' Lancia il gestore degli eventi al licenziato
                        BaseApp.Current.EventMan.Display()
                    Case enNdujaKeyStatus.RevokedAndExit
                        ' Chiudere applicazione senza mostrare il gestore degli eventi
                        ' (in questo contesto rimandiamo un popup di shut down)
                        BaseApp.Current.EventMan.Display()
                        Return False
                    Case Is > enNdujaKeyStatus.Revoked
                        '** Controlla la presenza di una licenza demo o di eventuali chiavi sorgente nel registro
                        Dim sOldKey As String = String.Empty
                        Me.byWasabiKeyStatus = Me.Nduja.WasabiActivationCheck(sOldKey)
                        If Not String.IsNullOrEmpty(sOldKey) Then
                            ' Vuol dire che posso attivare usando un eseguibile sarcofago
                            Me.Configuration("OldWasabiKey") = sOldKey
                        End If
                        '** Attivazione chiave di entitlement riuscita , Avvisi, eventi e mostra advice
                        If Me.WasabiKeyStatus < enWasabiKeyStatus.GUIBase Then
                            boReturn = Me.ShowAdvice
                            If boReturn Then
                                BaseApp.Current.AutoUpdateServiceBlockedReason = If(Me.WasabiKeyStatus = enWasabiKeyStatus.OKServer, BaseApp.GetString("Servizio di aggiornamento non attivo"), BaseApp.GetString("Attivare il prodotto per abilitare gli aggiornamenti"))
                            End If
                        End If
                        '** Caso demo, solo invocazione swamid
                        If (Me.WasabiKeyStatus = enWasabiKeyStatus.OKDemo _
                            Or Me.WasabiKeyStatus = enWasabiKeyStatus.NotFound _
                            Or Me.WasabiKeyStatus = enWasabiKeyStatus.Exception _
                            Or Me.WasabiKeyStatus = enWasabiKeyStatus.Unknown) AndAlso _
                            Me.Nduja.DecodeDemoStartTimeStamp(Me.Configuration("DemoStartTimeStamp")) Then
                            ' Impostazione demo e mostra advice per i rimanenti giorni demo
                            Me.IsDemo = True
                            boReturn = Me.ShowAdvice
                            If boReturn Then
                                boReturn = Me.LeftDays("{DEMO}") > 0
                            End If
                        End If
                End Select
                If Not boReturn Then
                    boReturn = Me.ActivationWizard
                End If
            Catch ex As System.Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Verifica e ritorna lo stato delle licenze e prepara l'AutoUpdateManager
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <returns>
        '''  Falso in caso la classe non sia riuscita a restituire una risposta al modulo principale
        '''  Vero in caso abbia effettuato la chiamata in rete ottenendo, positivamente o negativamente, risposta dal server.
        ''' </returns>
        ''' <remarks></remarks>
        Public Overridable Function CheckUpdates() As Boolean Implements Security.ISpicyGUI.CheckUpdates
            Dim boReturn As Boolean = False
            Try
                If Not String.IsNullOrEmpty(Me.Configuration("AutoUpdateServiceBlockedReason").Trim) AndAlso String.IsNullOrEmpty(BaseApp.Current.AutoUpdateServiceBlockedReason) Then
                    ' Trasferimento del riferimento di blocco in cache dell'automatismo
                    BaseApp.Current.AutoUpdateServiceBlockedReason = Me.Configuration("AutoUpdateServiceBlockedReason").Trim
                End If
                ' Probing per l'efficienza networking e superamento licenza demo
                If Me.AutoUpdater Is Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then
                    Me.AutoUpdater = New AutoUpdater.clAutoUpdaterWS(Me)
                End If
                ' Check on line della chiave Nduja
                Dim myLicenceRow As DataRow = Me.Nduja.LicenseRow
                If myLicenceRow IsNot Nothing Then
                    Dim sKey As String = myLicenceRow.Item("CHIAVE").ToString()
                    AddHandler Me.Service.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                    Me.Service.GET_STATUS_001Async(Me.AuthenticationCode, sKey, Me.Nduja.ProductCode)
                    boReturn = True
                Else
                    'Gestione assente del file nduja o mancanza licenze
                    BaseApp.Current.EventMan.Generate(88116, BaseApp.GetString("Non è stato possibile caricare le informazioni di licenza."))
                End If
            Catch ex As System.Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Visualizza l'advice e verifica se lo stato della licenza richiede di calmierare gli aggiornamenti automatici
        ''' </summary>
        ''' <status></status>
        ''' <returns>vero se puo' procedere, Falso se bloccare l'avanzamento</returns>
        ''' <remarks></remarks>
        Public Overridable Function CheckStatus() As Boolean
            Return Me.CheckStatus(String.Empty)
        End Function

        ''' <summary>
        ''' Visualizza l'advice e verifica se lo stato della licenza richiede di calmierare gli aggiornamenti automatici
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <param name="sStatus"></param>
        ''' <returns>vero se puo' procedere, Falso se bloccare l'avanzamento</returns>
        ''' <remarks>Invocato in callback dentro il thread WCF AsyncPendingCall</remarks>
        Public Overridable Function CheckStatus(ByVal sStatus As String) As Boolean Implements Security.ISpicyGUI.CheckStatus
            Dim boReturn As Boolean = False

            ' Recupera lo stato precedentemente salvato
            Dim sPrevious As String = If(Me.Nduja.LicenseRow.IsNull("ULTIMO_GET_STATUS_001"), String.Empty, Me.Nduja.LicenseRow.Item("ULTIMO_GET_STATUS_001").ToString())

            ' Se sStatus e' valorizzato , usare quello come stato corrente
            Dim sCurrent As String = If(String.IsNullOrEmpty(sStatus), sPrevious, sStatus)

            Select Case Me.GetWebServiceError(sCurrent)
                Case 0
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)
                    '' Attualmente i prodotti free chiedono le email ogni 10 avvii, pertanto lo stato OK non viene confrontato col precedente
                    '' Di conseguenza eseguo solo gli advice e non lo cambio stato
                    If sStatus = """OK""" Then
                        boReturn = Me.ShowAdvice()
                    Else
                        boReturn = True
                    End If
                Case 88100
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                    ' Licenza scaduta: evidenzio il gestore di eventi
                    If Me.ForceEventDisplay Then ' boForceEventDisplay
                        BaseApp.Current.EventMan.Display()
                    End If

                    boReturn = Me.ShowAdvice()
                Case 88117
                    ' Stato licenza cambiato, aggiornare lo stato su file solo in caso sia differente
                    If sCurrent <> sPrevious Then
                        Me.Nduja.LicenseRow.Item("ULTIMO_GET_STATUS_001") = sCurrent
                        Me.Nduja.SaveFiles()
                    End If
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.RevokedAndExit)
                    BaseApp.Current.EventMan.Display()
                    BaseApp.Current.Exit(False)
                    Return False
                Case 88164
                    If Not String.IsNullOrEmpty(sStatus) Then
                        Me.proStartUpdateNduja()
                    End If
                    sCurrent = """OK"""
                    boReturn = True
                Case Else
                    If sStatus.StartsWith("""OK") Then
                        OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)
                        boReturn = Me.ShowAdvice()
                    Else
                        OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Revoked)
                        BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                        If Me.ForceEventDisplay Then
                            BaseApp.Current.EventMan.Display()
                        End If
                        boReturn = True
                    End If
            End Select

            ' Stato licenza cambiato, aggiornare lo stato su file solo in caso sia differente
            If sCurrent <> sPrevious Then
                Me.Nduja.LicenseRow.Item("ULTIMO_GET_STATUS_001") = sCurrent
                Me.Nduja.SaveFiles()
            End If

            Return boReturn
        End Function

#End Region

#Region "Resources"

        ''' <summary>
        ''' Effettua un ipotetico parsing della stringa di ritorno verificandone la validità e ritornando sia solo il codice in caso
        ''' di pongo vuoto o risposta costituita dal solo codice OK
        ''' </summary>
        ''' <param name="sReturnString"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetWebServiceError(ByVal sReturnString As String) As Integer
            Dim iReturn As Integer = 0
            Try
                iReturn = CInt(Me.Nduja.WebServiceErrorCode(sReturnString))
                If iReturn > 0 Then
                    ' Disparo l'evento solo se il numero non e' nullo, perche' skipperei la trasmissione del precedente
                    Dim Recipients As String = Me.Nduja.WebServiceErrorMessage(sReturnString)
                    If Not String.IsNullOrEmpty(Recipients) Then
                        BaseApp.Current.EventMan.Generate(iReturn, Recipients)
                    Else
                        BaseApp.Current.EventMan.Generate(iReturn)
                    End If
                End If
            Catch ex As System.Exception
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            End Try

            Return iReturn
        End Function

#End Region ' Resources

#Region "Methods"

#Region "Async Methods"

        ''' <summary>
        ''' Termina in maniera sicura le chiamate asincrone ed uccide il WCF proxy
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function IgnoreAndKillService() As Boolean Implements Security.ISpicyGUI.IgnoreAndKillService
            Dim boReturn As Boolean = True
            Try
                If Me.cServiceRef IsNot Nothing Then
                    ' Disconnessione dei metodi implementati
                    RemoveHandler Me.cServiceRef.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
                    RemoveHandler Me.cServiceRef.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
                    RemoveHandler Me.cServiceRef.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
                    RemoveHandler Me.cServiceRef.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
                    RemoveHandler Me.cServiceRef.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed

                    ' Rimozione del reference per scatenare un IDisposable di fine vita
                    Me.cServiceRef = Nothing
                End If
            Catch ex As Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Procedi con il completamento della verifica dell'account associato alla mailbox
        ''' </summary>
        ''' <status>Unknown</status>
        ''' <param name="sUserName"></param>
        ''' <param name="sPassword"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function proStartGetLicenseList(ByVal sUserName As String, ByVal sPassword As String) As Boolean
            Dim boReturn As Boolean = True
            Try
                Me.OnOperationChanged(BaseApp.GetString("GET_LICENSE_LIST_001"))
                AddHandler Me.Service.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
                Me.Service.GET_LICENSE_LIST_002Async(Me.AuthenticationCode, sUserName, sPassword, Me.Nduja.ProductCode, Me.SystemInformationCache)
            Catch ex As System.Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Procedi con la revoca della licenza, successivamente al completamento procede con il Download automatico del rotolo
        ''' </summary>
        ''' <status>Unknown</status>
        ''' <param name="sLicenceKey">Licenza Nduja su cui effettuare la revoca</param>
        ''' <param name="sAccessCode">Codice di accesso al rotolo in questione</param>
        ''' <param name="sOldComputerName">Nome del computer precedentemente attivato</param>
        ''' <returns>
        '''  Vero se non ha riscontrato eccezioni in locale
        '''  In caso di reinstallazione fallita solleva un evento al posto del valore di ritorno
        ''' </returns>
        ''' <remarks></remarks>
        Protected Overridable Function proStartRevokeLicense(ByVal sLicenceKey As String, ByVal sAccessCode As String, ByVal sOldComputerName As String) As Boolean
            Dim boReturn As Boolean = True
            Try
                If String.IsNullOrEmpty(sOldComputerName) Then sOldComputerName = BaseApp.GetString("(senzanome)")
                Me.Configuration("CODICEACCESSO") = sAccessCode
                Me.OnOperationChanged(BaseApp.GetString("REVOKE_LICENSE_001"))
                AddHandler Me.Service.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
                Me.Service.REVOKE_LICENSE_001Async(Me.AuthenticationCode, sLicenceKey, BaseApp.GetStringFormat("Reinstallazione del prodotto dal computer {0} al computer {1} effettuata in data {2}", sOldComputerName, My.Computer.Name, Now.ToShortDateString), "COPY")
            Catch ex As System.Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Effettua il download di un file Nduja ed inizializza l'istanza di Nduja
        ''' </summary>
        ''' <param name="sAccessCode">Descrittore binario del rotolo ad attivare</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function proStartDownloadNduja(ByVal sAccessCode As String) As Boolean
            Dim boReturn As Boolean = True
            Try
                Me.OnOperationChanged(BaseApp.GetString("DOWNLOAD_NDUJA_001"))
                AddHandler Me.Service.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
                ' Workaround a defaults scritti maiuscoli in caso di attivazione manuale, stringa contenente,
                ' oltre alla licenza e al seriale hardware, le info di windows 
                ' (Indipendentemente dal fatto che lo invia o non lo invia solo la licenza su forbase)
                Me.Service.DOWNLOAD_NDUJA_001Async(Me.AuthenticationCode, sAccessCode.ToLowerInvariant, Me.SystemInformationCache)
            Catch ex As System.Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Effettua l'aggiornamento remoto di un file Nduja ed inizializza l'istanza di Nduja
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        '''  Supporta solo licenza ATTIVATA.
        '''  Utilizzare proStartDownloadNduja per DEMO e REGISTERED
        ''' </remarks>
        Protected Overridable Function proStartUpdateNduja() As Boolean
            Dim boReturn As Boolean = False
            Dim sKey As String = String.Empty
            Try
                sKey = Me.Nduja.LicenseRow.Item("CHIAVE").ToString()
                boReturn = True
            Catch ex As System.Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
            Finally
                If boReturn Then
                    AddHandler Me.Service.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
                    Me.Service.UPDATE_NDUJA_001Async(Me.AuthenticationCode, sKey)
                End If
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Causa problemi con vs.net2010, viene passato null come sender al posto di radiologia. Verificare in fase di porting 2013
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Sub frmReg_StartCheckNdujaCredentials(ByVal sender As Object, ByVal e As Global.Jallavik.Framework.Nduja.Core.Events.StartCheckNdujaCredentialsCancelEventArgs)
            Dim boReturn As Boolean = False
            If Me.Nduja.TestFiles Then
                boReturn = Me.proStartGetLicenseList(e.UserName, e.Password)
            End If
            e.Cancel = Not boReturn
        End Sub

        ''' <summary>
        ''' Procedi con l'abort delle chiamate asincrone pendenti al webservice
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Sub frmReg_AbortAsyncOperation(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs)
            e.Cancel = Not Me.IgnoreAndKillService
        End Sub

#End Region ' Async Methods

#Region "GUI"

        ''' <summary>
        ''' Mostra il wizard di attivazione del software e restituisce l'esito
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <returns>
        '''  Vero se e' tutto ok e si vuole continuare
        '''  Falso se ci sono eventi gravi o non si vuole continuare.
        ''' </returns>
        ''' <remarks></remarks>
        Public MustOverride Function ActivationWizard() As Boolean Implements Security.ISpicyGUI.ActivationWizard

        ''' <summary>
        ''' Esibisce il wizard di scelta della licenza da attivare per L'utente corrente
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <param name="dsLicence">WS OK Licence Dataset</param>
        ''' <returns>
        ''' Vero per continuare a lavorare con l'ultima licenza usata.
        ''' Falso in caso creda che non ci siano licenze installate per il corrente utente.
        ''' </returns>
        ''' <remarks></remarks>
        Public MustOverride Function ChooseLicense(ByVal dsLicence As System.Data.DataSet) As Boolean

        ''' <summary>
        ''' Visualizza un advice (normale o evento critico)
        ''' </summary>
        ''' <status>Preliminary</status>
        ''' <param name="sCustomInformationMessage">Se impostato utilizzare il messaggio proprio piuttosto che il default</param>
        ''' <param name="boIsModal"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public MustOverride Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean Implements Security.ISpicyGUI.ShowAdvice

#End Region ' GUI

#End Region ' Methods

#Region "EventHandlers"

        Private Sub cNduja_ExceptionThrown(ByVal sender As clNduja, ByVal e As ExceptionThrownEventArgs)
            Try
                Me.OnOperationChanged("EX: " & e.Exception.Message)
                If BaseApp.Current.EventMan.Generate(88199, e.Exception) Then
                    BaseApp.Current.EventMan.Display()
                End If
                Me.OnOperationChanged(String.Empty)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Error, ex)
            End Try
        End Sub

#Region "Service Callbacks"

        Private Shadows Sub cService_GET_LICENSE_LIST_Completed(ByVal sender As Object, ByVal e As GET_LICENSE_LIST_002CompletedEventArgs)
            Dim prx As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If prx IsNot Nothing Then
                RemoveHandler prx.GET_LICENSE_LIST_002Completed, AddressOf cService_GET_LICENSE_LIST_Completed
            End If
            If e.Error IsNot Nothing Then
                Me.Nduja.LastException = e.Error
            Else
                Dim sResult As String = e.Result
                If sResult = "[]" Or String.IsNullOrEmpty(sResult) Then
                    sResult = """NOLICENSE"""
                End If
                If Me.GetWebServiceError(sResult) = 0 Then
                    Dim dsLicence As DataSet = Me.Nduja.ParseLicenseList(sResult)
                    If Not Me.ChooseLicense(dsLicence) Then
                        Me.OnOperationChanged(String.Empty)
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    Me.OnOperationChanged(String.Empty)
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        Private Shadows Sub cService_DOWNLOAD_NDUJA_Completed(ByVal sender As Object, ByVal e As DOWNLOAD_NDUJA_001CompletedEventArgs)
            Dim prx As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If prx IsNot Nothing Then
                RemoveHandler prx.DOWNLOAD_NDUJA_001Completed, AddressOf cService_DOWNLOAD_NDUJA_Completed
            End If
            If e.Error IsNot Nothing Then
                Me.Nduja.LastException = e.Error
            Else
                Dim sResult As String = e.Result
                Dim boActivated As Boolean = False
                If Me.GetWebServiceError(sResult) = 0 Then
                    boActivated = Me.Nduja.Activate(sResult)
                End If
                If Not boActivated Then
                    'Codice d'Accesso non valido: resetta la gui
                    Me.OnOperationChanged(String.Empty)
                    BaseApp.Current.EventMan.Display()
                Else
                    Me.IsDemo = False                       ' Impostazione GUI 
                    Me.byWasabiKeyStatus = enWasabiKeyStatus.NotFound       ' Forzo l'ultima verifica ad uno stato nullo (K.O. Senza interrogazione Server)
                    BaseApp.Current.EventMan.Display()      ' Svuotamento eventuali licenze precedenti presenti nella fase di iPostilla 
                    Me.OnNdujaActivationCompleted() ' Segnale UI
                End If
            End If
        End Sub

        ''' <summary>
        ''' Verifica la risposta dal webservice, effettua il check di eventuali messaggi di errore
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub cService_GET_STATUS_Completed(ByVal sender As Object, ByVal e As GET_STATUS_001CompletedEventArgs)
            Dim prx As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If prx IsNot Nothing Then
                RemoveHandler prx.GET_STATUS_001Completed, AddressOf cService_GET_STATUS_Completed
            End If
            If e.Error Is Nothing Then ' 9.4.0.460
                Me.CheckStatus(e.Result)
            Else
                '' Non setta eventi, potrebbe non essere connesso a internet, nessun problema
                '' Inoltre, non mostra anche il messaggio nella finestra degli eventi, 
                '' perchè la connessione internet poteva anche non essere richiesta.
                BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza") ' 11.1.0.681
                If Me.ForceEventDisplay Then
                    Me.Nduja.LastException = e.Error
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sitema il contenuto dizionario migliorando la consistenza cache con il contenuto su file
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub cService_REVOKE_LICENSE_Completed(ByVal sender As Object, ByVal e As REVOKE_LICENSE_001CompletedEventArgs)
            Dim prx As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If prx IsNot Nothing Then
                RemoveHandler prx.REVOKE_LICENSE_001Completed, AddressOf cService_REVOKE_LICENSE_Completed
            End If
            If e.Error IsNot Nothing Then
                Me.Nduja.LastException = e.Error
            Else
                Dim sAccessCode As String = Me.Configuration("CODICEACCESSO")
                If Not String.IsNullOrEmpty(sAccessCode) Then
                    Dim sResult As String = e.Result
                    Dim boSuccess As Boolean = False
                    If Me.GetWebServiceError(sResult) = 0 Then
                        boSuccess = Me.proStartDownloadNduja(sAccessCode)
                    End If
                    If Not boSuccess Then
                        Me.OnOperationChanged(String.Empty)
                        BaseApp.Current.EventMan.Display()
                    End If
                    Me.Configuration("CODICEACCESSO") = String.Empty
                End If
            End If
        End Sub

        Private Sub cService_UPDATE_NDUJA_Completed(ByVal sender As Object, ByVal e As UPDATE_NDUJA_001CompletedEventArgs)
            Dim prx As jallavikwsdlPortTypeClient = TryCast(sender, jallavikwsdlPortTypeClient)
            If prx IsNot Nothing Then
                RemoveHandler prx.UPDATE_NDUJA_001Completed, AddressOf cService_UPDATE_NDUJA_Completed
            End If
            If e.Error Is Nothing Then
                Dim sResult As String = e.Result
                Dim boUpdated As Boolean = False
                If Me.GetWebServiceError(sResult) = 0 Then
                    boUpdated = Me.Nduja.Activate(sResult)
                End If
                If Not boUpdated Then
                    ' Non e' riuscito ad aggiornare la licenza
                    OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                    BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                    If Me.ForceEventDisplay Then
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    Me.ShowAdvice(BaseApp.GetString("Grazie per aver rinnovato la licenza di aggiornamento!"), False)
                    Me.CheckUpdates()
                End If
            Else
                ' Non e' riuscito ad aggiornare la licenza
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Expired)
                BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Impossibile verificare lo stato della licenza")
                If Me.ForceEventDisplay Then
                    Me.Nduja.LastException = e.Error
                End If
            End If

        End Sub

#End Region ' Service Callbacks

#End Region ' EventHandlers

    End Class

End Namespace
