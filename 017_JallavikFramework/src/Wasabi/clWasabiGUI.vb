' Wraps a clWasabi licence object with the dialogs and stored settings needed at startup.
' CheckActivation loads a server or local key, creates a key when none fits, checks it, shows
' expiry notices through ShowAdvice and falls back to ActivationWizard. The wizard's form calls
' back into frmReg_CheckWasabiCode to register or extend a code and save the key file. The
' last-notice date in My.Settings is shared: ShowAdvice uses it to limit how often the notice
' appears, and ActivationWizard overwrites it. Callers fill string-keyed resource and
' configuration dictionaries; CheckUpdates reads connection settings from the configuration to
' build the auto-updater once, and a custom event lets subscribers refuse registration of a new
' product code.
Imports System.ComponentModel
Imports Jallavik.Framework.Wasabi.Utility
Imports Jallavik.Framework.Wasabi.Utility.EseguiAvviso
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Extensions
Imports System.Windows.Forms
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.Security
Imports System.Configuration
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Reports

Namespace Jallavik.Framework.Wasabi
Public Class clWasabiGUI
    Implements ISpicyGUI
    ''' <summary>
    ''' Created by ActivationWizard and read by frmReg_CheckWasabiCode while the dialog is open; the
    ''' handler uses this field, not the event sender, to read the entered code.
    ''' </summary>
    Private frmReg As frmRegistra = Nothing
    ''' <summary>
    ''' Assigned in the constructor; nearly every member dereferences it without a null check, so
    ''' the constructor must have completed.
    ''' </summary>
    Private cWasabi As clWasabi = Nothing
    ''' <summary>
    ''' When empty, CodiceProdotto falls back to the current product code held by cWasabi.
    ''' </summary>
    Private sCodiceProdotto As String = String.Empty
    Private dicResources As Dictionary(Of String, Object)
    Private dicConfiguration As Dictionary(Of String, String)
    Private cAutoUpdater As clAutoUpdater
    ''' <summary>
    ''' When True, ShowAdvice skips the day-based limiting below, so the notice is shown on every
    ''' call.
    ''' </summary>
    Private boForceAdvice As Boolean = False

    Public ReadOnly Property LicenceRow As DataRow Implements ISpicyGUI.LicenceRow
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Wasabi() As clWasabi
        Get
            Return Me.cWasabi
        End Get
    End Property
    Public Property CodiceProdotto() As String
        Get
            ' Example: if no code was ever set and CPAttuale is Nothing, the result is an empty
            ' string rather than Nothing.
            If String.IsNullOrEmpty(Me.sCodiceProdotto) Then
                Return If(Me.Wasabi.CPAttuale IsNot Nothing, Me.Wasabi.CPAttuale.ToString, String.Empty)
            Else
                Return Me.sCodiceProdotto
            End If
        End Get
        Set(value As String)
            Me.sCodiceProdotto = value
        End Set
    End Property

    Public Property Resource(ByVal sKey As String) As Object Implements ISpicyGUI.Resource
        Get
            Dim oResource As Object = Nothing
            ' A missing key and a dictionary that was never written to both give Nothing; reading
            ' never throws for an unknown key.
            If Me.dicResources IsNot Nothing AndAlso Me.dicResources.Count > 0 Then
                If Not Me.dicResources.TryGetValue(sKey, oResource) Then
                    oResource = Nothing
                End If
            End If
            Return oResource
        End Get
        Set(value As Object)
            ' The dictionary is created on first write; writing an existing key replaces its value
            ' instead of throwing as Add would.
            If Me.dicResources Is Nothing Then Me.dicResources = New Dictionary(Of String, Object)(10)
            If Me.dicResources.ContainsKey(sKey) Then
                Me.dicResources(sKey) = value
            Else
                'aggiungo la chiave
                Me.dicResources.Add(sKey, value)
            End If
        End Set
    End Property

    Public Property Configuration(ByVal sKey As String) As String Implements ISpicyGUI.Configuration
        Get
            Dim oValue As String = String.Empty
            ' Missing keys give an empty string, never Nothing, which lets CheckUpdates call Trim
            ' on the result directly.
            If Me.dicConfiguration IsNot Nothing AndAlso Me.dicConfiguration.Count > 0 Then
                If Not Me.dicConfiguration.TryGetValue(sKey, oValue) Then
                    oValue = String.Empty
                End If
            End If
            Return oValue
        End Get
        Set(value As String)
            If Me.dicConfiguration Is Nothing Then Me.dicConfiguration = New Dictionary(Of String, String)(10)
            If Me.dicConfiguration.ContainsKey(sKey) Then
                Me.dicConfiguration(sKey) = value
            Else
                Me.dicConfiguration.Add(sKey, value)
            End If
        End Set
    End Property

    Public ReadOnly Property IsDemo As Boolean Implements ISpicyGUI.IsDemo
        Get
            Return cWasabi.WADemo
        End Get
    End Property

    ''' <summary>
    ''' The sType argument is ignored; every type returns the same remaining-day count from cWasabi.
    ''' </summary>
    Public ReadOnly Property LeftDays(sType As String) As Integer Implements ISpicyGUI.LeftDays
        Get
            Return Me.cWasabi.GiorniRestanti
        End Get
    End Property

    Public ReadOnly Property AutoUpdater As absAutoupdater Implements ISpicyGUI.AutoUpdater
        Get
            Return cAutoUpdater
        End Get
    End Property

    Public Property ForceAdvice As Boolean Implements ISpicyGUI.ForceAdvice
        Get
            Return Me.boForceAdvice
        End Get
        Set(value As Boolean)
            Me.boForceAdvice = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False when the caller should treat the licence as not usable: the user pressed OK on
    ''' the notice, or a demo has no days left. Returns True otherwise, including when the notice is
    ''' skipped or an exception occurs.
    ''' </summary>
    Public Overridable Function ShowAdvice() As Boolean Implements ISpicyGUI.ShowAdvice
        Dim boRet As Boolean = True

        Try
            Dim boDemo As Boolean = cWasabi.WADemo
            ' Although named like a Long, this holds the remaining days as a Double and is
            ' compared against the day thresholds below.
            Dim lngGiorni As Double = cWasabi.GiorniRestanti
            Dim ddResult As DialogResult = DialogResult.None

            If boDemo Then
                'selezione se riproporre sempre il messaggio di scadenza
                'quando ci sono meno di 31 giorni
                Dim boVisualizza As Boolean = True
                ' Demo thresholds: more than 31 days left shows nothing, 1 day or fewer always
                ' shows, and in between the notice appears at most once every 7 days.
                If Not ForceAdvice Then 'solo in avvio la mostro una settimana prima
                    If lngGiorni > 31 Then
                        boVisualizza = False
                    ElseIf lngGiorni > 1 Then
                        Dim dtmNow = Now
                        Dim dtmaVisualizzata = My.Settings.WasabiDataAvviso
                        ' Example: 20 days left and the last notice 3 days ago gives 3, below 7,
                        ' so nothing shows; 8 days ago shows it and stores today. Math.Abs makes a
                        ' stored date in the future count by its distance as well.
                        boVisualizza = Math.Abs(DateDiff(DateInterval.Day,
                                                         dtmNow,
                                                         dtmaVisualizzata)) >= 7
                        If boVisualizza Then
                            'Aggiornamento data 
                            My.Settings.WasabiDataAvviso = dtmNow
                            My.Settings.Save()
                        End If
                    End If
                End If

                If boVisualizza Then
                    Dim frmRegAv As New frmRegistraAvviso
                    ' Uses whatever image was stored under "logo256" through Resource, or Nothing
                    ' if no caller set it.
                    frmRegAv.labLogo.Image = Me.Resource("logo256")
                    frmRegAv.Giorni = lngGiorni
                    ddResult = frmRegAv.ShowDialog
                End If

                ' Example: a demo with 0 days left returns False whether or not the dialog was
                ' shown or accepted; with days remaining, only an OK result returns False.
                If lngGiorni > 0 Then
                    If ddResult = DialogResult.OK Then
                        Return False
                    End If
                Else
                    Return False
                End If

            Else
                'selezione se riproporre sempre il messaggio di scadenza
                'quando ci sono meno di 61 giorni
                Dim boVisualizza As Boolean = True
                ' Non-demo thresholds: more than 61 days shows nothing; otherwise the notice
                ' appears at most every 15 days, with no lower bound, so expired licences follow
                ' the same 15-day limit.
                If Not ForceAdvice Then
                    If lngGiorni > 61 Then
                        boVisualizza = False
                    Else
                        Dim dtmNow = Now
                        Dim dtmaVisualizzata = My.Settings.WasabiDataAvviso
                        boVisualizza = Math.Abs(DateDiff(DateInterval.Day,
                                                         dtmNow,
                                                         dtmaVisualizzata)) >= 15
                        If boVisualizza Then
                            'Aggiornamento data 
                            My.Settings.WasabiDataAvviso = dtmNow
                            My.Settings.Save()
                        End If
                    End If
                End If

                If boVisualizza Then
                    Dim frmRegAv As New frmRegistraAvviso()
                    frmRegAv.labLogo.Image = Nothing
                    frmRegAv.Giorni = lngGiorni
                    ddResult = frmRegAv.ShowDialog
                End If

                ' If the dialog was not shown, ddResult is still None, so the method returns True.
                If ddResult = DialogResult.OK Then
                    Return False
                Else
                    Return True
                End If

            End If

        Catch ex As Exception
            ' Any failure while reading the licence or showing the form counts as permission to
            ' continue.
            boRet = True
        End Try

        Return boRet


    End Function

    ''' <summary>
    ''' Prefills the registration form from the current key and the product code, then returns True
    ''' only when the form closes with OK.
    ''' </summary>
    Public Overridable Function ActivationWizard() As Boolean Implements ISpicyGUI.ActivationWizard
        Dim boRet As Boolean = False

        Try
            frmReg = New frmRegistra
            ' Code checking happens in frmReg_CheckWasabiCode, which clears e.Cancel only when a
            ' code is accepted.
            AddHandler frmReg.CheckWasabiCode, AddressOf frmReg_CheckWasabiCode
            frmReg.Nominativo = cWasabi.WANominativo
            frmReg.RagioneSociale = cWasabi.WARagioneSociale
            frmReg.CodiceProdotto = Me.CodiceProdotto
            frmReg.CodiceAccesso = cWasabi.WACodiceAccesso
            If frmReg.ShowDialog = DialogResult.OK Then
                boRet = True
                'resetto la data 
                My.Settings.WasabiDataAvviso = New DateTime(634068864000000000)
                My.Settings.Save()
            End If
        Catch ex As Exception
            boRet = False
        Finally
            ' Detached in every outcome, so the form no longer holds a reference to this object's
            ' handler.
            RemoveHandler frmReg.CheckWasabiCode, AddressOf frmReg_CheckWasabiCode
        End Try

        Return boRet

    End Function

    ''' <summary>
    ''' Returns True when a usable licence results, either from the server key or from the local key
    ''' after notices and, if needed, the wizard.
    ''' </summary>
    Public Function CheckActivation() As Boolean Implements ISpicyGUI.CheckActivation
        Dim boRet As Boolean = True
        Dim boWasabiOK As Boolean = False

        Try

            Dim boCheckClientKey As Boolean = False
            Dim boCheckServerKey As Boolean = False

            ' The server key is only consulted when the framework manages users; its text comes
            ' from the system user's configuration entry.
            If BaseApp.Current.EventMan.UseFrameworkUsers Then

                Dim sWasabiServerKey As String = Users.clUtente.SystemUser.Configurazione("CEM41C.Wasabi.Server.Licenza")
                If Not String.IsNullOrEmpty(sWasabiServerKey) Then
                    If Me.cWasabi.LoadFileChiaviServer(sWasabiServerKey) Then
                        If cWasabi.TrovaChiave Then
                            boCheckServerKey = cWasabi.CheckChiave
                            ' boWasabiOK becomes True as soon as a matching server key is found,
                            ' even if CheckChiave rejects it; the local path below can still
                            ' change it.
                            boWasabiOK = True
                        End If
                    End If
                End If

            End If

            ' The local key file is used when no server key was loaded, none matched, or it failed
            ' CheckChiave.
            If Not boCheckServerKey Then

                Dim boKeyCreation As Boolean = False

                If cWasabi.LoadFileChiavi Then

                    If cWasabi.TrovaChiave Then
                        boCheckClientKey = True
                    Else 'file non contiene la chiave compatibile
                        boKeyCreation = True
                    End If
                Else
                    boKeyCreation = True
                End If

                If boKeyCreation Then
                    ' A missing or incompatible local file leads to a new key whose demo support
                    ' follows WASupportoChiaveDemo. If saving fails, boCheckClientKey stays False,
                    ' the block below is skipped and the current boWasabiOK is returned.
                    If cWasabi.NuovaChiave(cWasabi.WASupportoChiaveDemo) Then
                        If cWasabi.SaveFileChiavi Then
                            boCheckClientKey = True
                        Else
                            MsgBox(BaseApp.GetString("Non è stato possibile salvare la chiave di registrazione. La registrazione dovrà essere ripetuta da un utente con privilegi adeguati."), MsgBoxStyle.Critical, BaseApp.GetString("Errore salvataggio registrazione"))
                        End If

                    End If
                End If
            End If

            ' After a valid server key boCheckClientKey is still False, so this block is skipped
            ' and the method returns True without notices.
            If boCheckClientKey Then
                boWasabiOK = cWasabi.CheckChiave ' se ritorna false non farà le seguenti verifiche

                Dim boDemo As Boolean = cWasabi.WADemo
                Select Case True
                    Case boDemo 'se demo mostro l'avviso
                        ' boRet is still True here, so the test reduces to boDemo, which this case
                        ' already requires; for a demo, the ShowAdvice result replaces the
                        ' CheckChiave result.
                        If boDemo = boRet Then boWasabiOK = ShowAdvice()
                    Case Else 'se non demo prolungo il periodo
                        ' For a full key the notice only appears if the key checked out. A False
                        ' result rebuilds a non-demo key with the remaining days clamped at zero
                        ' (for example -5 becomes 0), keeping name and company.
                        If boWasabiOK Then boWasabiOK = ShowAdvice()
                        If boWasabiOK = False Then
                            Dim i As Integer = Me.cWasabi.GiorniRestanti
                            If i < 0 Then i = 0
                            Dim sWANominativo As String = Me.cWasabi.WANominativo
                            Dim sWARagioneSociale As String = Me.cWasabi.WARagioneSociale
                            If cWasabi.NuovaChiave(False, i) Then
                                Me.cWasabi.WANominativo = sWANominativo
                                Me.cWasabi.WARagioneSociale = sWARagioneSociale
                            End If
                        End If
                End Select

                ' Before the wizard, a key for another product or with a subscription start in the
                ' future is replaced by a fresh non-demo key. An accepted wizard is followed by a
                ' new CheckChiave so the saved key is verified.
                If boWasabiOK = False Then 'Se il periodo di prova è terminato visualizzo la schermata di inserimento codice
                    If Me.cWasabi.WACodiceProdotto <> Me.CodiceProdotto Or Me.cWasabi.WADataAbbInizio > Now Then
                        Me.cWasabi.NuovaChiave(False)
                    End If
                    boWasabiOK = ActivationWizard()
                    If boWasabiOK Then
                        boWasabiOK = cWasabi.CheckChiave
                    End If
                End If

                ' Negative remaining days record a blocked reason on BaseApp; CheckUpdates copies
                ' its configured reason only when this is still empty.
                If LeftDays(String.Empty) < 0 Then BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString("Licenza aggiornamento scaduta")

            End If

        Catch ex As Exception
        End Try

        ' Exceptions are swallowed, so the value reached before the failure is returned; this is
        ' False if the failure came before any key was checked.
        Return boWasabiOK

    End Function

    ''' <summary>
    ''' Builds the auto-updater on the first call that is not blocked and returns its CheckUpdates
    ''' result only while the service is enabled; otherwise, and on any exception, returns False.
    ''' </summary>
    Public Overridable Function CheckUpdates() As Boolean Implements ISpicyGUI.CheckUpdates
        Dim boRet As Boolean = False

        Try

            Dim sWBRes As String = Me.Configuration("AutoUpdateServiceBlockedReason").Trim
            If Not String.IsNullOrEmpty(sWBRes) AndAlso String.IsNullOrEmpty(BaseApp.Current.AutoUpdateServiceBlockedReason) Then BaseApp.Current.AutoUpdateServiceBlockedReason = sWBRes

            If Me.cAutoUpdater Is Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then

                ' Created only once; later calls reuse it even if the configuration entries change
                ' afterwards.
                Me.cAutoUpdater = New clAutoUpdater(Me)

                Dim sServername As String = Me.Configuration("ServerName")
                Dim sLogin As String = Me.Configuration("Login")
                Dim sPassword As String = Me.Configuration("Password")
                Dim sDefaultLocalFolder As String = Me.Configuration("DefaultLocalFolder")

                ' Each setting is copied only when non-empty, so the updater keeps its own values
                ' for entries that were never configured.
                If Not String.IsNullOrEmpty(sServername) Then cAutoUpdater.ServerName = sServername
                If Not String.IsNullOrEmpty(sLogin) Then cAutoUpdater.Login = sLogin
                If Not String.IsNullOrEmpty(sPassword) Then cAutoUpdater.Password = sPassword
                If Not String.IsNullOrEmpty(sDefaultLocalFolder) Then cAutoUpdater.DefaultLocalFolder = sDefaultLocalFolder

            End If

            If (Me.cAutoUpdater IsNot Nothing) AndAlso BaseApp.Current.AutoUpdateServiceEnabled Then boRet = Me.cAutoUpdater.CheckUpdates

        Catch ex As Exception
            boRet = False
        End Try

        Return boRet

    End Function

    Private Sub frmReg_CheckWasabiCode(sender As Object, e As CancelEventArgs)
        ' Tries the entered text as a permanent code first; the timed-code branch below runs only
        ' when that fails and cWasabi supports temporary keys.
        Dim boOK As Boolean = cWasabi.RegistraChiave(frmReg.CodiceWasabi)

        'se il codice attuale non è corretto forse è a tempo (demo a 15 gg o aggiornamento ad appsicuro)
        If Not boOK And cWasabi.WASupportoChiaveTemporanea Then
            'verifica se c'è il codice a tempo
            Dim boEstensione As Boolean = cWasabi.EstendiPeriodo(frmReg.CodiceWasabi)
            If boEstensione Then
                ' An accepted extension is turned into a new demo key, which is then saved like a
                ' permanent registration.
                boOK = cWasabi.NuovaChiave(True)
            End If

            If Not boOK Then
                MsgBox(BaseApp.GetString("Il codice di sblocco introdotto è errato!"), MsgBoxStyle.Critical, BaseApp.GetString("Errore registrazione"))
            Else
                If Not cWasabi.SaveFileChiavi Then
                    MsgBox(BaseApp.GetString("Non è stato possibile salvare la chiave di registrazione. La registrazione dovrà essere ripetuta da un utente con privilegi adeguati."), MsgBoxStyle.Critical, BaseApp.GetString("Errore salvataggio registrazione"))
                Else
                    Dim sMsg As String = BaseApp.GetString("Grazie per aver inserito il codice.")
                    ' CInt rounds the remaining days to a whole number for the message.
                    sMsg &= Environment.NewLine & String.Format(BaseApp.GetString("Il software potrà essere utilizzato per altri {0} giorni."), CInt(Me.cWasabi.GiorniRestanti()).ToString)
                    MsgBox(sMsg, MsgBoxStyle.Information, BaseApp.GetString("Chiave a tempo determinato"))
                    frmReg.CodiceAccesso = Me.cWasabi.WACodiceAccesso
                    frmReg.DescrizioneAbbonamento = Me.cWasabi.WADescrizioneAbbonamento
                    ' Clearing Cancel marks the code as accepted; on every failure path it keeps
                    ' the value the form passed in.
                    e.Cancel = False
                End If
            End If
            ' Returning here keeps the permanent-code messages below from also being shown for a
            ' timed code.
            Return
        End If

        If Not boOK Then
            MsgBox(BaseApp.GetString("Il codice di sblocco introdotto è errato!"), MsgBoxStyle.Critical, BaseApp.GetString("Errore registrazione"))
        Else
            ' Name and company are copied into the key before saving so the file stores them.
            ' Cancel is cleared before the save, so a failed save still counts as an accepted
            ' code.
            cWasabi.WANominativo = frmReg.Nominativo
            cWasabi.WARagioneSociale = frmReg.RagioneSociale
            frmReg.DescrizioneAbbonamento = cWasabi.WADescrizioneAbbonamento
            e.Cancel = False
            If Not cWasabi.SaveFileChiavi Then
                MsgBox(BaseApp.GetString("Non è stato possibile salvare la chiave di registrazione. La registrazione dovrà essere ripetuta da un utente con privilegi adeguati."), MsgBoxStyle.Critical, BaseApp.GetString("Errore salvataggio registrazione"))
            End If
        End If

    End Sub

    Public Function OnRegisterNewProductWasabi(sProductCode As String, dtReleaseDate As Date) As Boolean
        ' A demo never raises the event and always reports success; with no subscribers the result
        ' is False.
        If Me.IsDemo Then Return True
        'cerco l'handler registrato per il metodo
        Dim eh As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs) = Events("RegisterNewProductWasabi")

        If eh Is Nothing Then
            Return False
        Else
            ' Indexes the clWasabi object by product code and adds an entry with the release date
            ' when none exists, so subscribers see the code already known.
            If Me.Wasabi(sProductCode) Is Nothing Then
                Me.Wasabi(sProductCode) = New clCodiceProdotto(sProductCode, dtReleaseDate)
            End If

            Dim e As New RegisterNewProductWasabiCancelEventArgs(sProductCode, dtReleaseDate)

            e.Cancel = False
            ' Every subscriber gets the same arguments object, so a later handler can undo an
            ' earlier one's Cancel; the value left at the end decides the result.
            RaiseEvent RegisterNewProductWasabi(Me, e)
            Return Not e.Cancel
        End If

    End Function
    Public Function OnRegisterNewProductWasabi() As Boolean
        ' Uses the current product code, and Nothing becomes the default Date value for the
        ' release date.
        Return OnRegisterNewProductWasabi(Me.Wasabi.CPAttuale.ToString, Nothing)
    End Function

    ''' <summary>
    ''' Subscribers are stored in the Events list rather than in a field, combined into one delegate
    ''' under a single string key.
    ''' </summary>
    Public Custom Event RegisterNewProductWasabi As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs)
        AddHandler(value As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs))
            Dim eh As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs) = DirectCast(Events("RegisterNewProductWasabi"), RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs))
            If eh Is Nothing Then
                Events.AddHandler("RegisterNewProductWasabi", value)
            Else
                Events("RegisterNewProductWasabi") = [Delegate].Combine(eh, value)
            End If
        End AddHandler

        RemoveHandler(value As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs))
            Dim eh As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs) = DirectCast(Events("RegisterNewProductWasabi"), RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs))
            If eh Is Nothing Then
                Events.RemoveHandler("RegisterNewProductWasabi", value)
            Else
                Events("RegisterNewProductWasabi") = [Delegate].Remove(eh, value)
            End If
        End RemoveHandler

        RaiseEvent(sender As clWasabiGUI, e As RegisterNewProductWasabiCancelEventArgs)
            Dim eh As RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs) = DirectCast(Events("RegisterNewProductWasabi"), RegisterNewProductWasabiEventHandler(Of RegisterNewProductWasabiCancelEventArgs))
            If eh IsNot Nothing Then
                ' The combined delegate calls subscribers in the order they were added, all with
                ' this sender and the same arguments.
                eh.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' The same string literal serves as key everywhere; EventHandlerList compares keys by
    ''' reference, and identical literals are interned, so they all reach one entry.
    ''' </summary>
    Protected ReadOnly Events As New EventHandlerList()

    Public Sub New(sProductCode As String)

        cWasabi = New clWasabi

        ' Construction fails with an exception when product codes cannot be initialised, so no
        ' instance exists with an unready cWasabi.
        If Not cWasabi.InitCodiciProdotto() Then
            Throw New Exception(BaseApp.GetString("Impossibile inizializzare il controllo wasabi"))
        End If

        cWasabi.SetCPAttuale(sProductCode)

    End Sub

End Class

''' <summary>
''' Carries the product code and release date to RegisterNewProductWasabi subscribers; setting the
''' inherited Cancel to True refuses the registration.
''' </summary>
Public Class RegisterNewProductWasabiCancelEventArgs
    Inherits CancelEventArgs

    Private sProductCode As String
    Private dtReleaseDate As Date

    Public ReadOnly Property ProductCode As String
        Get
            Return sProductCode
        End Get
    End Property

    Public ReadOnly Property ReleaseDate As Date
        Get
            Return dtReleaseDate
        End Get
    End Property

    Public Sub New(sNewProductCode As String, dtNewReleaseDate As Date)

        sProductCode = sNewProductCode
        dtReleaseDate = dtNewReleaseDate

    End Sub

End Class


End Namespace
