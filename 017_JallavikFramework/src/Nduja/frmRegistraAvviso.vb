' Shows the application's licensing notices in one reusable dialog. There are three modal variants
' (demo expiry, renewal or grace, and a custom message) and one non-modal informative variant.
' Each shared Show function reads remaining days or a message from the clNdujaGUI object and
' decides whether to show anything. It then builds a form, fills in its links and logo, and hands
' it two lambdas: one fills the texts at Load, the other turns the closing DialogResult into an
' enNdujaUserFeedbackAfterMessage stored in the function's own local. At Load the form first runs
' priRefresh (product name, version, link visibility, logo) and only then the caller's lambda, so
' the lambda's settings win. Exceptions are logged and turned into feedback values instead of
' propagating.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Html

Namespace Jallavik.Framework.Nduja

    Public Class frmRegistraAvviso
        Implements IAppWinStyle

#Region " Classe statica per le istanze singole dei messaggi "

        ''' <summary>
        ''' Holds the demo dialog only while ShowDemoMessageForm shows it; it is cleared once the
        ''' dialog closes, so the next call builds a fresh form whose lambdas capture that call's
        ''' locals.
        ''' </summary>
        Private Shared frmDemoMessageForm As frmRegistraAvviso = Nothing

        ''' <summary>
        ''' Backing field of Logo; picIco receives it only when priRefresh runs at Load, so it must
        ''' be set before the form is shown.
        ''' </summary>
        Private imaLogo As Image

#End Region

        ''' <summary>
        ''' Mostra il messaggio con il form modale standard e ne ritorna lo user feedback
        ''' </summary>
        ''' <param name="cTasteNduja">Riferimento alla classe che gestisce il protocollo</param>
        ''' <remarks></remarks>
        Public Shared Function ShowDemoMessageForm(ByVal cTasteNduja As clNdujaGUI) As enNdujaUserFeedbackAfterMessage
            ' Starts as Unknown. The closing lambda overwrites it when the dialog closes normally,
            ' otherwise a catch block decides the value.
            Dim enRetUserFeedback As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Unknown
            Try

                ' Days left to the demo deadline under the "{DEMO}" key. With 45 and no
                ' ForceAdvice nothing is shown and ContinueUseSoftware is returned. With 10 the
                ' dialog appears with Cancel enabled. With 0 or less it appears with Cancel
                ' disabled.
                Dim iDaysAfterToDeny As Integer = cTasteNduja.LeftDays("{DEMO}")
                If iDaysAfterToDeny <= 31 Or cTasteNduja.ForceAdvice Then
                    'fai comparire la form e registrati sulla demoform
                    Dim deleFormLoadDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                                   Dim frmSender As frmRegistraAvviso = DirectCast(sender, frmRegistraAvviso)
                                                                   ' Continuing to use the software is offered only
                                                                   ' while days remain; the button text is a format
                                                                   ' pattern whose {0} receives the day count, e.g. 10.
                                                                   frmSender.buCancel.Enabled = iDaysAfterToDeny > 0
                                                                   frmSender.buCancel.Text = String.Format(frmSender.buCancel.Text, iDaysAfterToDeny)
                                                                   frmSender.labMessage.Text = CStr(cTasteNduja.Resource("logo256"))
                                                                   frmSender.labInfo3.Text = cTasteNduja.LicenceDetailedDescription
                                                               End Sub
                    ' Runs from FormClosing and writes into this call's enRetUserFeedback through
                    ' the captured local. While days remain, OK means StartActivationWizard and
                    ' any other result means ContinueUseSoftware. Once the demo is over, every
                    ' close, the title bar included, yields StartActivationWizard.
                    Dim deleFormClosingDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                                      If iDaysAfterToDeny > 0 Then
                                                                          enRetUserFeedback = If(DirectCast(sender, frmRegistraAvviso).DialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.StartActivationWizard, enNdujaUserFeedbackAfterMessage.ContinueUseSoftware)
                                                                      Else
                                                                          enRetUserFeedback = enNdujaUserFeedbackAfterMessage.StartActivationWizard
                                                                      End If
                                                                  End Sub
                    ' Delegates, links and logo are wired only when the form is built here, and
                    ' they must be in place before ShowDialog because the Load handler reads them.
                    If frmDemoMessageForm Is Nothing Then
                        frmDemoMessageForm = New frmRegistraAvviso()
                        frmDemoMessageForm.FormLoadDelegate = deleFormLoadDelegate
                        frmDemoMessageForm.FormClosingDelegate = deleFormClosingDelegate
                        ' The store link lands in buBuy.Tag; priRefresh hides buBuy when it is
                        ' empty.
                        frmDemoMessageForm.LinkStore = BaseApp.Current.EventMan.Constants("Nduja.StoreLink")
                        frmDemoMessageForm.LinkSite(1) = CStr(cTasteNduja.Resource("Link.1"))
                        frmDemoMessageForm.LinkSite(2) = CStr(cTasteNduja.Resource("Link.2"))
                        frmDemoMessageForm.LinkSite(3) = CStr(cTasteNduja.Resource("Link.3"))
                        frmDemoMessageForm.LinkSite(4) = CStr(cTasteNduja.Resource("Link.4"))
                        frmDemoMessageForm.Logo = DirectCast(cTasteNduja.Resource("logo32"), Image)
                    End If
                    ' Blocks until the dialog closes; by then the closing lambda has set the
                    ' result returned below.
                    frmDemoMessageForm.ShowDialog()
                    ' Dispose and reset so the shared field holds no form between calls.
                    frmDemoMessageForm.Dispose()
                    frmDemoMessageForm = Nothing

                Else
                    'Ci sono ancora piu` di 31 giorni a scadere, non lo faccio comparire
                    'Lascio il lavoro ancora a fare nella logica applicativa
                    enRetUserFeedback = enNdujaUserFeedbackAfterMessage.ContinueUseSoftware
                End If

            Catch Ex As InvalidOperationException
                ' InvalidOperationException gets its own feedback value so callers can tell it
                ' apart from other failures, which map to Unknown; both are logged and swallowed.
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.InvalidOperationException
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)

            Catch Ex As Exception
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.Unknown
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)
            End Try
            Return enRetUserFeedback
        End Function

