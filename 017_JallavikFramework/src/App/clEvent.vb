Option Infer Off

Imports Jallavik.Framework.Users

Namespace Jallavik.Framework.App

''' <summary>This class tries to be an anonymous bug tracker</summary>
Public Class clEvent : Implements IDisposable

    ''' <summary>
    ''' A structure generated after a SilenceError. It contains all data.
    ''' </summary>
    Private Structure strOneError
        ''' <summary>
        ''' LastError is a field of this Structure type and is changed member by member through
        ''' Me.LastError. Turning it into a property would break those member assignments.
        ''' </summary>
        Public dtStamp As Date
        Public IDRif As Integer
        Public TitleWIN As String
        Public TitlePrompt As String
        Public OriginalPrompt As String
        Public DisplayedPrompt As String
        Public Para() As String
        Public DS As String
        Public DebugInfo As String
        Public ButtonPressed As clEvent.MsgBoxResult
        Public WinStyle As clEvent.MsgBoxStyle
        Public Severity As EventSeverity
        Public ex As Exception
        Public IsInternal As Boolean
        Public CustomButtons() As String

        Public AppCI As String
        Public ComputerCI As String
        Public UserWIN As String

        Public SecurityAuthorization As clAutorizzazioneUtente

        ''' <summary>
        ''' The exception has just been processed; don't reset it
        ''' </summary>
        Public DoNotResetException As Boolean
    End Structure

    ''' <summary>
    ''' Holds one event at a time. Every Generate overwrites it, and Display, GetDump and priErrSave
    ''' read whatever it holds at that moment.
    ''' </summary>
    Private LastError As strOneError
    Private sDSFormat As String = String.Empty
    Private boAdvMsgBox As Boolean = True

    Private barStatusBar As StatusStrip
    Private frmOwner As Form = Nothing

    ''' <summary>
    ''' Multiple windows can be opened simultaneously, each one linked to a specific IDRif.
    ''' </summary>
    ''' <value>1 windows per IDRif</value>
    ''' <returns></returns>
    Private dicFrm As Dictionary(Of Integer, frmMsgBox)

    'parametri globali
    ''' <summary>
    ''' Constant will be appended to Generate(ID, string1, string2, [...])
    ''' </summary>
    ''' <remarks></remarks>
    Private dicConstants As Dictionary(Of String, String)

    '''<summary>Collection of links in the message box, for debug info</summary>
    Private lisLinkPara As List(Of LinkLabel.Link)
    ''' Database revision version (OPTIONAL)
    Private iDBVersion As Integer = 0
    ''' Required database revision version; much like BaseApp.MinimumFrameworkDBVersion, but specific for the solution (OPTIONAL)
    Private iDBVersionRequired As Integer = 0

    ''' <summary>
    ''' When True, priErrSave and GenerateExitMessage skip the database.
    ''' </summary>
    Private boSilentMode As Boolean = False
    Private boUseFrameworkUsers As Boolean = False

    Dim sNETProductName As String = String.Empty
    Dim sNETProductVersion As String = String.Empty
    Dim vIEVersion As Version = Nothing

    Private iCounterGenerated As Integer = 0
    Private iCounterSaved As Integer = 0
    Private iCounterDisplayed As Integer = 0
    Private iCounterExHandled As Integer = 0
    Private iCounterExUnHandled As Integer = 0
    Private iCounterAccessErrors As Integer = 0

    ''' MUST BE PRIVATE: it's a key/value cache for performance reasons
    Private lsPatchID As List(Of Integer)

    Private Const bySizeTitle As Byte = 80

    Private Enum EventSeverity
        Information = 0
        Question = 1
        Warning = 2
        Critical = 3
        FatalException = 4
    End Enum

    ''' <summary>
    ''' The numeric value is part of the ValidateField lookup key, except for BindFailed.
    ''' </summary>
    Public Enum FieldErrorType
        BindFailed = -1
        NullValue = 0
        WrongTypeValue = 1
        WrongRangeValue = 2
    End Enum

    ''' <summary>Message box return valus</summary>
    Public Enum MsgBoxResult
        ''' <summary>
        ''' These values match Microsoft.VisualBasic.MsgBoxResult and DialogResult (OK 1 through No
        ''' 7), which lets MsgBox cast either result straight to this enum. Keep them unchanged.
        ''' </summary>
        Abort = 3
        Cancel = 2
        Ignore = 5
        No = 7
        Ok = 1
        Retry = 4
        Yes = 6
    End Enum

    'nel codice bisogna scrivere MsgBoxStyle.xxxxx per ottenere 
    ' l'autocomplete dell'IDE. Questa classe aggiunge le costanti 
    ' FatalException (0x50 = 16+64 = 80)
    ' ----------------------------------------------------------
    ' (NOTA DI AVVISO dal 15 apr 2010): Quando si usa il comando MsgBox
    ' di VB6 non si ha il pulsante X, i colori non rispettano
    ' NESSUNA IMPOSTAZIONE e Windows non infica che l'applicazione non risponde
    ' SE MSGBOX NON VIENE CHIUSO !!!!
    ' enum.hasFlag è NET 4.0 !!!!

    ''' <summary>Corrisponde a Microsoft.VisualBasic.MsgBoxStyle, con aggiunta di 80 (0x50, FatalException)</summary>
    <Flags()> _
    Public Enum MsgBoxStyle
        ApplicationModal = Microsoft.VisualBasic.MsgBoxStyle.ApplicationModal
        OkOnly = Microsoft.VisualBasic.MsgBoxStyle.OkOnly
        DefaultButton1 = Microsoft.VisualBasic.MsgBoxStyle.DefaultButton1
        OkCancel = Microsoft.VisualBasic.MsgBoxStyle.OkCancel
        AbortRetryIgnore = Microsoft.VisualBasic.MsgBoxStyle.AbortRetryIgnore
        YesNoCancel = Microsoft.VisualBasic.MsgBoxStyle.YesNoCancel
        YesNo = Microsoft.VisualBasic.MsgBoxStyle.YesNo
        RetryCancel = Microsoft.VisualBasic.MsgBoxStyle.RetryCancel
        Critical = Microsoft.VisualBasic.MsgBoxStyle.Critical
        Question = Microsoft.VisualBasic.MsgBoxStyle.Question
        Exclamation = Microsoft.VisualBasic.MsgBoxStyle.Exclamation
        Information = Microsoft.VisualBasic.MsgBoxStyle.Information
        ''' <summary>
        ''' 80 is Critical (16) Or Information (64). Because the enum is Flags, any style that
        ''' combines those two icons is treated by MsgBox as a fatal exception.
        ''' </summary>
        FatalException = 80
        DefaultButton2 = Microsoft.VisualBasic.MsgBoxStyle.DefaultButton2
        DefaultButton3 = Microsoft.VisualBasic.MsgBoxStyle.DefaultButton3
        SystemModal = Microsoft.VisualBasic.MsgBoxStyle.SystemModal
        MsgBoxHelp = Microsoft.VisualBasic.MsgBoxStyle.MsgBoxHelp
        MsgBoxSetForeground = Microsoft.VisualBasic.MsgBoxStyle.MsgBoxSetForeground
        MsgBoxRight = Microsoft.VisualBasic.MsgBoxStyle.MsgBoxRight
        MsgBoxRtlReading = Microsoft.VisualBasic.MsgBoxStyle.MsgBoxRtlReading
    End Enum

    Public Delegate Function deleEventAuthorizationRequired(ByVal iIDRif As Integer, ByVal objInvoker As Object, ByVal cSecurityAuthorization As clAutorizzazioneUtente) As MsgBoxResult

    Public Delegate Sub deleEventDisplayAsyncronous(ByVal iIDRif As Integer, ByVal iRisp As MsgBoxResult)

    ''' <summary>
    ''' Show the eventlog window.
    ''' </summary>
    ''' <value>True by default</value>
    ''' <returns></returns>
    Public Property flAdvancedMsgBox() As Boolean
        Get
            Return Me.boAdvMsgBox
        End Get
        Set(ByVal value As Boolean)
            Me.boAdvMsgBox = value
        End Set
    End Property

    Public Property StatusBar() As StatusStrip
        Get
            Return Me.barStatusBar
        End Get
        Set(ByVal value As StatusStrip)
            Me.barStatusBar = value
        End Set
    End Property

    Public Property OwnerForm() As Form
        Get
            Return Me.frmOwner
        End Get
        Set(ByVal value As Form)
            Me.frmOwner = value
        End Set
    End Property

    ''' <summary>
    ''' Multiple windows can be opened simultaneously, each one linked to a specific IDRif.
    ''' </summary>
    ''' <value>One windows per IDRif, Nothing to remove one instance</value>
    ''' <returns>The msgbox object for IDRif. If IDRif's closed, return Nothing.</returns>
    Default Public Property FormList(ByVal iIDRif As Integer) As frmMsgBox
        Get
            Dim frmList As frmMsgBox = Nothing
            ' The dictionary is created on first use; an unknown IDRif returns Nothing.
            If Me.dicFrm Is Nothing Then Me.dicFrm = New Dictionary(Of Integer, frmMsgBox)
            If Not Me.dicFrm.TryGetValue(iIDRif, frmList) Then
                'La key non esiste
                Return Nothing
            End If

            Return frmList
        End Get
        Protected Set(ByVal value As frmMsgBox)
            If Me.dicFrm Is Nothing Then Me.dicFrm = New Dictionary(Of Integer, frmMsgBox)
            ' Nothing removes the entry and detaches priMsgboxClosed. A non-Nothing value is added
            ' only when the key is free, so a second window for the same IDRif is neither stored
            ' nor watched for closing.
            If value Is Nothing Then
                If Me.dicFrm.ContainsKey(iIDRif) Then
                    'Ok vediamo se in questo caso c'è una chiave associata
                    'Se esiste, eliminalo dalla collezione
                    With Me.dicFrm.Item(iIDRif)
                        'Disiscrivi evento
                        RemoveHandler .FormClosed, AddressOf Me.priMsgboxClosed
                    End With
                    Me.dicFrm.Remove(iIDRif)
                End If
            Else
                'Aggiungi solo se oggetto MsgBox esiste e la chiave non è già in collezione
                If Not Me.dicFrm.ContainsKey(iIDRif) Then
                    'Iscrivi evento
                    AddHandler value.FormClosed, AddressOf Me.priMsgboxClosed
                    Me.dicFrm.Add(iIDRif, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Save in the collection last error user-defined constants 
    ''' (ie: capture the variabile {ConnectionString} passed to the engine 
    ''' and when called get the text)
    ''' </summary>
    ''' <param name="sKey">Private constant key (no brakets)</param>
    ''' <value>Empty string to remove</value>
    ''' <returns></returns>
    Public Property Constants(ByVal sKey As String) As String
        Get
            'Cerca Nothing e vuoto solo quando non esiste la chiave cercata
            Dim sConstant As String = String.Empty

            'Cerca solo se c'è almeno un valore in collezione
            If Me.dicConstants IsNot Nothing AndAlso Me.dicConstants.Count > 0 Then
                ' TryGetValue sets the out value to Nothing on a miss; resetting it keeps the rule
                ' that the getter never returns Nothing.
                If Not Me.dicConstants.TryGetValue(sKey, sConstant) Then
                    sConstant = String.Empty
                End If
            End If

            Return sConstant
        End Get
        Set(ByVal value As String)
            'Prealloco la cache nel caso in cui non esistesse
            If Me.dicConstants Is Nothing Then Me.dicConstants = New Dictionary(Of String, String)(10)

            ' An empty or Nothing value removes the key. Keys compare case-sensitively, and %{Key}
            ' in prompts must match them exactly.
            If Me.dicConstants.ContainsKey(sKey) Then
                If Not String.IsNullOrEmpty(value) Then
                    'C'è già: assegna il nuovo valore
                    Me.dicConstants(sKey) = value
                Else
                    'Vuoto: eliminalo dalla cache
                    Me.dicConstants.Remove(sKey)
                End If
            ElseIf Not String.IsNullOrEmpty(value) Then
                'Non c'è: aggiungilo
                Me.dicConstants.Add(sKey, value)
            End If
        End Set
    End Property

    Public ReadOnly Property LinkPara() As List(Of LinkLabel.Link)
        Get
            Return Me.lisLinkPara
        End Get
    End Property

    Public Property DBVersion() As Integer
        Get
            Return Me.iDBVersion
        End Get
        Set(ByVal value As Integer)
            Me.iDBVersion = value
        End Set
    End Property

    Public Property DBVersionRequired() As Integer
        Get
            Return Me.iDBVersionRequired
        End Get
        Set(ByVal value As Integer)
            Me.iDBVersionRequired = value
        End Set
    End Property

    ''' <summary>
    ''' TRUE: no messagebox will be displayed at all.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SilentMode() As Boolean
        Get
            Return Me.boSilentMode
        End Get
        Set(ByVal value As Boolean)
            Me.boSilentMode = value
        End Set
    End Property

    ''' <summary>
    ''' TRUE: CurrentUser exists and get the user's text in WIN messageboxes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseFrameworkUsers() As Boolean
        Get
            Return Me.boUseFrameworkUsers
        End Get
        Set(ByVal value As Boolean)
            Me.boUseFrameworkUsers = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the product name used to create the System.Windows.Forms.WebBrowser control.
    ''' </summary>
    ''' <returns>Microsoft Internet Controls</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NETProductName() As String
        Get
            If Me.sNETProductName = String.Empty Then priInitWebBrowserProperties()
            Return Me.sNETProductName
        End Get
    End Property

    ''' <summary>
    ''' Returns the product version of the System.Windows.Forms.WebBrowser control (e.g. 6.0.1219.0)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NETProductVersion() As String
        Get
            If Me.sNETProductVersion = String.Empty Then priInitWebBrowserProperties()
            Return Me.sNETProductVersion
        End Get
    End Property

    ''' <summary>
    ''' Get Internet Explorer version
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IEVersion() As Version
        Get
            If Me.vIEVersion Is Nothing Then priInitWebBrowserProperties()
            Return Me.vIEVersion
        End Get
    End Property

    Private Sub priInitWebBrowserProperties()
        Try

            ' WebBrowser wraps an ActiveX control and can only be created on an STA thread.
            ' Elsewhere the fields stay empty, and each getter tries again on every access.
            If System.Threading.Thread.CurrentThread.GetApartmentState() = _
                System.Threading.ApartmentState.STA Then
                'Solo in STA mode: classe ActiveX
                Using webReg As New System.Windows.Forms.WebBrowser()
                    Me.sNETProductName = webReg.ProductName 'Microsoft Internet Controls
                    Me.sNETProductVersion = webReg.ProductVersion '6.0.1219.0
                    Me.vIEVersion = webReg.Version ' 7.0.5730.11
                    webReg.Dispose()
                End Using
            End If

        Catch ex As Exception
            'Non deve mai fallire

        End Try

    End Sub

    ''' <summary>
    ''' Number of events generated in this session
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CounterGenerated() As Integer
        Get
            Return Me.iCounterGenerated
        End Get
    End Property

    ''' <summary>
    ''' Number of events saved to the database in this session
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CounterSaved() As Integer
        Get
            Return Me.iCounterSaved
        End Get
    End Property

    ''' <summary>
    ''' Number of events displayed to the user in this session
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CounterDisplayed() As Integer
        Get
            Return Me.iCounterDisplayed
        End Get
    End Property

    Public ReadOnly Property CounterExHandled() As Integer
        Get
            Return Me.iCounterExHandled
        End Get
    End Property

    Public ReadOnly Property CounterExUnHandled() As Integer
        Get
            Return Me.iCounterExUnHandled
        End Get
    End Property

    ''' <summary>
    ''' Number of security (authorization) errors in this session
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CounterAccessErrors() As Integer
        Get
            Return Me.iCounterAccessErrors
        End Get
    End Property

    ''' <summary>AdvancedMsgBox can be used to abilitate msgbox elements</summary>
    ''' <version>3.3.5.8</version>
    Public Function MsgBox(ByVal Prompt As String, ByVal Buttons As MsgBoxStyle, _
                            ByVal TitleWIN As String, _
                            ByVal TitlePrompt As String, _
                            ByVal dele As deleEventDisplayAsyncronous) As MsgBoxResult

        Dim boUseAdvMsgBox As Boolean
        Dim objMsgBox As frmMsgBox = Nothing

        'Se la wessage box contiene un errore fatale, visualizza quella avanzata
        boUseAdvMsgBox = (Me.flAdvancedMsgBox Or _
                          ((Buttons And CType(&HF0, MsgBoxStyle)) = MsgBoxStyle.FatalException))
        ' The advanced window is used when flAdvancedMsgBox is set or when the icon bits of
        ' Buttons equal FatalException. The mask &HF0 keeps only the icon nibble: Critical is 16,
        ' Question 32, Exclamation 48 and Information 64. Example: AbortRetryIgnore Or Critical Or
        ' Information = 2 + 16 + 64 = 82, and 82 And &HF0 = 80, so the advanced window is shown
        ' even when flAdvancedMsgBox is False.
        If Not boUseAdvMsgBox Then
            Dim sPrompt As String = Prompt
            If Not String.IsNullOrEmpty(TitlePrompt) Then sPrompt = TitlePrompt & vbCrLf & vbCrLf & Prompt
            ' The simple path puts TitlePrompt above the prompt with two line breaks between them.
            ' Style and result values mirror the Visual Basic ones, so plain casts convert both
            ' ways.
            Return CType(Interaction.MsgBox(sPrompt, CType(Buttons, Microsoft.VisualBasic.MsgBoxStyle), TitleWIN), MsgBoxResult)

        Else
            'Dynamic Errors may have multiple msgboxes
            '   Se esiste già una msgbox con lo stesso IDRif
            If dele Is Nothing Then
                ' Without a callback the box is modal: a new instance every time, never registered
                ' in FormList. With a callback, one window per LastError.IDRif is kept and reused,
                ' so a repeat of the same event updates the open window instead of opening
                ' another.
                objMsgBox = New frmMsgBox()
            ElseIf Not Me.FormList(Me.LastError.IDRif) Is Nothing Then
                'Usa la medesima istanza di messagebox senza crearne un'altra
                objMsgBox = Me.FormList(Me.LastError.IDRif)
            Else
                objMsgBox = New frmMsgBox()
                'Aggiungi a collezione
                Me.FormList(Me.LastError.IDRif) = objMsgBox

            End If

            'Valori iniziali che rimangono costanti per tutta la vita della messagebox objMsgBox
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "TitlePrompt", TitlePrompt)
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "TitleWIN", TitleWIN)
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "Buttons", Buttons)

            'Valore iniziale che può variare
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "Prompt", Prompt)

            'Bottoni personalizzati
            If Not Me.LastError.CustomButtons Is Nothing AndAlso Me.LastError.CustomButtons.Length >= 1 _
            Then
                BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "ButtonText0", Me.LastError.CustomButtons(0))

                ' ButtonText0 to ButtonText2 take the first three custom texts; any further texts
                ' are not used.
                If Me.LastError.CustomButtons.Length >= 2 Then
                    BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "ButtonText1", Me.LastError.CustomButtons(1))
                    If Me.LastError.CustomButtons.Length >= 3 Then
                        BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "ButtonText2", Me.LastError.CustomButtons(2))
                    End If
                End If
            End If

            'Altre info
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "SecurityAuthorization", Me.LastError.SecurityAuthorization)

            'Visualizza
            If dele Is Nothing Then
                ' ShowDialog returns a DialogResult, and its numbers match this MsgBoxResult, so
                ' the cast maps the pressed button directly.
                Using objMsgBox
                    Return CType(objMsgBox.ShowDialog(), MsgBoxResult)
                End Using
            Else
                'Questi valori fanno scatenare evento rsCheck Changed
                BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "IDRif", Me.LastError.IDRif)
                BaseApp.Current.ThreadSafeCalls.SetObjectProperty(objMsgBox, objMsgBox, "Action", dele)

                'Questa la metto qui perchè se l'utente clicca su ignora 
                'nella prima comparsa della msgbox non appare più
                If Not objMsgBox.Visible Then
                    If Not Me.OwnerForm Is Nothing Then
                        'APPARI AL CENTRO DEL FORM
                        BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(Me.OwnerForm, objMsgBox, "Show", Me.OwnerForm)
                    Else
                        BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(objMsgBox, objMsgBox, "Show", Nothing)
                    End If
                End If


                ' In callback mode the call does not wait for the user. Ok is always returned, and
                ' the real answer reaches the caller through dele.
                Return MsgBoxResult.Ok
            End If

        End If
    End Function

    Public Function MsgBox(ByVal Prompt As String, ByVal Buttons As MsgBoxStyle, _
                           ByVal TitleWIN As String, _
                           ByVal TitlePrompt As String) As MsgBoxResult

        Return Me.MsgBox(Prompt, Buttons, TitleWIN, TitlePrompt, Nothing)

    End Function

    Public Function MsgBox(ByVal Prompt As String) As MsgBoxResult

        Return Me.MsgBox(Prompt, MsgBoxStyle.ApplicationModal, String.Empty, String.Empty)

    End Function

    Public Function MsgBox(ByVal Prompt As String, ByVal Buttons As MsgBoxStyle) As MsgBoxResult

        Return Me.MsgBox(Prompt, Buttons, String.Empty, String.Empty)

    End Function

    Public Function MsgBox(ByVal Prompt As String, ByVal TitleWIN As String) As MsgBoxResult

        Return Me.MsgBox(Prompt, MsgBoxStyle.ApplicationModal, TitleWIN, TitleWIN)

    End Function

    Public Function MsgBox(ByVal Prompt As String, ByVal Buttons As MsgBoxStyle, ByVal TitleWIN As String) As MsgBoxResult

        Return Me.MsgBox(Prompt, Buttons, TitleWIN, TitleWIN)

    End Function

    ''' <summary>
    ''' Legge il testo dell'errore con codice iID dalla tabella LocaleDataSet
    ''' e lo salva in LastError
    ''' </summary>
    ''' <param name="iID"></param>
    ''' <param name="sPara">Elenco di parametri</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Generate(ByVal iID As Integer, ByVal ParamArray sPara() As String) As Boolean
        Dim Success As Boolean = False
        Try

            'Errore senza autorizzazione viene convertito in senza exception o senza autorizzazione
            'per permettere comunque l'espressione (autorizzazione OrElse excetion)
            LastError.SecurityAuthorization = Nothing

            ' SecurityAuthorization is cleared first; the authorization overload sets it again
            ' only after this call succeeds.
            LastError.dtStamp = Now
            LastError.IDRif = iID
            LastError.Para = sPara

            'It's preferred to have a blank exception (fail the event)
            'or an old exception if it has not been processed by BaseApp.Generate(ex)
            If Not LastError.DoNotResetException Then
                ' Reached only when no exception overload prepared this event: the previous
                ' exception is dropped and the caller's stack is logged instead.
                LastError.DebugInfo = Environment.StackTrace
                LastError.ex = Nothing
            Else
                'If DoNotResetException was True, keep the prepared exception and clear the flag
                LastError.DoNotResetException = False
            End If

            ' The order matters. priErrFind loads the template into LastError, priErrFormat builds
            ' DisplayedPrompt and DS from it, and priErrSave writes DS. True means the ID was
            ' found; a failed format or save does not change the result, and any exception returns
            ' False.
            If Me.priErrFind(iID) Then
                Me.priErrFormat()
                Me.priErrSave()
                Success = True
            End If

        Catch ex As Exception

        End Try

        Return Success

    End Function

    ''' <summary>
    ''' Display the error "Contatta l'amministratore function
    ''' </summary>
    ''' <param name="iID">Errore standard (di tipo business, non security) da caricare come base, file, etc</param>
    ''' <param name="cAutRichiesta">Autorizzazione violata (con ValoreAutorizzazione.Nega)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Generate( _
        ByVal iID As Integer, _
        ByVal cAutRichiesta As clAutorizzazioneUtente, _
        ByVal ParamArray sPara() As String) As Boolean

        Dim deleRequest As deleEventAuthorizationRequired = Nothing
        Return Generate(iID, cAutRichiesta, deleRequest, sPara)

    End Function

    Public Function Generate( _
        ByVal iID As Integer, _
        ByVal cAutRichiesta As clAutorizzazioneUtente, _
        ByVal deleRequest As deleEventAuthorizationRequired, _
        ByVal ParamArray sPara() As String) As Boolean


        If Not cAutRichiesta Is Nothing Then
            ' The authorization text is appended as one extra parameter. With two parameters it
            ' lands at index 2 and fills %3 or #3. A ParamArray with no arguments is an empty
            ' array, so the text then fills %1.
            Dim iCount As Integer = sPara.Length
            ReDim Preserve sPara(0 To iCount)
            sPara(iCount) = cAutRichiesta.ToString()
        End If

        Dim bInd As Boolean = Me.Generate(iID, sPara)

        If bInd And Not cAutRichiesta Is Nothing Then
            'Ultimo collegamento, relativo all'errore di sicurezza
            Me.LastError.SecurityAuthorization = cAutRichiesta
            ' With deleRequest, the authorization goes to the second-to-last link and the callback
            ' to the last one. Otherwise the last link carries the authorization.
            If Not Me.LinkPara Is Nothing AndAlso Me.LinkPara.Count > 0 Then
                'Agganciala all'ultimo link usando la proprietà LinkData
                Dim iIndex As Integer = Me.LinkPara.Count - 1
                Dim lnkLink As LinkLabel.Link = Me.LinkPara.Item(iIndex)
                If Not deleRequest Is Nothing AndAlso iIndex > 0 AndAlso lnkLink.Name.StartsWith("") Then
                    Me.LinkPara.Item(iIndex - 1).LinkData = cAutRichiesta
                    lnkLink.LinkData = deleRequest
                Else
                    lnkLink.LinkData = cAutRichiesta
                End If
            End If

            ' Counted only when the event was generated and an authorization was given.
            Me.iCounterAccessErrors += 1
        End If

        Return bInd
    End Function

    '''<version>1.0.2.9</version>
    Public Function Generate(ByVal iID As Integer, ByVal exRef As Exception, ByVal ParamArray sPara() As String) As Boolean
        Dim bInd As Boolean

        If Not exRef Is Nothing Then
            'Concatena i parametri passati e l'eccezione
            Dim iCount As Integer = sPara.Length
            ReDim Preserve sPara(0 To iCount)
            ' Message, type and stack become the last parameter. With no other parameters the
            ' template shows them in place of %1.
            sPara(iCount) = exRef.Message & vbCrLf & vbCrLf _
                            & "[" & exRef.GetType.ToString & "]" & vbCrLf & vbCrLf _
                            & "Stack: " & vbCrLf _
                            & exRef.StackTrace

            Me.iCounterExHandled += 1
            ' Keeps ex and DebugInfo through the inner Generate, which would otherwise reset them.
            ' The exception counts as handled even when the ID lookup fails.
            Me.LastError.DoNotResetException = True
            Me.LastError.ex = exRef
            Me.LastError.DebugInfo = exRef.StackTrace

        End If

        bInd = Me.Generate(iID, sPara)

        Return bInd
    End Function

    ''' <summary>
    ''' Utilizza questo errore se la GUI esiste e sono validi i componenti VB: msgbox, etc
    ''' </summary>
    ''' <param name="sTitlePrompt"></param>
    ''' <param name="exRef"></param>
    ''' <param name="Buttons"></param>
    ''' <returns></returns>
    Public Function Generate(ByVal sTitlePrompt As String, ByRef exRef As Exception, ByVal Buttons As MsgBoxStyle) As Boolean

        Dim bInd As Boolean = False

        Try
            'IDRif R = Runtime
            LastError.dtStamp = Now
            ' IDRif 1 is below 100 and priErrFind is not called, so titles, prompt and style are
            ' all set here.
            LastError.IDRif = 1
            ' A Nothing exRef throws here, and the catch returns False without logging anything.
            LastError.DebugInfo = exRef.StackTrace
            LastError.ex = exRef
            LastError.WinStyle = Buttons

            LastError.TitleWIN = BaseApp.GetString("Eccezione")
            LastError.TitlePrompt = sTitlePrompt
            With LastError
                .IsInternal = False
                .OriginalPrompt = exRef.Message & vbCrLf & vbCrLf _
                                    & exRef.GetType.ToString & vbCrLf & vbCrLf _
                                    & "Stack: " & vbCrLf _
                                    & exRef.StackTrace

                .CustomButtons = Nothing
                .SecurityAuthorization = Nothing
                ' Cleared so that the next Generate(iID, ...) starts with a fresh exception state.
                .DoNotResetException = False
            End With

            Me.iCounterExHandled += 1

            Me.priErrFormat()
            Me.priErrSave()
            bInd = True


        Catch ex As Exception
            'Non chiamare system.Exception nemmeno una volta.
            'In alcuni casi BaseApp.Generate(ex as Exception) finisce per 
            'chiamare se stesso nuvamente 
        End Try

        Return bInd

    End Function

    ''' <summary>
    ''' Utilizza questo errore se la GUI esiste e sono validi i componenti VB: msgbox, etc
    ''' </summary>
    ''' <param name="exRef"></param>
    ''' <returns></returns>
    Public Function Generate(ByRef exRef As Exception) As Boolean

        Dim sTitlePrompt As String = BaseApp.GetString("Errore fatale dell'applicazione")
        ' FatalException (80) makes MsgBox choose the advanced window whatever flAdvancedMsgBox
        ' says.
        Dim Buttons As MsgBoxStyle = MsgBoxStyle.FatalException

        Return Me.Generate(sTitlePrompt, exRef, Buttons)

    End Function


    ''' <summary>
    ''' Utilizza solo se il database non è disponibile. Quando l'applicazione
    ''' è in uscita non utilizzare mai exurgent, chiudendo applicazione
    ''' </summary>
    ''' <param name="sTitlePrompt"></param>
    ''' <param name="exRef"></param>
    ''' <returns></returns>
    ''' <version>1.2.8.9</version>
    Public Function Generate(ByVal sTitlePrompt As String, ByRef exRef As Exception) As Boolean

        Dim Buttons As MsgBoxStyle = MsgBoxStyle.FatalException
        Return Me.Generate(sTitlePrompt, exRef, Buttons)

    End Function

    ''' <summary>
    ''' Alla chiusura di applicazione, qualora richiesto, 
    ''' salva sul database un riepilogo della sessione.
    ''' </summary>
    ''' <returns></returns>
    Public Function GenerateExitMessage() As Boolean

        Dim Success As Boolean = True
        ' In SilentMode nothing is logged and True is returned.
        If Not Me.SilentMode Then
            LastError.dtStamp = Now
            ' IDRif 0 marks the session summary. IsInternal is True, so Display will not show it.
            LastError.IDRif = 0
            LastError.DebugInfo = Environment.StackTrace
            LastError.Para = Nothing
            LastError.ex = Nothing
            LastError.WinStyle = MsgBoxStyle.Information
            LastError.TitleWIN = String.Empty
            LastError.TitlePrompt = String.Empty
            LastError.IsInternal = True
            LastError.OriginalPrompt = String.Empty
            LastError.DisplayedPrompt = String.Empty
            LastError.Severity = EventSeverity.Information
            LastError.SecurityAuthorization = Nothing

            Try
                Dim sb As New System.Text.StringBuilder(1024)
                sb.AppendFormat(BaseApp.GetString("L'utente {0} ha ordinato la chiusura di {1}."), Me.UserCI(), LastError.AppCI)
                sb.AppendLine()
                sb.AppendLine()
                ' TickCount is a signed 32-bit millisecond count; it turns negative after about
                ' 24.9 days of uptime.
                sb.AppendFormat(BaseApp.GetString("{0}: Millisecondi trascorsi dall'avvio del S.O."), Environment.TickCount)
                sb.AppendLine()


                If System.Windows.Forms.Application.OpenForms.Count > 0 Then
                    sb.AppendFormat(BaseApp.GetString("{0}: Finestre del software attualmente aperte"), System.Windows.Forms.Application.OpenForms.Count)
                    sb.AppendLine()
                End If

                ' The counters are read before priErrSave increments them, so this exit event is
                ' not yet included, as the label says.
                sb.AppendFormat(BaseApp.GetString("{0}: Errori generati (escluso questo)"), Me.CounterGenerated)
                sb.AppendLine()

                sb.AppendFormat(BaseApp.GetString("{0}: Errori salvati sul DB"), Me.CounterSaved)
                sb.AppendLine()

                sb.AppendFormat(BaseApp.GetString("{0}: Errori mostrati all'utente"), Me.CounterDisplayed)
                sb.AppendLine()

                sb.AppendFormat(BaseApp.GetString("{0}: Errori di sicurezza"), Me.CounterAccessErrors)
                sb.AppendLine()

                sb.AppendFormat(BaseApp.GetString("{0}: Eccezioni gestite"), Me.CounterExHandled)
                sb.AppendLine()

                sb.AppendFormat(BaseApp.GetString("{0}: Eccezioni non gestite"), Me.CounterExUnHandled)
                sb.AppendLine()

                LastError.DS = sb.ToString()
            Catch ex As Exception
                LastError.DS = String.Format(BaseApp.GetString("{0} è stato chiuso."), LastError.AppCI)
            Finally
                ' Saved from Finally, so even a failed summary is logged with the short fallback
                ' text in DS.
                Success = Me.priErrSave()
            End Try
        End If

        Return Success
    End Function

    ''' <summary>Indica all'utente dove non può leggere, tramite la status bar finestra</summary>
    '''  <version>2.0.0.1</version>
    Public Function Indicate(ByVal sRiquadro As String, ByVal sTesto As String) As Boolean
        Dim boInd As Boolean = False
        ' Returns False when no status bar is set or it has no item named sRiquadro.
        If Not Me.barStatusBar Is Nothing AndAlso Me.barStatusBar.Items.ContainsKey(sRiquadro) Then
            sTesto = Replace(sTesto, "&", "&&")
            Me.barStatusBar.Items.Item(sRiquadro).Text = sTesto
            boInd = True
        End If

        Return boInd
    End Function

    ''' <version>2.3.6.3</version>
    Public Function Display() As MsgBoxResult
        Dim iRisp As clEvent.MsgBoxResult

        Try
            ' Internal events are only logged. The Finally block marks the event internal, so a
            ' second Display call for the same event shows nothing. CounterDisplayed rises on
            ' every call, whether or not anything was shown.
            If Not Me.LastError.IsInternal Then
                'Manda indietro lo splash for senza aspettare Me.boCloseSplash 
                UI.SplashScreen.SplashScreen.CloseForm(True)
                iRisp = Me.MsgBox(Me.LastError.DisplayedPrompt, _
                                  Me.LastError.WinStyle, _
                                  Me.LastError.IDRif & " - " & Me.LastError.TitleWIN, _
                                  Me.LastError.TitlePrompt)
            End If

        Catch ex As Exception
            'NOT to call BaseApp.Generate(ex) !!!

        Finally
            'Altrimenti visualizzo la msgbox più di una volta
            Me.LastError.IsInternal = True
            ' iRisp is 0 when nothing was shown, and 0 is not a MsgBoxResult member.
            Me.LastError.ButtonPressed = iRisp
            Me.iCounterDisplayed += 1
        End Try

        Return iRisp

    End Function

    ''' <version>2.0.3.6</version>
    Public Function Display(ByVal dele As deleEventDisplayAsyncronous) As MsgBoxResult
        ' Stays No when nothing is shown or the box fails; with a callback, a shown box returns Ok
        ' at once.
        Dim iRisp As MsgBoxResult = MsgBoxResult.No

        Try
            If Not Me.LastError.IsInternal Then
                'Manda indietro lo splash for senza aspettare Me.boCloseSplash 
                UI.SplashScreen.SplashScreen.CloseForm(True)

                'Ok, è tutto OK, posso visualizzare il messaggio. PLEASE NOTE: THREAD SAFE CALL
                'If dele Is Nothing, use Me.MsgBox(xxxx) as UI in old BaseApp.Generate(xxx) method
                iRisp = Me.MsgBox(Me.LastError.DisplayedPrompt, _
                                  Me.LastError.WinStyle, _
                                  Me.LastError.IDRif & " - " & Me.LastError.TitleWIN, _
                                  Me.LastError.TitlePrompt, _
                                  dele)
            End If

        Catch ex As Exception
            'Silenziosa, senza chiamare BaseApp.Generate

        Finally
            'Per evitare che l'errore venga visualizzato di nuovo quando B.Generao richiama B.Display
            Me.LastError.IsInternal = True
            Me.LastError.ButtonPressed = iRisp
            Me.iCounterDisplayed += 1
        End Try

        Return iRisp

    End Function

    ''' <version>1.7.4.2</version>
    Public Function Display(ByVal cLog As Core.clLogger) As MsgBoxResult

        ' Writes "IDRif - prompt [style]" to the logger only. It changes neither IsInternal nor
        ' the counters and always returns Ignore.
        If cLog IsNot Nothing Then
            cLog.Append("{0} - {1} [{2}]", CStr(Me.LastError.IDRif), Me.LastError.DisplayedPrompt, CStr(CInt(Me.LastError.WinStyle)))
        End If

        Return MsgBoxResult.Ignore

    End Function

    ''' <version>4.1.0.8</version>
    ''' <summary>Returns the validation message of a field, read from the locale dataset.</summary>
    ''' <param name="boAssertion">Validation condition (e.g.: txtCognome.Value = Nothing)</param>
    ''' <param name="sOggetto">Name (not text) of the control, field in DB mapping, etc (e.g.: clsUtente.Cognome)</param>
    ''' <param name="sCampo">Field name (e.g.: Cognome)</param>
    ''' <param name="iType">Assertion violated field property (clEvent.FieldErrorType)</param>
    ''' <returns>String.Empty for success, error otherwise</returns>
    Public Function ValidateField(ByVal boAssertion As Boolean, _
                                  ByVal sOggetto As String, _
                                  ByVal sCampo As String, _
                                  ByVal iType As FieldErrorType) As String

        Dim sValidateField As String = String.Empty
        ' boAssertion True means the rule is violated; False returns the empty string at once.
        If Not boAssertion Then Return sValidateField

        Try
            ' BindFailed is never looked up and always returns the fixed localized text.
            If iType = FieldErrorType.BindFailed Then
                sValidateField = "Il campo '{0}.{1}' non è correttamente assegnato."
                sValidateField = String.Format(BaseApp.GetString(sValidateField), sOggetto, sCampo)
                Exit Try
            End If

            ' Example: ("clsUtente", "Cognome", NullValue) gives the key "CLSUTENTE.COGNOME.0". No
            ' matching row or a null DS leaves the result empty, which reads as success.
            Dim sKey As String = sOggetto & "." & sCampo & "." & CInt(iType).ToString()
            sKey = sKey.ToUpper()
            Using tblMessage As DataTable = BaseApp.Current.LocaleDataSet.Tables("FieldErrorMessage")
                If tblMessage IsNot Nothing Then
                    ' Rows.Find needs a primary key on the table. Without one, the exception is
                    ' swallowed and the result stays empty.
                    Dim rw As DataRow = tblMessage.Rows.Find(sKey)

                    If rw IsNot Nothing AndAlso Not rw.IsNull("DS") Then
                        sValidateField = rw.Item("DS").ToString()
                    End If
                End If
            End Using
        Catch ex As Exception

        End Try

        Return sValidateField
    End Function

    ''' <summary>
    ''' Generate a string that have some informations usefol
    ''' to emulate the failure.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    ''' <version>4.0.0.11</version>
    Public Function GetDump() As String
        Dim sb As New System.Text.StringBuilder(1024)

        Try
            ' Application ------------------------------------
            Me.iTitle = 0
            ' Section and entry numbers restart at 1 with every dump; priInfoAppTitle and
            ' priInfoAppData keep them in these fields.
            Me.iData = 0

            With My.Application

                Me.priInfoAppTitle(sb, "Application Data")
                Me.priInfoAppData(sb, "Assembly Name", .Info.AssemblyName)
                Me.priInfoAppData(sb, "Company Name", .Info.CompanyName)

                Me.priInfoAppData(sb, "Directory Path", .Info.DirectoryPath)
                Me.priInfoAppData(sb, "Product Name", BaseApp.Current.PublicName)

                Me.priInfoAppData(sb, "Version", .Info.Version.ToString())

                'Current Culture
                Me.priInfoAppData(sb, "Culture", .Culture.ToString())


                'SQL Connection String
                'MI RACCOMANDO: Le SQL options possono dividere per 2 la capacità del campo
                Me.priInfoAppData(sb, "Connection", Me.priHidePassword(BaseApp.Current.ConnectionMan.MyConnection.ConnectionString))

                Me.priInfoAppData(sb, "Command Line", Environment.CommandLine)

                Me.priInfoAppData(sb, "Database version", Me.DBVersion)
                Me.priInfoAppData(sb, "Required database version", Me.DBVersionRequired)
            End With

            ' Computer ----------------------------------
            With My.Computer

                Me.priInfoAppTitle(sb, "Computer Data")
                Me.priInfoAppData(sb, "Physical Memory", .Info.AvailablePhysicalMemory _
                                                            & " / " & .Info.TotalPhysicalMemory)
                Me.priInfoAppData(sb, "Virtual Memory", .Info.AvailableVirtualMemory _
                                                            & " / " & .Info.TotalVirtualMemory)

                'OS Data
                Me.priInfoAppData(sb, "OS Full Name", .Info.OSFullName)
                Me.priInfoAppData(sb, "OS Platform", .Info.OSPlatform)
                Me.priInfoAppData(sb, "OS Version", .Info.OSVersion)

                Me.priInfoAppData(sb, "Name", .Name)

            End With

            ' Framework ------------------------------------
            Me.priInfoAppData(sb, ".NET Framework Name", Me.NETProductName)
            Me.priInfoAppData(sb, ".NET Framework Version", Me.NETProductVersion)
            ' A missing IE version gives an empty value, which is printed as a bare line without a
            ' number.
            Me.priInfoAppData(sb, "Internet Explorer Version", If(Me.IEVersion IsNot Nothing, Me.IEVersion.ToString(), String.Empty))

            '----------------------------------
            'Il controllo dovrebbe leggere i dati dal wizard
            'Legge il registro 

            Try
                Me.priInfoAppTitle(sb, "SQL Server Data")


                Dim fra As New Jallavik.Framework.Data.Sql.clEmbeddedSQLInstall
                Dim lis As IList(Of Jallavik.Framework.Data.Sql.clSQLServerInfo) = fra.EnumerateSQLServerInfo()

                If Not lis Is Nothing AndAlso lis.Count > 0 Then
                    For Each sql As Jallavik.Framework.Data.Sql.clSQLServerInfo In lis
                        Me.priInfoAppData(sb, "Server", sql.Server)
                        Me.priInfoAppData(sb, "Instance Name", sql.InstanceName)
                        Me.priInfoAppData(sb, "Version", sql.Version.ToString())
                        Me.priInfoAppData(sb, "Edition", sql.Edition)
                        Me.priInfoAppData(sb, "Complete Version", sql.CompleteVersion)
                        Me.priInfoAppData(sb, String.Empty, String.Empty)
                    Next

                Else
                    Me.priInfoAppData(sb, "Cannot find data", String.Empty)

                End If

            Catch ex As Exception
                'NOT to call BaseApp.Generate(ex) !!!
            End Try

            ' Identity -----------------------------------
            Try

                'Bug: GetCurrent perde l'identità impersonificata
                'Current principal
                Me.priInfoAppTitle(sb, "User Data")

                ' Same identity choice as priGetUserWIN: the thread principal when it is an
                ' authenticated Windows identity, otherwise the process identity.
                Dim idWIN As System.Security.Principal.WindowsIdentity = Nothing

                '1. Ottiene dati  da current principal
                If System.Threading.Thread.CurrentPrincipal.Identity.IsAuthenticated AndAlso _
                  TypeOf System.Threading.Thread.CurrentPrincipal.Identity Is System.Security.Principal.WindowsIdentity Then
                    idWIN = CType(System.Threading.Thread.CurrentPrincipal.Identity, System.Security.Principal.WindowsIdentity)
                    Me.priInfoAppData(sb, "Identity", "Current Thread")
                Else
                    '2. Ottenendoli statici altrimenti
                    idWIN = System.Security.Principal.WindowsIdentity.GetCurrent()
                    Me.priInfoAppData(sb, "Identity", "Current Windows Session")
                End If

                If idWIN IsNot Nothing Then
                    With idWIN
                        Me.priInfoAppData(sb, "Is Authenticated", .IsAuthenticated)
                        If .IsAuthenticated Then

                            Me.priInfoAppData(sb, "Name", .Name)

                            'Information
                            Me.priInfoAppData(sb, "Authentication Type:", .AuthenticationType)
                            Me.priInfoAppData(sb, "Is Anonymous", .IsAnonymous)
                            Me.priInfoAppData(sb, "Is Guest", .IsGuest)
                            Me.priInfoAppData(sb, "Is System", .IsSystem)
                            Me.priInfoAppData(sb, "Owner SID", .Owner.ToString())
                            Me.priInfoAppData(sb, "User SID", .User.ToString())
                            Me.priInfoAppData(sb, "Impersonation Level", .ImpersonationLevel.ToString())

                            'Groups
                            Me.priInfoAppTitle(sb, "User Groups")
                            For Each grp As System.Security.Principal.IdentityReference In .Groups
                                Me.priInfoAppData(sb, grp.ToString(), String.Empty)
                            Next

                        End If
                    End With
                End If

            Catch ex As Exception
                'NOT to call BaseApp.Generate(ex) !!!
            End Try

            'Jallavik.Framework Users ----------------------------------
            If Me.UseFrameworkUsers Then

                If clUtente.CurrentUser IsNot Nothing AndAlso clUtente.CurrentUser.IsSync Then
                    Me.priInfoAppTitle(sb, "Jallavik Framework User Data")

                    With clUtente.CurrentUser
                        Me.priInfoAppData(sb, "GUID", .UserGUID.ToString())
                        Me.priInfoAppData(sb, "Owner GUID", .OwnerGUID.ToString())
                        Me.priInfoAppData(sb, "Is Logged", .IsLogged)

                        ' !CI is the default-member lookup with the key "CI", as CurrentUser("CI")
                        ' in UserCI. The " " appended to SYS and Nominativo keeps an empty value
                        ' numbered and labelled instead of printed as a bare line.
                        Me.priInfoAppData(sb, "Username", !CI)
                        Me.priInfoAppData(sb, "Role", .Ruolo.ToString())
                        Me.priInfoAppData(sb, "Is Internal", !SYS & " ")

                        'Il Nominativo può essere vuoto
                        Me.priInfoAppData(sb, "Name", !Nominativo & " ")

                        Me.priInfoAppData(sb, "Login Date", .UltimoAccesso.ToString())

                        'Solo se c'è un utente associato
                        Dim sbCons As System.Text.StringBuilder = Nothing
                        Dim sbNeg As System.Text.StringBuilder = Nothing
                        Dim sbNA As System.Text.StringBuilder = Nothing

                        ' Entries are sorted into three buffers so that denied ones print first,
                        ' then granted, then not applied. Section numbers are taken when each
                        ' buffer is first created, so they follow the order of first appearance,
                        ' not the print order.
                        For Each aut As clAutorizzazioneUtente In .ListaAutorizzazioni()
                            Select Case aut.Valore

                                Case enValoreAutorizzazione.Consenti
                                    If sbCons Is Nothing Then
                                        sbCons = New System.Text.StringBuilder(1024)
                                        Me.priInfoAppTitle(sbCons, "Authorizations GRANTED")
                                    End If
                                    Me.priInfoAppData(sbCons, aut.ToString(), String.Empty)

                                Case enValoreAutorizzazione.Nega
                                    If sbNeg Is Nothing Then
                                        sbNeg = New System.Text.StringBuilder(1024)
                                        Me.priInfoAppTitle(sbNeg, "Authorizations DENIED")
                                    End If
                                    Me.priInfoAppData(sbNeg, aut.ToString(), String.Empty)

                                Case enValoreAutorizzazione.NonApplicato
                                    If sbNA Is Nothing Then
                                        sbNA = New System.Text.StringBuilder(1024)
                                        Me.priInfoAppTitle(sbNA, "Authorizations NOT APPLIED")
                                    End If
                                    Me.priInfoAppData(sbNA, aut.ToString(), String.Empty)

                            End Select
                        Next

                        'Prima quelle negate
                        If sbNeg IsNot Nothing Then
                            sb.Append(sbNeg.ToString())
                        End If

                        If sbCons IsNot Nothing Then
                            sb.Append(sbCons.ToString())
                        End If

                        If sbNA IsNot Nothing Then
                            sb.Append(sbNA.ToString())
                        End If


                    End With
                End If

                'Azioni (non legate a un utente specifico)
                If clUtente.SystemUser IsNot Nothing AndAlso clUtente.SystemUser.IsSync Then

                    Me.priInfoAppTitle(sb, "System Rules")
                    For Each autSys As clAutorizzazioneUtente In clUtente.SystemUser.ListaAutorizzazioni()
                        Me.priInfoAppData(sb, autSys.ToString() & " - " & autSys.Valore.ToString().ToUpper(), String.Empty)
                    Next
                End If
            End If

            ' Error ------------------------------------
            Me.priInfoAppTitle(sb, "Error")
            With Me.LastError
                Me.priInfoAppData(sb, "Date Stamp", .dtStamp.ToString())
                Me.priInfoAppData(sb, "ID", .IDRif.ToString())
                Me.priInfoAppData(sb, "Title WIN", .TitleWIN)
                Me.priInfoAppData(sb, "Title Prompt", .TitlePrompt)

                Me.priInfoAppData(sb, "Original Prompt", .OriginalPrompt)
                ' The value " " keeps the label numbered; the multi-line prompt follows as its own
                ' unnumbered line.
                Me.priInfoAppData(sb, "Displayed Prompt", " ")
                Me.priInfoAppData(sb, .DisplayedPrompt, String.Empty)

                Me.priInfoAppData(sb, "Button Pressed", .ButtonPressed.ToString())
                Me.priInfoAppData(sb, "WIN Style", .WinStyle.ToString())
                Me.priInfoAppData(sb, "Severity", .Severity.ToString())

                ' DebugInfo
                Me.priInfoAppData(sb, "Debug Info", " ")
                Me.priInfoAppData(sb, .DebugInfo, String.Empty)

                ' Exception
                If Not .ex Is Nothing Then
                    Dim exCur As Exception = .ex
                    'Avoid memory overflow
                    Dim iExceptionCount As Integer = 0
                    Me.priInfoAppTitle(sb, "Exception")
                    Try
                        While Not exCur Is Nothing
                            Me.priInfoAppData(sb, "Type", exCur.GetType().ToString())
                            Me.priInfoAppData(sb, "Message", exCur.Message)
                            Me.priInfoAppData(sb, "TargetSite", exCur.TargetSite.ToString())
                            Me.priInfoAppData(sb, "Source", exCur.Source)
                            Me.priInfoAppData(sb, "Stack Trace", " ")
                            Me.priInfoAppData(sb, exCur.StackTrace, String.Empty)
                            exCur = exCur.InnerException

                            'Inner Exception
                            If Not exCur Is Nothing Then
                                Me.priInfoAppTitle(sb, "Inner Exception")
                                iExceptionCount += 1
                            End If

                            ' Stops after more than 100 inner exceptions, so a very deep or cyclic
                            ' chain cannot grow the dump without end.
                            If iExceptionCount > 100 Then
                                Me.priInfoAppData(sb, "Too Many Exceptions!!", iExceptionCount.ToString())
                                exCur = Nothing
                            End If
                        End While
                    Catch ex As Exception

                    End Try

                End If

            End With

            Me.priInfoAppTitle(sb, "Current System.Environment.StackTrace")
            Me.priInfoAppData(sb, Environment.StackTrace, String.Empty)

            ' Application Data ------------------------------------
            Me.priInfoAppTitle(sb, "Application Forms")
            For Each frm As Form In System.Windows.Forms.Application.OpenForms
                Me.priInfoAppData(sb, frm.Name, frm.Text)
            Next

            ' Classe EventManager in sessione ----------------------------------
            Me.priInfoAppTitle(sb, "Event Manager Session Activity")
            Me.priInfoAppData(sb, "Generated", Me.CounterGenerated)
            Me.priInfoAppData(sb, "Saved", Me.CounterSaved)
            Me.priInfoAppData(sb, "Displayed", Me.CounterDisplayed)
            Me.priInfoAppData(sb, "Security Errors", Me.CounterAccessErrors)
            Me.priInfoAppData(sb, "Handled Exceptions", Me.CounterExHandled)
            Me.priInfoAppData(sb, "Unhandled Exceptions", Me.CounterExUnHandled)

            ' Assemblies ----------------------------------
            Me.priInfoAppTitle(sb, "Assembly List")
            For Each fileItem As String In System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath, "*.dll")


                Try
                    ' LoadFile loads each DLL into the current AppDomain, where it stays for the
                    ' rest of the process. A file that cannot be loaded is listed by its path
                    ' alone.
                    Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(fileItem)
                    If Not objAssembly Is Nothing Then
                        Dim objAssemblyName As System.Reflection.AssemblyName = objAssembly.GetName()

                        If objAssemblyName IsNot Nothing Then
                            Me.priInfoAppData(sb, objAssemblyName.Name, objAssemblyName.Version.ToString())
                        End If
                    End If

                Catch ex As Exception
                    Me.priInfoAppData(sb, fileItem, String.Empty)
                End Try


            Next

            ' Application Thread Info ----------------------------------
            Me.priInfoAppTitle(sb, "Application Threads")
            Try
                Dim at As System.Diagnostics.ProcessThreadCollection = System.Diagnostics.Process.GetCurrentProcess().Threads
                Me.priInfoAppData(sb, System.Diagnostics.Process.GetCurrentProcess().ProcessName, String.Empty)
                For Each t As System.Diagnostics.ProcessThread In at
                    Me.priInfoAppData(sb, "ID", t.Id)
                    Me.priInfoAppData(sb, "Base Priority", t.BasePriority)
                    Me.priInfoAppData(sb, "Current Priority", t.CurrentPriority)
                    Me.priInfoAppData(sb, "Start Time", t.StartTime.ToString())
                    Me.priInfoAppData(sb, "Thread State", t.ThreadState.ToString())
                    Me.priInfoAppData(sb, "Total Processor Time (seconds)", t.TotalProcessorTime.TotalSeconds.ToString())
                    Me.priInfoAppData(sb, "User Processor Time (seconds)", t.UserProcessorTime.TotalSeconds.ToString())
                    Me.priInfoAppData(sb, String.Empty, String.Empty)
                Next
            Catch ex As Exception

            End Try

            ' Process Info ----------------------------------
            Me.priInfoAppTitle(sb, "Local Processes")
            Dim arProcesses() As System.Diagnostics.Process = Nothing
            Try
                arProcesses = System.Diagnostics.Process.GetProcesses()
                For Each p As System.Diagnostics.Process In arProcesses
                    Me.priInfoAppData(sb, p.ProcessName, String.Empty)
                    Me.priInfoAppData(sb, "ID", p.Id)
                    Me.priInfoAppData(sb, "Responding", p.Responding.ToString())
                    Me.priInfoAppData(sb, "Start Time", p.StartTime.ToString())
                    Me.priInfoAppData(sb, "Main Window Title", p.MainWindowTitle & " ")
                    Me.priInfoAppData(sb, "Total Processor Time", p.TotalProcessorTime.ToString())
                    Me.priInfoAppData(sb, String.Empty, String.Empty)
                Next

            Catch ex As Exception

            Finally
                If arProcesses IsNot Nothing Then
                    For Each p As System.Diagnostics.Process In arProcesses
                        p.Dispose()
                    Next
                End If
            End Try

            If Me.UseFrameworkUsers Then

                If clUtente.CurrentUser IsNot Nothing AndAlso clUtente.CurrentUser.IsSync Then

                    Dim ardw() As DataRow = clUtente.CurrentUser.EsportaConfigurazione(String.Empty, DataViewRowState.None)

                    If ardw IsNot Nothing AndAlso ardw.Count > 0 Then
                        Me.priInfoAppTitle(sb, "User Configuration")

                        For Each rw As DataRow In ardw
                            Me.priInfoAppTitle(sb, rw("ID").ToString() & " - " & rw("Dato").ToString())
                            Me.priInfoAppData(sb, rw("Valore").ToString(), String.Empty)
                        Next

                    End If
                End If

                If clUtente.SystemUser IsNot Nothing AndAlso clUtente.SystemUser.IsSync Then

                    Dim ardw() As DataRow = clUtente.SystemUser.EsportaConfigurazione(String.Empty, DataViewRowState.None)

                    If ardw IsNot Nothing AndAlso ardw.Count > 0 Then
                        Me.priInfoAppTitle(sb, "System User Configuration")

                        For Each rw As DataRow In ardw
                            Me.priInfoAppTitle(sb, rw("ID").ToString() & " - " & rw("Dato").ToString())
                            Me.priInfoAppData(sb, rw("Valore").ToString(), String.Empty)
                        Next


                    End If

                End If
            End If


        Catch ex As Exception
            ' Whatever failed, the text gathered so far is kept and the exception is appended;
            ' Finally always ends the dump with "EOF".
            sb.AppendLine()
            sb.AppendLine("----")
            sb.AppendLine()
            sb.AppendFormat("Durante la generazione di questo log si sono verificate ulteriori eccezioni: {0}", ex.ToString())

        Finally
            sb.AppendLine("EOF")

        End Try

        Return sb.ToString()

    End Function

    Private iTitle As Integer = 0
    Private iData As Integer = 0

    Public Function GetSystemInformation() As IDictionary(Of String, Object)

        ' Dictionary.Add throws on a repeated key, so every key must stay unique. Any failure
        ' returns the entries gathered so far.
        Dim dic As New Dictionary(Of String, Object)(35)

        Try
            'GMT
            dic.Add("Now.UTCUnixTimeStamp", BaseApp.FromDateTimeToUTCUnixTimeStamp(Now))

            With My.Application
                dic.Add("My.Application.Info.AssemblyName", .Info.AssemblyName)
                dic.Add("My.Application.Info.CompanyName", .Info.CompanyName)

                dic.Add("My.Application.Info.DirectoryPath", .Info.DirectoryPath)
                dic.Add("My.Application.Info.ProductName", BaseApp.Current.PublicName)

                dic.Add("My.Application.Info.Version.ToString", .Info.Version.ToString())

                'Current Culture
                dic.Add("My.Application.Culture.ToString", .Culture.ToString())
            End With

            'SQL Connection String
            'MI RACCOMANDO: Le SQL options possono dividere per 2 la capacità del campo
            dic.Add("BaseApp.Current.ConnectionMan.MyConnection.ConnectionString", Me.priHidePassword(BaseApp.Current.ConnectionMan.MyConnection.ConnectionString))

            dic.Add("BaseApp.Current.EventMan.DBVersion", Me.DBVersion)
            dic.Add("BaseApp.Current.EventMan.DBVersionRequired", Me.DBVersionRequired)

            ' Framework ------------------------------------
            dic.Add("BaseApp.Current.EventMan.NETProductName", Me.NETProductName)
            dic.Add("BaseApp.Current.EventMan.NETProductVersion", Me.NETProductVersion)
            ' The value is a Version object, or an empty string when the version could not be
            ' read.
            dic.Add("BaseApp.Current.EventMan.IEVersion.ToString", If(Me.IEVersion IsNot Nothing, CObj(Me.IEVersion), String.Empty))

            With My.Computer

                dic.Add("My.Computer.Info.Name", .Name)
                With .Info
                    'Physical memory
                    dic.Add("My.Computer.Info.TotalPhysicalMemory", .TotalPhysicalMemory)

                    'Virtual Memory
                    dic.Add("My.Computer.Info.TotalVirtualMemory", .TotalVirtualMemory)

                    'OS Data
                    dic.Add("My.Computer.Info.OSFullName", .OSFullName)
                    dic.Add("My.Computer.Info.OSPlatform", .OSPlatform)
                    dic.Add("My.Computer.Info.OSVersion", .OSVersion)

                End With

            End With

            dic.Add("Screen.AllScreens.Count", Screen.AllScreens.Count())
            dic.Add("Screen.PrimaryScreen.DeviceName", Screen.PrimaryScreen.DeviceName)
            dic.Add("Screen.PrimaryScreen.Bounds.Width", Screen.PrimaryScreen.Bounds.Width)
            dic.Add("Screen.PrimaryScreen.Bounds.Height", Screen.PrimaryScreen.Bounds.Height)

            dic.Add("Environment.CommandLine", Environment.CommandLine)
            dic.Add("Environment.HasShutdownStarted", Environment.HasShutdownStarted)
            dic.Add("Environment.Is64BitOperatingSystem", Environment.Is64BitOperatingSystem)
            dic.Add("Environment.Is64BitProcess", Environment.Is64BitProcess)

            dic.Add("Environment.ProcessorCount", Environment.ProcessorCount)
            dic.Add("Environment.UserDomainName", Environment.UserDomainName)
            dic.Add("Environment.UserInteractive", Environment.UserInteractive)
            dic.Add("Environment.UserName", Environment.UserName)

            'Inserisci dati SQL find.
            Dim fra As New Jallavik.Framework.Data.Sql.clEmbeddedSQLInstall
            Dim lis As IList(Of Jallavik.Framework.Data.Sql.clSQLServerInfo) = fra.EnumerateSQLServerInfo()
            If Not lis Is Nothing AndAlso lis.Count > 0 Then

                dic.Add("lisSQLServer.Count", lis.Count)
                Dim idx As Integer = 0
                For Each sql As Jallavik.Framework.Data.Sql.clSQLServerInfo In lis
                    Dim dic2 As New Dictionary(Of String, Object)(5)
                    dic2.Add("Server", sql.Server)
                    dic2.Add("InstanceName", sql.InstanceName)
                    dic2.Add("Version.ToString", sql.Version.ToString())
                    dic2.Add("Edition", sql.Edition)
                    dic2.Add("CompleteVersion", sql.CompleteVersion)
                    ' Each server becomes a nested dictionary under "lisSQLServer(0)",
                    ' "lisSQLServer(1)" and so on; lisSQLServer.Count is 0 when none is found.
                    dic.Add("lisSQLServer(" & idx & ")", dic2)
                    idx += 1
                Next

            Else
                dic.Add("lisSQLServer.Count", 0)

            End If

        Catch ex As Exception
            'Non deve mai fallire

        End Try

        Return dic

    End Function

    ''' <summary>
    ''' Any non-empty password becomes "*****". A string the builder cannot parse returns empty, so
    ''' the original text is never passed on.
    ''' </summary>
    Private Function priHidePassword(ByVal sConnectionString As String) As String
        Try
            Dim csb As New System.Data.SqlClient.SqlConnectionStringBuilder(sConnectionString)
            If Not String.IsNullOrEmpty(csb.Password) Then csb.Password = "*****"
            Return csb.ConnectionString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function


    ''' <summary>
    ''' Return true if database version is aligned
    ''' </summary>
    ''' <param name="iID">Patch ID</param>
    ''' <returns>Read from database</returns>
    ''' <remarks>Col codice sotto verificamo solo se DBVersion è stata settata e se 
    ''' DBVersion è minore di DBVersionRequired, cioè solo se la versione del DBMS è 
    ''' richiesta. Solo alla prima chiamata la funzione interroga il DBMS</remarks>
    Public Overridable Function DBRevisionCheck(ByVal iID As Integer) As Boolean
        ' Stays True if the connection or the query throws.
        Dim bReturn As Boolean = True
        Try

            ' With both versions at their default of 0, nothing is checked and True is returned.
            If Me.DBVersion < Me.DBVersionRequired Then
                'Solo se la versione è stata settata e non allineata
                If Me.lsPatchID Is Nothing Then Me.lsPatchID = New List(Of Integer)

                ' Only patches that were found are cached, so a missing patch is queried again,
                ' and event 354 generated, on every call.
                If Not Me.lsPatchID.Contains(iID) Then
                    'Solo se non esiste già la patch
                    Dim sConn As String = BaseApp.Current.ConnectionMan("DBRevisionCheck").ConnectionString
                    Using myConn As New System.Data.SqlClient.SqlConnection(sConn)

                        'Ottieni l'ultima versione 
                        myConn.Open()
                        Dim sSQL As String = " SELECT COUNT(ID) " _
                                                & "FROM fraVersione " _
                                                & "WHERE ID = @ID"

                        Using myComm As New System.Data.SqlClient.SqlCommand(sSQL, myConn)
                            myComm.Parameters.AddWithValue("@ID", iID)
                            ' Any row in fraVersione with this ID means the patch is applied.
                            Dim iRo As Integer = CInt(myComm.ExecuteScalar)
                            bReturn = (iRo > 0)
                        End Using

                        If myConn.State = ConnectionState.Open Then
                            myConn.Close()
                        End If

                    End Using
                    If bReturn Then
                        lsPatchID.Add(iID)
                    Else
                        Me.Generate(354)
                    End If

                End If
            End If

        Catch ex As Exception
            'NO BaseApp.Current.Generao(ex)
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Store a reference to supply to forms opened with this option to search their log
    ''' </summary>
    ''' <param name="boComputerCI">True if you wanna have computer name too</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UserCI(ByVal boComputerCI As Boolean) As String
        Dim sUserCI As String = String.Empty

        Try
            ' Forms returned: "CI - Nominativo (UserWIN)", or "(UserWIN@ComputerCI)" at the end
            ' with boComputerCI. When nobody is logged in, the localized "Scollegato" appears in
            ' lower case inside angle brackets. Without framework users the result is "UserWIN" or
            ' "UserWIN@ComputerCI". Empty on failure.
            If Me.UseFrameworkUsers Then

                If clUtente.CurrentUser Is Nothing OrElse Not clUtente.CurrentUser.IsLogged Then
                    sUserCI = "<" & BaseApp.GetString("Scollegato").ToLower() & ">"
                Else
                    sUserCI = clUtente.CurrentUser("CI")
                    If clUtente.CurrentUser("Nominativo") <> String.Empty Then sUserCI &= " - " & clUtente.CurrentUser("Nominativo")
                End If

                If Not boComputerCI Then
                    sUserCI &= " (" & LastError.UserWIN & ")"
                Else
                    sUserCI &= " (" & LastError.UserWIN & "@" & LastError.ComputerCI & ")"
                End If

            Else

                If Not boComputerCI Then
                    sUserCI = LastError.UserWIN
                Else
                    sUserCI = LastError.UserWIN & "@" & LastError.ComputerCI
                End If

            End If

        Catch ex As Exception
            'Ha fallito per qualche motivo
        End Try

        Return sUserCI
    End Function

    ''' For internal compatibility only
    Public Function UserCI() As String
        Return Me.UserCI(False)
    End Function

    Private Sub priExceptionUnHandled(ByVal ex As Exception)

        Try
            Dim ter As MsgBoxResult = Me.priShowThreadExceptionDialog(ex)

            ' Only Abort ends the application; Retry and Ignore return to the message loop.
            If ter = MsgBoxResult.Abort Then
                'NON GENERARE UNHANDLED EXCEPTION AGGIUNTIVA
                Call BaseApp.Current.Exit()
            End If
        Catch ex2 As Exception
            ' If the dialog itself fails, a final event is generated and shown, and the
            ' application exits whether or not that succeeds.
            Try
                Me.Generate(BaseApp.GetString("Si è verificato un errore fatale. L'applicazione sarà terminata."), ex2)
                Me.LastError.TitleWIN = BaseApp.GetString("Errore fatale dell'applicazione")
                Me.Display()
            Finally
                'NON GENERARE UNHANDLED EXCEPTION AGGIUNTIVA
                Call BaseApp.Current.Exit()
            End Try
        End Try
    End Sub

    Private Function priShowThreadExceptionDialog(ByVal ex As Exception) As MsgBoxResult


        'Unhandled vanno sempre salvati sul database
        'utilizziamo qua gen senza exit to avoid exception looping
        Me.iCounterExUnHandled += 1
        ' 2 + 16 + 64 = 82. Its icon bits give 80, the FatalException pattern, so the advanced
        ' window is shown with Abort, Retry and Ignore.
        Me.Generate(BaseApp.GetString("Si è verificata un'eccezione non gestita."), ex, MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.Information)
        ' Generate counted this exception as handled. The decrement undoes that, so it appears
        ' only in CounterExUnHandled.
        Me.iCounterExHandled -= 1 'Ho la unhandled, cosi la annullo
        Me.LastError.TitleWIN = BaseApp.GetString("Errore fatale dell'applicazione")

        'Hack relativo alla toolstrip che restituisce un eccezione senza motivo
        'System.NullReferenceException: Oggetto non impostato su un'istanza di un oggetto.
        '   in CrystalDecisions.Windows.Forms.PageControl.OnMouseMove(MouseEventArgs e)
        '   in System.Windows.Forms.Control.WmMouseMove(Message& m)
        '   in System.Windows.Forms.Control.WndProc(Message& m)
        '   in ScintillaNET.Scintilla.WndProc(Message& m)
        '   in System.Windows.Forms.Control.ControlNativeWindow.OnMessage(Message& m)
        '   in System.Windows.Forms.Control.ControlNativeWindow.WndProc(Message& m)
        '   in System.Windows.Forms.NativeWindow.DebuggableCallback(IntPtr hWnd,     Int32 msg, IntPtr wparam, IntPtr lparam)
        '   in System.Windows.Forms.UnsafeNativeMethods.DispatchMessageW(MSG& msg)
        If TypeOf ex Is NullReferenceException AndAlso ex.StackTrace.Contains("CrystalDecisions.Windows.Forms.PageControl.OnMouseMove") Then
            ' The event is already logged; only the dialog is skipped, and Ignore keeps the
            ' application running.
            Return MsgBoxResult.Ignore
        End If

        Return Me.Display()

    End Function

    ''' <summary>
    ''' Legge il testo dell'errore e titoli dal DB in memoria
    ''' </summary>
    Private Function priErrFind(ByVal iID As Integer) As Boolean

        Dim boFound As Boolean = False
        Try

            'ID minore di 100 sono gli eventi interni, salvati in memoria e non dal database
            If iID < 100 Then
                ' IDs below 100 are not looked up. The caller must set titles, prompt and style
                ' itself; otherwise those of the previous event remain in LastError.
                boFound = True
                Exit Try
            End If

            Dim myDataset As System.Data.DataSet = BaseApp.Current.LocaleDataSet
            Dim myTable As DataTable = myDataset.Tables("EventType")

            Dim myColumn As DataColumn
            Dim myRow As DataRow

            If myTable.Rows.Count = 0 Then
                Throw New Exception(BaseApp.GetString("La tabella non contiene righe."))
            End If


            ' Rows.Find needs a primary key, so ID is made the key on each lookup. Duplicate IDs
            ' in the table make this throw, and the lookup then ends in the runtime event below.
            myColumn = myTable.Columns("ID")
            With myColumn
                'Colonna ID
                .AllowDBNull = False
                .ReadOnly = False
                .Unique = True
            End With

            'Proprietà della tabella PK del numero di errore
            myTable.PrimaryKey = New DataColumn() {myColumn}

            myRow = myTable.Rows.Find(iID)

            If Not myRow Is Nothing Then
                ' Found row
                With myRow
                    LastError.TitleWIN = .Item("TitleWin").ToString()
                    LastError.TitlePrompt = .Item("TitlePrompt").ToString()
                    LastError.OriginalPrompt = .Item("Prompt").ToString()

                    LastError.WinStyle = CType(.Item("WinStyle"), MsgBoxStyle)
                    ' Severity goes through CByte, so the column must hold 0 to 255; the values 0
                    ' to 4 map to EventSeverity.
                    LastError.Severity = CType(CByte(.Item("Severity")), EventSeverity)

                    If Not .IsNull("Internal") Then
                        ' A value of 1 marks an internal event: it is logged but never shown by
                        ' Display.
                        LastError.IsInternal = (CType(.Item("Internal"), Byte) = 1)
                    Else
                        LastError.IsInternal = False
                    End If

                    Dim sCustomButtons As String
                    'CustomButtons è una colonna stagna, vedi clEventBase_DB.setColumn
                    LastError.CustomButtons = Nothing
                    If .Table.Columns.Contains("CustomButtons") AndAlso Not .IsNull("CustomButtons") Then
                        sCustomButtons = .Item("CustomButtons").ToString().Trim()
                        If sCustomButtons <> String.Empty Then
                            ' Texts are separated by ";". For example, "Save;Discard;Cancel" gives
                            ' three buttons. A blank or missing column leaves CustomButtons as
                            ' Nothing, which means standard buttons.
                            LastError.CustomButtons = sCustomButtons.Split(";"c)
                        End If
                    End If

                End With

                boFound = True

            Else
                ' A missing row is turned into an exception so that the handler below logs it as a
                ' runtime event with IDRif 1. That overwrites LastError and this function returns
                ' False, so Generate(iID, ...) neither formats nor saves the requested ID.
                Throw New Exception(BaseApp.GetString("Nessuna riga corrisponde a questo criterio."))

            End If

        Catch ex As Exception
            'Verificare presenza tabella
            Me.Generate(BaseApp.GetString("Non è stato possibile trovare l'errore con codice") & " " & iID & ".", ex)
        End Try

        Return boFound

    End Function

    Private Function priErrFormat() As Boolean
        Dim boFound As Boolean = False
        Try


            Dim iStart As Integer = If(Not Me.LastError.Para Is Nothing, Me.LastError.Para.GetLowerBound(0), 0)
            Dim iEnd As Integer = If(Not Me.LastError.Para Is Nothing, Me.LastError.Para.GetUpperBound(0), -1)

            ' Links from the previous event are dropped below (lisLinkPara is set to Nothing), so
            ' LinkPara always describes only the last formatted prompt.
            Dim sCercaInput As String = String.Empty
            Dim sCercaPrec As String = Me.LastError.OriginalPrompt
            Dim sCercaCur As String = String.Empty

            'Memorizza info link
            lisLinkPara = Nothing

            ' "§" in table texts becomes CRLF before any substitution, so the link offsets
            ' computed below already count 2 characters per line break.
            sCercaPrec = sCercaPrec.Replace("§", vbCrLf)
            Dim i As Integer
            ' Para(i) fills placeholder %(i+1), first occurrence only. Example: "File %1 in %2"
            ' with Para = {"a.txt", "C:\"} gives "File a.txt in C:\". Only when %n is absent is #n
            ' tried, and a #n replacement also becomes a link. A Nothing Para gives iEnd -1, so
            ' the loop is skipped.
            For i = iStart To iEnd
                sCercaCur = sCercaPrec
                sCercaInput = "%" & i + 1
                sCercaPrec = Replace(sCercaPrec, sCercaInput, Me.LastError.Para(i), 1, 1)

                'Inserito nuovo collegamento
                If sCercaCur = sCercaPrec Then
                    'link
                    sCercaInput = "#" & i + 1

                    'SOSTITUISCI SENZA cERCARE NEL TESTO ORIGINALE E MEMORIZZA AL CONTEMPO L'INDICE DEL LINK 
                    sCercaPrec = Replace(sCercaPrec, sCercaInput, Me.LastError.Para(i), 1, 1)

                    ' The offset is the 0-based position of #n in the text after all earlier
                    ' replacements. Example: "See #1" with Para(0) = "log" gives iX = 4 and a link
                    ' over "log".
                    If sCercaPrec <> sCercaCur Then
                        Dim iX As Integer = InStr(sCercaCur, sCercaInput, CompareMethod.Text) - 1
                        Me.priErrLink(iX, Me.LastError.Para(i), String.Empty)
                    End If

                End If
            Next


            ' Constants are tried only when the text contains a brace. %{Key} is replaced at every
            ' occurrence. #{Key} is replaced only at the first occurrence and becomes a link named
            ' "linkConstant" & Key & line index.
            If Not Me.dicConstants Is Nothing AndAlso Me.dicConstants.Count > 0 AndAlso sCercaPrec.Contains("{") Then
                For Each sKey As String In dicConstants.Keys
                    'Memorizza anche {{questo}}
                    sCercaInput = "%{" & sKey & "}"
                    Dim sValue As String = Me.dicConstants.Item(sKey)
                    sCercaCur = sCercaPrec
                    sCercaPrec = sCercaPrec.Replace(sCercaInput, sValue)

                    'Inserito nuovo collegamento
                    If sCercaCur = sCercaPrec Then
                        'link per csot riportata in modo errato
                        Dim sCercaLink As String = "#{" & sKey & "}"

                        'SOSTITUISCI SENZA cERCARE NEL TESTO ORIGINALE E MEMORIZZA AL CONTEMPO L'INDICE DEL LINK 
                        sCercaPrec = Replace(sCercaPrec, sCercaLink, sValue, 1, 1)

                        If sCercaPrec <> sCercaCur Then
                            Dim iX As Integer = InStr(sCercaCur, sCercaLink, CompareMethod.Text) - 1
                            Me.priErrLink(iX, sValue, "linkConstant" & sKey & "{0}")
                        End If

                    End If
                Next
            End If

            Me.LastError.DisplayedPrompt = sCercaPrec
            ' sDSFormat comes from New with the slots {0} title, {1} subtitle, {2} style, {3}
            ' severity and {4} displayed prompt. DS is the text written to fraEventLog.
            Me.LastError.DS = String.Format(Me.sDSFormat, Me.LastError.TitleWIN, _
                                            Me.LastError.TitlePrompt, _
                                            Me.LastError.WinStyle.ToString(), _
                                            Me.LastError.Severity.ToString(), _
                                            Me.LastError.DisplayedPrompt)

            boFound = True
        Catch ex As Exception
            'If I generate an error in this sub the method eventHandler
            'will exit to avoid unstability and infinite loop there
        End Try
        Return boFound
    End Function

    ''' <summary>
    ''' Adds one link per line of sPara, starting at iStartPara. Each following line starts Length +
    ''' 2 further on; the 2 is the CRLF between lines. Example: "ab" &amp; vbCrLf &amp; "cd" at 5
    ''' gives link0 at (5, 2) and link1 at (9, 2). sLinkNameMask must contain {0} for the line
    ''' index, and an empty mask means "link{0}".
    ''' </summary>
    Private Function priErrLink(ByVal iStartPara As Integer, _
                                ByVal sPara As String, _
                                ByVal sLinkNameMask As String) As Boolean
        Dim boInd As Boolean = True

        If Me.lisLinkPara Is Nothing Then Me.lisLinkPara = New List(Of LinkLabel.Link)
        If String.IsNullOrEmpty(sLinkNameMask) Then sLinkNameMask = "link{0}"

        Try
            Using myStrReader As New System.IO.StringReader(sPara)
                Dim sLine As String = Nothing
                Dim iIndex As Integer = 0
                Do
                    sLine = myStrReader.ReadLine()
                    If Not sLine Is Nothing Then
                        Dim linkNew As New LinkLabel.Link(iStartPara, sLine.Length, Nothing)
                        linkNew.Description = sLine

                        linkNew.Enabled = True
                        linkNew.Name = String.Format(sLinkNameMask, iIndex)

                        Me.lisLinkPara.Add(linkNew)

                        'E BASTA! Tutte le altre informazioni iniziali (Description) possono essere settate al bisogno

                        iStartPara += sLine.Length + 2
                        iIndex += 1
                    End If
                Loop Until sLine Is Nothing

                myStrReader.Close()
            End Using


        Catch ex As Exception
            boInd = False
            'NO BaseApp.Generate(exception)!!!
        End Try

        Return boInd
    End Function

    ''' <summary>
    ''' In SilentMode nothing is written, yet the event still counts as generated and TitleWIN still
    ''' gets the "*".
    ''' </summary>
    Private Function priErrSave() As Boolean
        Dim boSaved As Boolean = False

        Try

            'Vietato salvare le info. Utilizzato in caso di exit
            If Not Me.SilentMode Then

                Dim sConn As String = BaseApp.Current.ConnectionMan("Eventlog Update").ConnectionString
                Dim mySQL As String = " INSERT INTO fraEventLog " _
                                        & " ( dtStamp, IDRif, DS, Debug, ButtonPressed, Severity,  " _
                                        & "  AppCI, ComputerCI, UserCI ) " _
                                        & " VALUES " _
                                        & " ( @dtStamp, @IDRif, @DS, @Debug, @ButtonPressed, @Severity, " _
                                        & "  @AppCI, @ComputerCI, @UserCI ) "


                Using myConn As New System.Data.SqlClient.SqlConnection(sConn)
                    myConn.Open()

                    Using myComm As New System.Data.SqlClient.SqlCommand(mySQL, myConn)
                        myComm.Parameters.AddWithValue("@dtStamp", Me.LastError.dtStamp)
                        myComm.Parameters.AddWithValue("@IDRif", Me.LastError.IDRif)
                        myComm.Parameters.AddWithValue("@DS", Me.LastError.DS)
                        myComm.Parameters.AddWithValue("@Debug", Me.LastError.DebugInfo)
                        myComm.Parameters.AddWithValue("@ButtonPressed", Me.LastError.ButtonPressed)

                        myComm.Parameters.AddWithValue("@Severity", Me.LastError.Severity)
                        myComm.Parameters.AddWithValue("@AppCI", Me.LastError.AppCI)
                        myComm.Parameters.AddWithValue("@ComputerCI", Me.LastError.ComputerCI)
                        ' Mid$ is 1-based; this keeps at most the first 254 characters of the user
                        ' text.
                        myComm.Parameters.AddWithValue("@UserCI", Mid$(Me.UserCI(), 1, 254))

                        Dim iRigheModificate As Integer = myComm.ExecuteNonQuery()
                        boSaved = (iRigheModificate > 0)
                    End Using
                End Using

            End If

        Catch ex As Exception
            'USELESS: Exception generation
        Finally
            If Not boSaved Then
                ' A trailing "*" on the window title marks an event that did not reach the log,
                ' and each failed save adds another one.
                Me.LastError.TitleWIN = Me.LastError.TitleWIN & "*"
            Else
                Me.iCounterSaved += 1
            End If

            'Numero di errori non gestiti solo se boolean = false!
            Me.iCounterGenerated += 1
        End Try

        Return boSaved
    End Function


    ''' <summary>
    ''' Prefers an authenticated Windows identity on the thread principal, as under impersonation;
    ''' otherwise it uses WindowsIdentity.GetCurrent. Empty on failure.
    ''' </summary>
    Private Function priGetUserWIN() As String
        Dim user As String = String.Empty

        Try

            ' Verifica impersonazione
            'Current principal
            Dim idWIN As System.Security.Principal.WindowsIdentity = Nothing

            '1. Ottiene identità da current principal
            If System.Threading.Thread.CurrentPrincipal.Identity.IsAuthenticated AndAlso _
              TypeOf System.Threading.Thread.CurrentPrincipal.Identity Is System.Security.Principal.WindowsIdentity Then
                idWIN = CType(System.Threading.Thread.CurrentPrincipal.Identity, System.Security.Principal.WindowsIdentity)

            Else
                '2. Ottenendola statica altrimenti
                idWIN = System.Security.Principal.WindowsIdentity.GetCurrent()

            End If

            If Not idWIN Is Nothing Then
                user = idWIN.Name
            End If

        Catch ex As Exception
            user = String.Empty
        End Try

        Return user
    End Function

    ''' <summary>
    ''' Each section gets the next number, restarts entry numbering and is underlined with 80
    ''' dashes.
    ''' </summary>
    Private Sub priInfoAppTitle(ByRef sb As System.Text.StringBuilder, ByVal sTitle As String)
        Me.iTitle += 1
        Me.iData = 0
        sb.AppendLine()
        sb.AppendFormat("({0}) - {1}", Me.iTitle, sTitle)
        sb.AppendLine()
        sb.AppendLine(StrDup(80, "-"))
    End Sub

    ''' <summary>
    ''' Example: in section 1, first entry "Assembly Name", the label "1.1-Assembly Name" is 17
    ''' characters, so 23 dots pad it to 40, followed by ": " and the value. An empty value prints
    ''' sField alone, without a number; that form carries multi-line text and blank separator lines.
    ''' </summary>
    Private Sub priInfoAppData(ByRef sb As System.Text.StringBuilder, ByVal sField As String, ByVal sValue As String)
        Dim iMaxChar As Integer = 0

        If sValue <> String.Empty Then
            Me.iData += 1

            sField = CStr(Me.iTitle) & "." & Me.iData & "-" & sField
            iMaxChar = 40 - sField.Length
            If iMaxChar > 0 Then sField &= StrDup(iMaxChar, ".")
            sField &= ": "
            sb.AppendLine(vbTab & sField & sValue)
        Else
            sb.AppendLine(vbTab & sField)
        End If
    End Sub

    Private Sub priMsgboxClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Going through the FormList setter detaches this handler as well as removing the entry,
        ' so a closed window is never handed out again for its IDRif.
        If TypeOf sender Is frmMsgBox Then
            With CType(sender, frmMsgBox)
                ' Elimina da collezione
                Me.FormList(.IDRif) = Nothing
            End With
        End If

    End Sub

    Private Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Me.priExceptionUnHandled(e.Exception)
    End Sub
    Private Sub AppDomain_UnhandledException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)

        ' ExceptionObject may be any object; objects that are not an Exception are not reported.
        If TypeOf e.ExceptionObject Is Exception Then
            Me.priExceptionUnHandled(CType(e.ExceptionObject, Exception))
        End If
    End Sub

    '''<version>1.0.3.4</version>
    Public Sub New()

        'Utente corrente. Se non c'è, String.Empty
        Me.LastError.UserWIN = Me.priGetUserWIN()

        ' AppCI, ComputerCI and UserWIN are set only here and are written with every event.
        Me.LastError.AppCI = BaseApp.Current.WindowsTitle
        Me.LastError.ComputerCI = My.Computer.Name & " - " & My.Computer.Info.OSFullName
        ' DS layout: one labelled line each for {0} to {4}, with the labels localized through
        ' BaseApp.GetString.
        Me.sDSFormat = String.Concat(BaseApp.GetString("Titolo finestra"), ": {0} " & vbCrLf, _
                                     BaseApp.GetString("Sottotitolo"), ": {1} " & vbCrLf, _
                                     BaseApp.GetString("Tipo messaggio"), ": {2} " & vbCrLf, _
                                     BaseApp.GetString("Severità"), ": {3} " & vbCrLf, _
                                     BaseApp.GetString("Testo messaggio"), ": {4}")

        ' Handlers on these static events keep this instance alive until Dispose removes them.
        ' Application.ThreadException receives exceptions from Windows Forms message loops;
        ' AppDomain.UnhandledException receives them from any thread.
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Me.Application_ThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Me.AppDomain_UnhandledException
    End Sub

    ' Metodo di dispose
    Protected Overridable Sub Dispose(ByVal Disposing As Boolean)
        ' Handlers are removed only when Dispose(True) runs; after that, disposedValue turns
        ' further calls into no-ops.
        If Not Me.disposedValue Then
            If Disposing Then
                'Disiscrivi eventi
                RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf Me.Application_ThreadException
                RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Me.AppDomain_UnhandledException
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Dispose doesn't require a Finalizer (a performance hit)
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private disposedValue As Boolean ' Per rilevare chiamate ridondanti
End Class

End Namespace
