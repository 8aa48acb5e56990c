Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Nduja
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities

Namespace Nduja
Partial Public Class clNdujaGUI : Inherits clBaseNdujaGUI

#Region "Public Function ShowAdvice"
    ''' <summary>
    ''' Avviso al'utente riguardanti la necessità di rinnovare o prorogare la licenza.
    ''' Indicazione che il servizio di aggiornamento automatico non sarà disponibile.
    ''' </summary>
    ''' <param name="sCustomInformationMessage">(OPZIONALE) Testo personalizzato del messaggio.</param>
    ''' <param name="boIsModal">Indica se il form che mostra il messaggio è modale o no. Se non fornito = VERO</param>
    ''' <returns>Vero se il sistema può proseguire con l'apertura/caricamento o falso se il sistema deve essere chiuso.</returns>
    ''' <exception cref="Exception">Eccezioni non gestite</exception>
    ''' <remarks>Se sCustomInformationMessage è nullo o vuoto, il testo del messaggio viene selezionato automaticamente in base a bWasabiKeyStatus e cNdujaLicenceRow</remarks>
    Public Overrides Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean
        Dim boResult As Boolean = False ' di default dobbiamo uscire
        ' 255 means "no answer". Only 128 (cancel) stops the caller, so 255 and NotSet both let
        ' the program continue.
        Dim eResult As enNdujaUserFeedbackAfterMessage = 255
        Try
            If String.IsNullOrEmpty(sCustomInformationMessage) Then

                ' Demo state is checked first, so a demo never reaches the key-status or renewal
                ' messages.
                If IsDemo Then
                    eResult = frmRegistraAvviso.ShowDemoMessageForm(Me)
                ElseIf WasabiKeyStatus = enWasabiKeyStatus.OK Then
                    eResult = enNdujaUserFeedbackAfterMessage.NotSet
                ElseIf _
                    WasabiKeyStatus = enWasabiKeyStatus.Expired Or WasabiKeyStatus = enWasabiKeyStatus.NotFound Then
                    Dim s As String = _
                        BaseApp.GetStringFormat( _
                            "A causa di una variazione del sistema di aggiornamento automatico è richiesta una nuova attivazione del prodotto.{0}Il software può essere utilizzato ugualmente, tuttavia il servizio di aggiornamento automatico non sarà disponibile.", _
                            " ")
                    ' The recursive call always takes the custom-message branch because s is not
                    ' empty, so it shows a modal form and does not recurse again. Its result is
                    ' returned as is, and the Finally below cannot change a value already
                    ' returned.
                    Return ShowAdvice(s, True)
                ElseIf Nduja.LicenceRow IsNot Nothing Then
                    eResult = frmRegistraAvviso.ShowReNewMessageForm(Me)

                Else
                    boResult = False ' non dobbiamo fare nulla
                End If
            ElseIf boIsModal Then
                eResult = frmRegistraAvviso.ShowCustomMessageForm(Me, sCustomInformationMessage)
            Else
                eResult = frmRegistraAvviso.ShowCustomMessageFormNotModal(Me, sCustomInformationMessage)
            End If

        Catch ex As Exception
            ' A failure while showing the form is logged and treated like "no answer", so it does
            ' not close the program.
            eResult = 255
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
        Finally
            ' Every path that does not return early ends here, and boResult is recomputed from
            ' eResult, overwriting any value set above. For example, 255 or NotSet gives True and
            ' 128 gives False.
            boResult = (eResult <> 128) ' 128 è cancel ovvero non proseguire (close application)
        End Try

        Return boResult
    End Function
#End Region

#Region "Public Function Attivation"
    ''' <summary>
    ''' Effettua il processo di attivazione della licenza tenendo presente il Codice di Autenticazione
    ''' </summary>
    ''' <returns>Ritorna vero se effettuato o falso in caso di errori o mancato click su OK</returns>
    ''' <exception cref="Exception">Eccezioni non gestite</exception>
    ''' <remarks></remarks>
    Public Overrides Function ActivationWizard() As Boolean
        Dim boExitOK As Boolean = False
        ' The form is created outside the Try, so a failing constructor propagates to the caller
        ' and the Finally below is not reached.
        Dim frm As New frmRegistra(Me)
        Try

            frm.TitleLogo = CType(Resource("logo32"), Image)
            frm.LinkForgot = BaseApp.Current.EventMan.Constants("Nduja.RegisterLink")
            frm.Welcome = CType(Resource("WelcomeText"), String)
            frm.WasabiIsAllowed = False

            ' Handlers are attached before ShowDialog because the form raises these events while
            ' it is open. The Finally detaches them even when an exception occurs.
            AddHandler frm.StartCheckNdujaCredentials, AddressOf frmReg_StartCheckNdujaCredentials
            AddHandler frm.AbortAsyncOperation, AddressOf frmReg_AbortAsyncOperation

            Dim eResult As DialogResult = frm.ShowDialog
            ' Only OK counts as success; Retry, Cancel and any other result give False.
            If eResult = DialogResult.OK Then
                boExitOK = True
            ElseIf eResult = DialogResult.Retry Then
                boExitOK = False
            End If
        Catch ex As Exception
            boExitOK = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            ' The exception is kept in Nduja.LastException so the caller can inspect the failure
            ' behind a False result.
            Nduja.LastException = ex
        Finally

            RemoveHandler frm.StartCheckNdujaCredentials, AddressOf frmReg_StartCheckNdujaCredentials
            RemoveHandler frm.AbortAsyncOperation, AddressOf frmReg_AbortAsyncOperation
        End Try

        Return boExitOK
    End Function
#End Region

#Region "Scegli licenza se possibile altrimenti rinnova (download) la licenza"
    ''' <summary>
    ''' Sceglie la licenza ad attivare in base a quelle presente in dtLicence.
    ''' Dalla lista si effettua la revoca della licenza richiesta
    ''' </summary>
    ''' <param name="dsLicence">Dataset contenente le licenze scaricate</param>
    ''' <returns>Vero se scelta o falso se non selezionata o non modificata</returns>
    ''' <remarks>Se dtLicence contiene più licenze valide, viene presentata una form per la scelta,
    ''' altrimenti, se esistono licenze utilizzate, viene proposta la revoca</remarks>
    Public Overrides Function ChooseLicense(ByVal dsLicence As DataSet) As Boolean
        Dim boResult As Boolean = False
        Try
            ' Both "Available" and "Used" must exist. The "Order" table is read only on the path
            ' with more than one available licence.
            If dsLicence Is Nothing OrElse
               Not (dsLicence.Tables.Contains("Available") And dsLicence.Tables.Contains("Used")) Then
                Return False
            End If

            'scegliamo la licenza (due casi)
            Dim ldtLicenceAvailable As DataTable = dsLicence.Tables("Available")
            Dim ldtLicenceUsed As DataTable = dsLicence.Tables("Used")
            Dim ldtOrder As DataTable = dsLicence.Tables("Order")
            ' A single available licence is downloaded without asking. A null CODICEACCESSO is
            ' passed on as an empty string.
            If ldtLicenceAvailable.Rows.Count = 1 Then
                Dim licenceRow As DataRow = ldtLicenceAvailable.Rows(0)
                Dim sCodiceAccesso As String = If(licenceRow.IsNull("CODICEACCESSO"),
                                                          String.Empty,
                                                          licenceRow("CODICEACCESSO").ToString)

                'esiste una sola licenza valida: scarichiamo direttamente il nduja
                boResult = proStartDownloadNduja(sCodiceAccesso)
            ElseIf ldtLicenceAvailable.Rows.Count > 1 Then
                'esiste più di una licenza valida: facciamo scegliere l'utente
                Dim sCodiceAccesso As String = String.Empty

                'test se esiste un ordine per attivare automaticamente la licenza collegata
                If ldtOrder.Rows.Count = 1 Then
                    Dim eChoise As enMsgBoxResult = enMsgBoxResult.No
                    ' se l'ordine ha una chiave valida possiamo attivarla direttamente
                    Dim licenceRow As DataRow = ldtLicenceAvailable.Rows(0)
                    ' The first available row is used. The order row itself is not read to pick
                    ' the licence.
                    sCodiceAccesso = If(licenceRow.IsNull("CODICEACCESSO"),
                                                          String.Empty,
                                                          licenceRow("CODICEACCESSO").ToString)

                    ' Mostriamo un messaggio di conferma che informa l'utente
                    eChoise = enMsgBoxResult.Yes
                    ' eChoise starts at Yes, so when InfoLicenceList returns False the download
                    ' starts without a confirmation.
                    If Nduja.InfoLicenceList(dsLicence) Then
                        OnOperationChanged(BaseApp.GetString("WAIT_USER"))
                        eChoise = BaseApp.Current.EventMan.Display()
                    End If

                    If eChoise = enMsgBoxResult.Yes Then
                        ' scarichiamo il nduja con la licenza scelta
                        boResult = proStartDownloadNduja(sCodiceAccesso)
                    End If
                Else
                    OnOperationChanged(BaseApp.GetString("WAIT_USER"))
                    'l'utente decide se attivare una licenza e scaricare il nduja o revocare una licenza esistente
                    Dim ldtChooseLicense As New frmScegliLicenza
                    ldtChooseLicense.Licenze = dsLicence

                    ' Any result other than Yes or No leaves boResult False.
                    Select Case ldtChooseLicense.ShowDialog()
                        Case enMsgBoxResult.Yes
                            'scarichiamo il nduja con la licenza scelta
                            boResult = proStartDownloadNduja(ldtChooseLicense.CodiceAccesso)
                        Case enMsgBoxResult.No
                            'se esiste almeno una licenza usata possiamo revocare una licenza
                            If ldtLicenceUsed.Rows.Count > 0 Then
                                ' Revocation is offered only when at least one licence is in use.
                                ' The form is filtered on the code picked in the selection form.
                                Dim ldtRevoke As New frmRevocaLicenza
                                ldtRevoke.Licenze = dsLicence
                                ldtRevoke.FiltroCodiceAccesso = ldtChooseLicense.CodiceAccesso

                                If ldtRevoke.ShowDialog() = DialogResult.OK Then

                                    ' Only this path stores the access code in Configuration
                                    ' before revoking. The path with no available licences does
                                    ' not store it.
                                    Configuration("CODICEACCESSO") = ldtRevoke.CodiceAccesso()
                                    boResult = proStartRevokeLicense(
                                        ldtRevoke.CodiceChiave,
                                        ldtRevoke.CodiceAccesso,
                                        ldtRevoke.Computer
                                    )
                                End If
                            End If
                    End Select

                End If



            Else
                'non esistono licenze attivabili: possiamo rinnovare se ce ne sono da poter revocare
                If ldtLicenceUsed.Rows.Count > 0 Then
                    ' No licence can be activated, so the only way forward is to revoke one in
                    ' use. With none in use the method returns False.
                    OnOperationChanged(BaseApp.GetString("WAIT_USER"))

                    Dim ldtRevoke As New frmRevocaLicenza
                    ldtRevoke.Licenze = dsLicence
                    If ldtRevoke.ShowDialog() = DialogResult.OK Then
                        boResult = proStartRevokeLicense(
                            ldtRevoke.CodiceChiave,
                            ldtRevoke.CodiceAccesso,
                            ldtRevoke.Computer
                        )
                    End If
                Else
                    boResult = False
                End If
            End If
        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            Nduja.LastException = ex
        Finally
            ' The Finally also runs after the early Return, so a missing dataset, a user cancel, a
            ' failed download or an exception all raise event 88100.
            If Not boResult Then
                BaseApp.Current.EventMan.Generate(88100, "Procedura di attivazione annullata.")
            End If
        End Try

        Return boResult
    End Function
#End Region

#Region "HTML"
    Friend Sub OnLinkClicked(ByVal sender As Object, ByVal e As HtmlLinkClickedEventArgs)
        ' The shared helper gets the link first, and only links it leaves unhandled are checked
        ' here.
        BaseHtmlRenderingHelper.Current.OnLinkClicked(sender, e)
        If e.Handled Then Return

        Select Case e.Link
            Case "CheckUpdates"
                Try
                    Me.ForceEventDisplay = True
                    CheckUpdates()
                    ' Handled is set only after CheckUpdates succeeds; after an exception the link
                    ' stays unhandled.
                    e.Handled = True
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
        End Select
    End Sub

    Friend Sub OnImageLoad(ByVal sender As Object, ByVal e As HtmlImageLoadEventArgs)
        BaseHtmlRenderingHelper.Current.OnImageLoad(sender, e)
        If e.Handled Then Return

        ' Src is used as a resource key. Anything that is not an Image leaves the event unhandled.
        Dim oImg As Object = Resource(e.Src)
        If oImg IsNot Nothing AndAlso TypeOf oImg Is Image Then
            e.Callback(DirectCast(oImg, Image))
            e.Handled = True
        End If
    End Sub

    Friend Sub OnStylesheetLoad(ByVal sender As Object, ByVal e As HtmlStylesheetLoadEventArgs)
        ' Unlike the link and image handlers, no shared helper is consulted first. A missing
        ' resource leaves the stylesheet unset.
        Dim oStyle As Object = Resource(e.Src)
        If oStyle IsNot Nothing Then
            Dim sStyle As String = oStyle.ToString
            Try
                ' A major version above 5 means Windows Vista or later. There, Verdana in the
                ' stylesheet is replaced by the system message-box font.
                If Environment.OSVersion.Version.Major > 5 Then
                    sStyle = sStyle.Replace("Verdana", SystemFonts.MessageBoxFont.Name)
                End If
            Catch ex As Exception
                ' If the font lookup fails, the stylesheet is used unchanged.
                sStyle = oStyle.ToString
            End Try
            e.SetStyleSheet = sStyle
        End If

    End Sub
#End Region

#Region "Costruttori"
    Public Sub New()
        ' Without an argument the authentication code is an empty string.
        MyBase.New(String.Empty)
    End Sub
    Public Sub New(sAuthenticationCodeNEW As String)
        MyBase.New(sAuthenticationCodeNEW)
    End Sub
    Public Sub New(sAuthenticationCodeNEW As String, sProductCodeFinaleNEW As String)
        MyBase.New(sAuthenticationCodeNEW, sProductCodeFinaleNEW)
    End Sub
#End Region

End Class
End Namespace