#Region " Classe statica per le istanze singole dei messaggi "

        ''' <summary>
        ''' Classe statica per le istanze singole dei messaggi
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared frmReNewMessageForm As frmRegistraAvviso = Nothing

#End Region

        ''' <summary>
        ''' Mostra il messaggio con il form modale standard e ne ritorna lo user feedback
        ''' </summary>
        ''' <param name="cTasteNduja">Riferimento alla classe che gestisce il protocollo</param>
        ''' <remarks></remarks>
        Public Shared Function ShowReNewMessageForm(ByVal cTasteNduja As clNdujaGUI) As enNdujaUserFeedbackAfterMessage
            ' Same result flow as ShowDemoMessageForm: Unknown until the closing lambda or a catch
            ' block sets it.
            Dim enRetUserFeedback As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Unknown
            Try
                ' Days to the renewal date under the "{RENEW}" key; zero or less means the renewal
                ' date has passed and the "{GRACE}" count takes over.
                Dim iExpireDays As Integer = cTasteNduja.LeftDays("{RENEW}")
                Dim iReNewGraceDays As Integer = 180
                Dim bMostraReNewGrace As Boolean = True
                ' Read only by the closing lambda: it is True only after expiry with grace days
                ' left, the one case where the user's choice changes the result.
                Dim bMostraMessaggio As Boolean = False
                ' Four cases. Expired (e.g. -5) with grace 20: shown, and closing honours OK.
                ' Expired with no grace left: shown only with ForceAdvice. Expiring in under 61
                ' days (e.g. 30): shown, but closing yields ContinueUseSoftware. 61 days or more:
                ' shown only with ForceAdvice.
                If iExpireDays <= 0 Then
                    'Attenzione a questo giro quella che io interpreto come data di rinnovo e`
                    'la data in cui scade la grace part
                    iReNewGraceDays = cTasteNduja.LeftDays("{GRACE}")
                    bMostraReNewGrace = iReNewGraceDays > 0
                    bMostraMessaggio = bMostraReNewGrace
                ElseIf iExpireDays < 61 Then
                    bMostraReNewGrace = True
                Else
                    bMostraReNewGrace = False
                End If

                ' ForceAdvice shows the dialog even when the day counts alone would not.
                If bMostraReNewGrace Or cTasteNduja.ForceAdvice Then

                    Dim deleFormLoadDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                                   Dim frmSender As frmRegistraAvviso = DirectCast(sender, frmRegistraAvviso)
                                                                   ' Picks texts by state. Past renewal with no grace
                                                                   ' left offers a new licence and reactivation. Past
                                                                   ' renewal within grace formats the grace days into
                                                                   ' RenewOutText and hides OK. Before expiry,
                                                                   ' RenewInText gets a singular phrase for exactly 1
                                                                   ' day or "entro N giorni" otherwise, e.g. "entro 30
                                                                   ' giorni", and OK is hidden.
                                                                   If iExpireDays <= 0 Then
                                                                       If iReNewGraceDays <= 0 Then
                                                                           frmSender.labMessage.Text = CStr(cTasteNduja.Resource("GraceText"))
                                                                           frmSender.buBuy.Text = BaseApp.GetString("Acquista nuova licenza sul sito")
                                                                           frmSender.buOK.Text = BaseApp.GetString("Riattiva il prodotto con nuova licenza")
                                                                       Else
                                                                           frmSender.labMessage.Text = String.Format(CStr(cTasteNduja.Resource("RenewOutText")), iReNewGraceDays)
                                                                           frmSender.buBuy.Text = BaseApp.GetString("Acquista rinnovo sul sito")
                                                                           frmSender.buOK.Visible = False
                                                                       End If
                                                                   Else
                                                                       If iExpireDays = 1 Then
                                                                           frmSender.labMessage.Text = String.Format(cTasteNduja.Resource("RenewInText"), BaseApp.GetString("entro 1 giorno"))
                                                                           frmSender.buBuy.Text = BaseApp.GetString("Acquista rinnovo sul sito")
                                                                           frmSender.buOK.Visible = False
                                                                       Else
                                                                           frmSender.labMessage.Text = String.Format(cTasteNduja.Resource("RenewInText"), BaseApp.GetStringFormat("entro {0} giorni", iExpireDays))
                                                                           frmSender.buBuy.Text = BaseApp.GetString("Acquista rinnovo sul sito")
                                                                           frmSender.buOK.Visible = False
                                                                       End If
                                                                   End If
                                                                   frmSender.buCancel.Text = BaseApp.GetString("Continua ad usare il software")
                                                                   frmSender.labInfo3.Text = cTasteNduja.LicenceDetailedDescription
                                                               End Sub
                    Dim deleFormClosingDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                                      ' Only after expiry within grace does the dialog
                                                                      ' result matter, with OK starting the activation
                                                                      ' wizard. In every other case, e.g. 30 days before
                                                                      ' renewal, closing returns ContinueUseSoftware.
                                                                      If bMostraMessaggio Then
                                                                          enRetUserFeedback = If(DirectCast(sender, frmRegistraAvviso).DialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.StartActivationWizard, enNdujaUserFeedbackAfterMessage.ContinueUseSoftware)
                                                                      Else
                                                                          enRetUserFeedback = enNdujaUserFeedbackAfterMessage.ContinueUseSoftware
                                                                      End If
                                                                  End Sub
                    ' Same wiring as the demo form: a fresh form, delegates capturing this call's
                    ' locals, the store link in buBuy.Tag, four site links and the logo.
                    If frmReNewMessageForm Is Nothing Then
                        frmReNewMessageForm = New frmRegistraAvviso()
                        frmReNewMessageForm.FormLoadDelegate = deleFormLoadDelegate
                        frmReNewMessageForm.FormClosingDelegate = deleFormClosingDelegate
                        frmReNewMessageForm.LinkStore = BaseApp.Current.EventMan.Constants("Nduja.StoreLink")
                        frmReNewMessageForm.LinkSite(1) = CStr(cTasteNduja.Resource("Link.1"))
                        frmReNewMessageForm.LinkSite(2) = CStr(cTasteNduja.Resource("Link.2"))
                        frmReNewMessageForm.LinkSite(3) = CStr(cTasteNduja.Resource("Link.3"))
                        frmReNewMessageForm.LinkSite(4) = CStr(cTasteNduja.Resource("Link.4"))
                        frmReNewMessageForm.Logo = DirectCast(cTasteNduja.Resource("logo32"), Image)
                    End If
                    ' While this dialog is visible, ShowCustomMessageFormNotModal can close it
                    ' from outside by setting its DialogResult to Cancel. That path ends here with
                    ' ContinueUseSoftware in both closing branches.
                    frmReNewMessageForm.ShowDialog()
                    frmReNewMessageForm.Dispose()
                    frmReNewMessageForm = Nothing

                Else
                    'Ci sono ancora piu` giorni a scadere prima del periodo di grace, non lo faccio comparire
                    'Lascio il lavoro ancora a fare nella logica applicativa
                    enRetUserFeedback = enNdujaUserFeedbackAfterMessage.ContinueUseSoftware
                End If

            Catch Ex As InvalidOperationException
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.InvalidOperationException
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)

            Catch Ex As Exception
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.Unknown
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)
            End Try
            Return enRetUserFeedback
        End Function

#Region " Classe statica per le istanze singole dei messaggi "

        ''' <summary>
        ''' Classe statica per le istanze singole dei messaggi
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared frmCustomMessageForm As frmRegistraAvviso = Nothing

#End Region

        ''' <summary>
        ''' Mostra il messaggio con il form modale standard e ne ritorna lo user feedback
        ''' </summary>
        ''' <param name="cTasteNduja">Riferimento alla classe che gestisce il protocollo</param>
        ''' <remarks></remarks>
        Public Shared Function ShowCustomMessageForm(ByVal cTasteNduja As clNdujaGUI, ByVal sCustomInformationMessage As String) As enNdujaUserFeedbackAfterMessage
            Dim enRetUserFeedback As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Unknown
            Try
                ' Always shown, with no day check; sCustomInformationMessage goes into labInfo3
                ' and Cancel becomes the "keep using the software" choice.
                Dim deleFormLoadDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                               Dim frmSender As frmRegistraAvviso = DirectCast(sender, frmRegistraAvviso)
                                                               frmSender.labInfo3.Text = sCustomInformationMessage
                                                               frmSender.labMessage.Text = CStr(cTasteNduja.Resource("logo256"))
                                                               frmSender.buCancel.Text = BaseApp.GetString("Continua ad usare il software")
                                                           End Sub
                ' OK maps to StartActivationWizard and any other close to ContinueUseSoftware.
                Dim deleFormClosingDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                                  enRetUserFeedback = If(DirectCast(sender, frmRegistraAvviso).DialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.StartActivationWizard, enNdujaUserFeedbackAfterMessage.ContinueUseSoftware)
                                                              End Sub
                ' No LinkStore is set on this form, so LinkStore reads as empty and priRefresh
                ' hides buBuy.
                If frmCustomMessageForm Is Nothing Then
                    frmCustomMessageForm = New frmRegistraAvviso()
                    frmCustomMessageForm.FormLoadDelegate = deleFormLoadDelegate
                    frmCustomMessageForm.FormClosingDelegate = deleFormClosingDelegate
                    frmCustomMessageForm.LinkSite(1) = CStr(cTasteNduja.Resource("Link.1"))
                    frmCustomMessageForm.LinkSite(2) = CStr(cTasteNduja.Resource("Link.2"))
                    frmCustomMessageForm.LinkSite(3) = CStr(cTasteNduja.Resource("Link.3"))
                    frmCustomMessageForm.LinkSite(4) = CStr(cTasteNduja.Resource("Link.4"))
                    frmCustomMessageForm.Logo = DirectCast(cTasteNduja.Resource("logo32"), Image)
                End If
                ' Blocks until closed, then the form is disposed and the shared field cleared, as
                ' in the other modal variants.
                frmCustomMessageForm.ShowDialog()
                frmCustomMessageForm.Dispose()
                frmCustomMessageForm = Nothing
            Catch Ex As InvalidOperationException
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.InvalidOperationException
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)

            Catch Ex As Exception
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.Unknown
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)
            End Try
            Return enRetUserFeedback
        End Function

        ''' <summary>
        ''' Mostra il messaggio in una form informativa e non modale
        ''' </summary>
        ''' <param name="cTasteNduja">Riferimento alla classe che gestisce il protocollo</param>
        ''' <remarks></remarks>
        Public Shared Function ShowCustomMessageFormNotModal(ByVal cTasteNduja As clNdujaGUI, ByVal sCustomInformationMessage As String) As enNdujaUserFeedbackAfterMessage
            ' Starts as ContinueUseSoftware because Show returns at once and no closing delegate
            ' reports back; only a caught exception changes it.
            Dim enRetUserFeedback As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.ContinueUseSoftware
            Try
                ' A local instance rather than a shared field: each call opens a new window, and
                ' nothing here keeps a reference after Show.
                Dim fmCustomMessageForm As New frmRegistraAvviso
                ' Leaves only OK visible, since Cancel and Buy are hidden after priRefresh has
                ' run, and keeps the window above others because it is not modal.
                Dim deleFormLoadDelegate As EventHandler = Sub(sender As Object, e As EventArgs)
                                                               Dim frmSender As frmRegistraAvviso = DirectCast(sender, frmRegistraAvviso)
                                                               frmSender.labInfo3.Text = sCustomInformationMessage
                                                               frmSender.labMessage.Text = CStr(cTasteNduja.Resource("logo256"))
                                                               frmSender.buCancel.Visible = False
                                                               frmSender.buBuy.Visible = False
                                                               frmSender.buOK.Text = "&OK"
                                                               frmSender.TopMost = True
                                                           End Sub
                fmCustomMessageForm.FormLoadDelegate = deleFormLoadDelegate
                ' With no closing delegate, the Load handler attaches buGeneric_Click to Cancel
                ' and OK, so OK closes this window itself.
                fmCustomMessageForm.FormClosingDelegate = Nothing
                fmCustomMessageForm.LinkSite(1) = CStr(cTasteNduja.Resource("Link.1"))
                fmCustomMessageForm.LinkSite(2) = CStr(cTasteNduja.Resource("Link.2"))
                fmCustomMessageForm.LinkSite(3) = CStr(cTasteNduja.Resource("Link.3"))
                fmCustomMessageForm.LinkSite(4) = CStr(cTasteNduja.Resource("Link.4"))
                fmCustomMessageForm.Logo = DirectCast(cTasteNduja.Resource("logo32"), Image)

                ' Questa ovviamente e` una roba un po' troppo di parte per un grand eprogetto come il Launcher
                If Not frmReNewMessageForm Is Nothing AndAlso frmReNewMessageForm.Visible Then
                    BaseApp.Current.ThreadSafeCalls.SetProperty(frmReNewMessageForm, frmReNewMessageForm, "DialogResult", DialogResult.Cancel)
                End If

                ' Returns immediately without waiting; the window is not disposed here.
                fmCustomMessageForm.Show()
            Catch Ex As InvalidOperationException
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.InvalidOperationException
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)

            Catch Ex As Exception
                enRetUserFeedback = enNdujaUserFeedbackAfterMessage.Unknown
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)
            End Try
            Return enRetUserFeedback
        End Function

#Region " Proprieta` "

        ''' <summary>
        ''' Il link allo store per i rinnovi di licenza
        ''' </summary>
        Public Property LinkStore() As String
            Get
                ' The URL lives in buBuy.Tag. buBuy_Click opens it, and priRefresh shows buBuy
                ' only when it is not empty.
                If Not buBuy.Tag Is Nothing Then
                    Return buBuy.Tag.ToString()
                End If
                Return String.Empty
            End Get
            Set(ByVal Value As String)
                buBuy.Tag = Value
            End Set
        End Property

        ''' <summary>
        ''' I link ai siti
        ''' </summary>
        Default Public Property LinkSite(ByVal iIndex As Integer) As String
            Get
                ' Indexes 1 to 4 map to labLink1 to labLink4; any other index reads as an empty
                ' string.
                Select Case iIndex
                    Case 1
                        Return If(labLink1.Tag Is Nothing, String.Empty, labLink1.Tag.ToString())
                    Case 2
                        Return If(labLink2.Tag Is Nothing, String.Empty, labLink2.Tag.ToString())
                    Case 3
                        Return If(labLink3.Tag Is Nothing, String.Empty, labLink3.Tag.ToString())
                    Case 4
                        Return If(labLink4.Tag Is Nothing, String.Empty, labLink4.Tag.ToString())
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(ByVal Value As String)
                ' The full URL goes into Tag for labLink_LinkClicked, and the host cut out by
                ' priCutAddress goes into Text. Indexes outside 1 to 4 are ignored. Visibility is
                ' decided later in priRefresh, so links must be set before Load.
                Select Case iIndex
                    Case 1
                        labLink1.Tag = Value
                        labLink1.Text = priCutAddress(Value)
                    Case 2
                        labLink2.Tag = Value
                        labLink2.Text = priCutAddress(Value)
                    Case 3
                        labLink3.Tag = Value
                        labLink3.Text = priCutAddress(Value)
                    Case 4
                        labLink4.Tag = Value
                        labLink4.Text = priCutAddress(Value)
                End Select
            End Set
        End Property

        ''' <summary>
        ''' L'immagine del corporate
        ''' </summary>
        Public Property Logo() As Image
            Get
                Return imaLogo
            End Get
            Set(ByVal Value As Image)
                imaLogo = Value
            End Set
        End Property

#End Region

#Region " Public interface comune dei seguenti messaggi custom "

        ''' <summary>
        ''' Set by callers before the form loads; the Load and FormClosing handlers invoke them with
        ''' the form itself as sender.
        ''' </summary>
        Private deleFormLoadDelegate As EventHandler = Nothing
        Private deleFormClosingDelegate As EventHandler = Nothing

        ''' <summary>
        ''' Delegate comune riservato ad azioni extra da eseguire nel FormLoad dal chiamante
        ''' </summary>
        Public WriteOnly Property FormLoadDelegate() As EventHandler
            Set(ByVal value As EventHandler)
                deleFormLoadDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Delegate comune riservato ad azioni extra da eseguire nel FormClosing dal chiamante
        ''' </summary>
        Public WriteOnly Property FormClosingDelegate() As EventHandler
            Set(ByVal value As EventHandler)
                deleFormClosingDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Default FormClosing
        ''' </summary>
        Private Sub frmRegistraAvviso_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
            ' Passes Me as sender so the lambda can cast it and read DialogResult.
            If Not deleFormClosingDelegate Is Nothing Then
                deleFormClosingDelegate(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Default load
        ''' </summary>
        Private Sub frmRegistraAvviso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

            ' The generic close handlers are attached only when no closing delegate was given,
            ' which among the callers here is the non-modal variant.
            If deleFormClosingDelegate Is Nothing Then
                AddHandler buCancel.Click, AddressOf buGeneric_Click
                AddHandler buOK.Click, AddressOf buGeneric_Click
            End If

            ' Refresh first, then the caller's lambda, so lambda settings such as hidden buttons
            ' or replaced texts override the defaults from priRefresh.
            priRefresh()

            If Not deleFormLoadDelegate Is Nothing Then
                deleFormLoadDelegate(Me, e)
            End If

        End Sub

        ''' <summary>
        ''' Default click on buy button with associated link
        ''' </summary>
        Private Sub buBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBuy.Click
            ' Opens the store URL only when the tag holds non-empty text; otherwise the click does
            ' nothing.
            If Not buBuy.Tag Is Nothing AndAlso Not String.IsNullOrEmpty(CStr(buBuy.Tag)) Then
                BaseApp.OpenURL(buBuy.Tag.ToString())
            End If
        End Sub

        ''' <summary>
        ''' Default click for OK button
        ''' </summary>
        Private Sub buGeneric_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' Close raises FormClosing, so a closing delegate, if one was given, still runs.
            Me.Close()
        End Sub

        ''' <summary>
        ''' Default linklabel
        ''' </summary>
        Private Sub labLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labLink1.LinkClicked, labLink2.LinkClicked, labLink3.LinkClicked, labLink4.LinkClicked
            ' Shared by the four link labels; the URL comes from the clicked label's Tag, written
            ' by LinkSite.
            If TypeOf sender Is Control Then
                Dim cControl As Control = DirectCast(sender, Control)
                If Not cControl.Tag Is Nothing AndAlso Not String.IsNullOrEmpty(CStr(cControl.Tag)) Then
                    BaseApp.OpenURL(cControl.Tag.ToString())
                End If
            End If
        End Sub

        ''' <summary>
        ''' Refresh interfaccia
        ''' </summary>
        Private Sub priRefresh()
            Try
                ' Layout is suspended while texts and visibility change. The Finally block resumes
                ' it even when an exception is logged, so the form is not left suspended.
                Me.panTitolo.SuspendLayout()
                CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
                Me.panMessage.SuspendLayout()
                Me.panConsole.SuspendLayout()
                Me.SuspendLayout()

                ' Il nome del prodotto
                If My.Application.Info.Version.Major >= 2000 Then
                    labNomeProdotto.Text = BaseApp.Current.PublicName & " " & My.Application.Info.Version.Major
                Else
                    labNomeProdotto.Text = BaseApp.Current.PublicName
                End If

                ' La versione
                Dim sVersioneCorrentePerMessage As String = String.Empty
                Dim oInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info

                ' E.g. version 3.1.7 with revision 42 in a public beta gives "Versione 3.1.7 BETA
                ' (Build 42)", with the first part passed through GetStringFormat.
                sVersioneCorrentePerMessage = BaseApp.GetStringFormat("Versione {0}.{1}.{2}", _
                      oInfo.Version.Major.ToString, _
                       oInfo.Version.Minor.ToString, _
                       oInfo.Version.Build.ToString)

                If BaseApp.Current.BetaPubblica Then
                    sVersioneCorrentePerMessage &= " BETA"
                End If
                sVersioneCorrentePerMessage &= " (Build " & oInfo.Version.Revision & ")"

                oInfo = Nothing

                labInfo2.Text = sVersioneCorrentePerMessage

                ' Buttons and links without a target are hidden, e.g. the custom modal form sets
                ' no store link, so buBuy disappears.
                buBuy.Visible = Not String.IsNullOrEmpty(Me.LinkStore)
                labLink1.Visible = Not String.IsNullOrEmpty(LinkSite(1))
                labLink2.Visible = Not String.IsNullOrEmpty(LinkSite(2))
                labLink3.Visible = Not String.IsNullOrEmpty(LinkSite(3))
                labLink4.Visible = Not String.IsNullOrEmpty(LinkSite(4))

                ' Shows whatever Logo held at Load time; a logo set later is not picked up until
                ' priRefresh runs again.
                picIco.Image = Me.Logo

            Catch Ex As Exception
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.eError, Ex)

            Finally
                Me.panTitolo.ResumeLayout(False)
                CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
                Me.panMessage.ResumeLayout(False)
                Me.panMessage.PerformLayout()
                Me.panConsole.ResumeLayout(False)
                Me.panConsole.PerformLayout()
                Me.ResumeLayout(False)
            End Try
        End Sub

        ''' <summary>
        ''' Analizza ogni URL e tronca la parte che non serve "http://www.sito.example/pagina/xxx.aspx" -->"www.sito.example"
        ''' </summary>
        Private Function priCutAddress(ByVal sLink As String) As String
            Dim sRetAddress As String = String.Empty
            Dim iSlash As Integer = 0
            For Each [cChar] As Char In sLink
                If CStr([cChar]) = "/" Then
                    iSlash += 1
                End If
                If iSlash = 2 Then
                    If CStr([cChar]) <> "/" Then
                        sRetAddress &= CStr([cChar])
                    End If
                ElseIf iSlash = 3 Then
                    Exit For
                End If
            Next
            Return sRetAddress
        End Function

#End Region

#Region " Codice di normale utilita' "

        ''' <summary>
        ''' New
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Runtime setup is skipped in the designer: default font handling, the window title
            ' suffix, the product name in labJunk, the icon and the theme.
            If Not BaseApp.DesignMode Then
                BaseApp.FixDefaultFont(Me.Controls)
                'add custom code as required
                Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle

                ' Formats only when the designer text carries a {0} placeholder.
                If labJunk.Text.Contains("{0}") Then
                    labJunk.Text = String.Format(labJunk.Text, BaseApp.Current.PublicName)
                End If

                ' ThemeMan may be absent, in which case the form keeps its designer icon and
                ' style.
                If Not BaseApp.Current.ThemeMan Is Nothing Then
                    Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(ApplicationUIElement.[Default])
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If

            End If

        End Sub

#End Region

#Region " Implementazione IAppWinStyle "

        ''' <summary>
        ''' Ritorna i controlli titolo
        ''' </summary>
        Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
            Get
                ' Gives IAppWinStyle the single panel panTitolo as the form's title area.
                Return New Control() {Me.panTitolo}
            End Get
        End Property

#End Region

    End Class

End Namespace
