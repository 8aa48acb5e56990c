' Gives the license manager its client-side dialogs, built on clBaseNdujaGUI. It picks a notice
' dialog from the demo state and key status, runs the activation form, and lets the user download
' or revoke a license from a DataSet of "Available", "Used" and "Order" tables, handing off to
' proStartDownloadNduja or proStartRevokeLicense. RefreshToolStripItem uses GenerateLeftDaysImage
' to draw a remaining-days badge on a toolbar item. As the HTML renderer's event sink it serves
' links, images and stylesheets from the class's own resources, mostly after the shared rendering
' helper has had first chance. Errors are logged to the global logger and come back as False or
' Nothing instead of being thrown.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Nduja.Core.Entities
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Legacy
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.HtmlRenderer.Core
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Sharp
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Windows.Forms

Namespace Nduja.Legacy
    ''' <summary>
    ''' Questa classe estende l'implementazione base della classe <see cref="clNduja">gestore licenze</see> per le applicazioni
    ''' <b>client</b>, associando le relative GUI
    ''' </summary>
    Public Class clNdujaGUI
        Inherits clBaseNdujaGUI
        Implements IBaseHtmlRenderEventSupport

        ''' <summary>
        ''' Returns False only when the chosen follow-up is Activate, which happens when there is no
        ''' message, no demo, a key status outside OK, AHS_EMPTY and Unpublished, and no license
        ''' row. Every other path, including the 255 fallback, returns True.
        ''' </summary>
        Public Overrides Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean
            'viene segnalato un messaggio informativo, quindi lo
            'stato attuale non influisce mai sulla richiesta
            Dim boValue As Boolean = False
            ' 255 means "no follow-up chosen yet". It matches no named value used here, so unless
            ' a branch replaces it, the Finally step yields True.
            Dim enAfterMessage As enNdujaUserFeedbackAfterMessage = 255
            Try
                If String.IsNullOrEmpty(sCustomInformationMessage) Then
                    'non c'è un messaggio personalizzato da visualizzare: 
                    'è necessaria una parametrizzazione in base allo stato attuale
                    If Me.IsDemo Then
                        'siamo nel periodo ufficiale di prova
                        enAfterMessage = frmRegistraAvviso.ShowDemoMessageForm(Me)
                    Else
                        Select Case Me.WasabiKeyStatus
                            Case enWasabiKeyStatus.OK
                                'non è mai necessario inviare un avviso in questi casi
                                enAfterMessage = enNdujaUserFeedbackAfterMessage.Continue
                            ' The recursive call passes a non-empty message, so it goes straight
                            ' to the custom-message branch and cannot recurse again. Its result is
                            ' returned directly; the Finally block runs but does not change the
                            ' value already being returned.
                            Case enWasabiKeyStatus.AHS_EMPTY, enWasabiKeyStatus.Unpublished
                                'l'intera catena di attivazione è stata modificata
                                Return ShowAdvice(BaseApp.GetStringFormat("A causa di una variazione del sistema di aggiornamento automatico è richiesta una nuova attivazione del prodotto.{0}Il software può essere utilizzato ugualmente, tuttavia il servizio di aggiornamento automatico non sarà disponibile.", New Object() {" "}), True)
                            Case Else
                                'non ci sono altri casi ammessi
                                If Me.Nduja.LicenseRow Is Nothing Then
                                    'la licenza è sconosciuta: deve essere attivata
                                    enAfterMessage = enNdujaUserFeedbackAfterMessage.Activate
                                Else
                                    'la licenza è nota: deve essere rinnovata
                                    enAfterMessage = frmRegistraAvviso.ShowReNewMessageForm(Me)
                                End If
                        End Select
                    End If
                Else
                    'c'è un messaggio personalizzato da visualizzare
                    If boIsModal Then
                        enAfterMessage = frmRegistraAvviso.ShowCustomMessageForm(Me, sCustomInformationMessage)
                    Else
                        enAfterMessage = frmRegistraAvviso.ShowCustomMessageFormNotModal(Me, sCustomInformationMessage)
                    End If
                End If
            Catch ex As Exception
                ' An exception resets the choice to 255, so a failure while showing a dialog still
                ' lets the caller go on (True).
                enAfterMessage = 255
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
            Finally
                boValue = (enAfterMessage <> enNdujaUserFeedbackAfterMessage.Activate)
            End Try
            Return boValue
        End Function

        ''' <summary>
        ''' Returns True only when the activation form closes with OK. Retry, any other result, or
        ''' an exception give False, and an exception is also stored in Nduja.LastException.
        ''' </summary>
        Public Overrides Function ActivationWizard() As Boolean
            Dim boReturnValue As Boolean = False
            Using oRegistra As New frmRegistra(Me)
                Try
                    oRegistra.TitleLogo = Me.Resource("logo32")
                    oRegistra.LinkForgot = BaseApp.Current.EventMan.Constants("Nduja.RegisterLink")
                    oRegistra.Welcome = CType(Me.Resource("WelcomeText"), String)
                    ' The form is opened with WasabiIsAllowed set to False.
                    oRegistra.WasabiIsAllowed = False

                    ' The credential-check and abort events are wired only while the dialog is
                    ' shown. They are removed in the Finally block before the Using block disposes
                    ' the form, so the form keeps no reference to this object afterwards.
                    AddHandler oRegistra.StartCheckNdujaCredentials, AddressOf frmRegistra_StartCheckNdujaCredentials
                    AddHandler oRegistra.AbortAsyncOperation, AddressOf frmRegistra_AbortAsyncOperation

                    Select Case oRegistra.ShowDialog()
                        Case DialogResult.OK
                            boReturnValue = True

                        Case DialogResult.Retry
                            boReturnValue = False

                        Case Else
                            'user abort

                    End Select
                Catch ex As Exception
                    boReturnValue = False
                    BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                    Me.Nduja.LastException = ex
                Finally
                    RemoveHandler oRegistra.StartCheckNdujaCredentials, AddressOf frmRegistra_StartCheckNdujaCredentials
                    RemoveHandler oRegistra.AbortAsyncOperation, AddressOf frmRegistra_AbortAsyncOperation
                End Try
            End Using
            Return boReturnValue
        End Function

        ''' <summary>
        ''' Both "Available" and "Used" tables must be present, or nothing is shown and the result
        ''' is False. One available license downloads at once. Several with one pending order ask
        ''' for confirmation, then download. Several without an order open the chooser, which can
        ''' also lead to revocation. None available offers revocation when used licenses exist.
        ''' </summary>
        Public Overrides Function ChooseLicense(ByVal dsLicenses As DataSet) As Boolean
            Dim boRetVal As Boolean = False
            Try
                ' The non-short-circuit And means both Contains checks always run; with only two
                ' Contains calls this makes no difference to the result.
                If (dsLicenses IsNot Nothing) AndAlso (dsLicenses.Tables.Contains("Available") And dsLicenses.Tables.Contains("Used")) Then
                    'dalla web-cache è stato listato un numero qualsiasi di licenze disponibili 
                    Dim dtAvailable As DataTable = dsLicenses.Tables("Available")
                    Dim dtUsed As DataTable = dsLicenses.Tables("Used")
                    Dim dtOrder As DataTable = dsLicenses.Tables("Order")
                    Dim sAccessCode As String = String.Empty
                    Dim drLicense As DataRow
                    Dim enMsgBoxResult As enMsgBoxResult
                    If (dtAvailable.Rows.Count = 1) Then
                        'il codice di accesso alla licenza non è noto: deve essere quello dell'unica licenza listata
                        drLicense = dtAvailable.Rows(0)
                        ' A null CODICEACCESSO becomes an empty access code, which is still passed
                        ' to the download.
                        sAccessCode = If(drLicense.IsNull("CODICEACCESSO"), String.Empty, drLicense("CODICEACCESSO").ToString)
                        'avvio il download
                        boRetVal = proStartDownloadNduja(sAccessCode)
                    ElseIf (dtAvailable.Rows.Count > 1) Then
                        'occorre scegliere quale licenza scaricare, tuttavia occorre verificare se una di queste è oggetto 
                        'di un ordine sospeso in attesa di download
                        Dim oDefaultValue As String = String.Empty

                        If (dtOrder.Rows.Count = 1) Then
                            'esiste un ordine sospeso, ne recupero l'unica licenza e propongo il download
                            enMsgBoxResult = enMsgBoxResult.Abort
                            drLicense = dtAvailable.Rows(0)
                            sAccessCode = If(drLicense.IsNull("CODICEACCESSO"), String.Empty, drLicense("CODICEACCESSO").ToString)
                            ' The default is Ok, so when InfoLicenseList returns False no
                            ' confirmation is asked and the download goes ahead.
                            enMsgBoxResult = enMsgBoxResult.Ok
                            'visualizzo la licenza da ordinare qua perchè derivata da un ordine (e non da un rinnovo)
                            If Me.Nduja.InfoLicenseList(dsLicenses) Then
                                Me.OnOperationChanged(BaseApp.GetString("WAIT_USER"))
                                ' The download starts only if the confirmation display returns Ok.
                                enMsgBoxResult = BaseApp.Current.EventMan.Display()
                            End If
                            If enMsgBoxResult = enMsgBoxResult.Ok Then
                                'lancio la procedura di download della licenza
                                boRetVal = proStartDownloadNduja(sAccessCode)
                            End If
                        Else
                            'reperisco la licenza da scaricare dall utente
                            Me.OnOperationChanged(BaseApp.GetString("WAIT_USER"))
                            ' The chooser returns Ok to download the selected code, or Abort to
                            ' ask for a revocation instead.
                            Dim frmChooseLicense As New frmScegliLicenza
                            With frmChooseLicense
                                .Licenses = dsLicenses
                                enMsgBoxResult = .ShowDialog
                                If enMsgBoxResult = enMsgBoxResult.Ok Then
                                    'lancio la procedura di download della licenza
                                    boRetVal = proStartDownloadNduja(.AccessCode)
                                ElseIf (enMsgBoxResult = enMsgBoxResult.Abort) Then
                                    'richiesta di revoca: se non ci sono licenze revocate non la possiamo fare
                                    If (dtUsed.Rows.Count > 0) Then
                                        'richiedo maggiori informazioni sul codice da revocare
                                        Dim frmRevoke As New frmRevocaLicenza
                                        With frmRevoke
                                            .Licenses = dsLicenses
                                            ' The revoke form is filtered to the access code
                                            ' picked in the chooser.
                                            .AccessCodeFilter = frmChooseLicense.AccessCode
                                            If frmRevoke.ShowDialog = DialogResult.OK Then
                                                ' The chosen access code is saved in the
                                                ' configuration before the revocation starts.
                                                Me.Configuration("CODICEACCESSO") = .AccessCode
                                                boRetVal = proStartRevokeLicense(.LicenseKey, .AccessCode, .ActivatedBy)
                                            End If
                                        End With
                                    End If
                                End If
                            End With
                        End If
                    Else
                        'nessuna licenza disponibile
                        'è necessario verificare se attiva una licenza revocata per lanciare la proceduta inversa
                        If (dtUsed.Rows.Count > 0) Then
                            Me.OnOperationChanged(BaseApp.GetString("WAIT_USER"))
                            Dim frmRevoke As New frmRevocaLicenza
                            With frmRevoke
                                .Licenses = dsLicenses
                                If frmRevoke.ShowDialog = DialogResult.OK Then
                                    'lancio la procedura di revoca della licenza
                                    boRetVal = proStartRevokeLicense(.LicenseKey, .AccessCode, .ActivatedBy)
                                End If
                            End With
                        Else
                            'non ci sono licenze disponibili
                            boRetVal = False
                        End If
                    End If
                End If
            Catch ex As Exception
                boRetVal = False
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
                Me.Nduja.LastException = ex
            Finally
                'se le cose sono andate male, esemplifico
                If Not boRetVal Then
                    ' Any False outcome, including a user cancel, missing tables or an exception,
                    ' raises event 88100 with the "activation cancelled" message.
                    BaseApp.Current.EventMan.Generate(88100, BaseApp.GetString("Procedura di attivazione annullata."))
                End If
            End Try
            Return boRetVal
        End Function

        ''' <summary>
        ''' The base implementation runs first. Its day count is returned unchanged only when cItem
        ''' is Nothing; otherwise the count is recomputed here and the item's image and visibility
        ''' are set. An exception inside the Try returns whatever count was reached before it.
        ''' </summary>
        Public Overrides Function RefreshToolStripItem(ByVal cItem As ToolStripItem, ByVal iImageSize As UShort, ByVal sResource As String) As Integer
            Dim iLeftDays As Integer = MyBase.RefreshToolStripItem(cItem, iImageSize, sResource)
            If cItem IsNot Nothing Then
                Try
                    If Me.IsDemo Then
                        'periodo di prova: visualizzo sempre i giorni residui
                        iLeftDays = Me.LeftDays(enNdujaIntervalType.Demo)
                        cItem.Image = GenerateLeftDaysImage(iLeftDays, cItem.BackColor, cItem.Font, iImageSize, sResource)
                        cItem.Visible = True
                    Else
                        iLeftDays = Me.LeftDays(enNdujaIntervalType.Expiry)
                        ' At 0 days the badge reads "-0" while grace days remain. With a negative
                        ' count, GenerateLeftDaysImage returns Nothing, so the item stays visible
                        ' without an image.
                        If iLeftDays <= 0 Then
                            'licenza scaduta: verifico il periodo di tolleranza
                            If Me.LeftDays(enNdujaIntervalType.Grace) > 0 Then
                                cItem.Image = GenerateLeftDaysImage(iLeftDays, cItem.BackColor, cItem.Font, iImageSize, sResource)
                            Else
                                cItem.Image = Nothing
                            End If
                            cItem.Visible = True
                        ElseIf iLeftDays < 61 Then
                            'licenza in scadenza: avviso solo se non è già stata rinnovata
                            If Me.GetLicenseValue(Of String)(enNdujaValueType.RenewalStatus, String.Empty) <> "OK_RENEWED" Then
                                cItem.Image = GenerateLeftDaysImage(iLeftDays, cItem.BackColor, cItem.Font, iImageSize, sResource)
                                cItem.Visible = True
                            Else
                                cItem.Image = Nothing
                                cItem.Visible = False
                            End If
                        Else
                            ' With 61 or more days left the item is hidden.
                            cItem.Image = Nothing
                            cItem.Visible = False
                        End If
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
            Return iLeftDays
        End Function

        ''' <summary>
        ''' Returns Nothing for a negative day count or on any error. Otherwise it returns a new
        ''' square ARGB bitmap with sides of iImageSize, and the caller then owns and must dispose
        ''' it. The text is the count prefixed with "-", e.g. 12 becomes "-12".
        ''' </summary>
        Public Overrides Function GenerateLeftDaysImage(ByVal iLeftDays As Integer, ByVal colBackGround As Color, ByVal fntFont As Font, ByVal iImageSize As UShort, ByVal sResource As String) As Image
            Dim imgLeftDays As Image = Nothing
            Try
                If iLeftDays >= 0 Then
                    imgLeftDays = New Bitmap(iImageSize, iImageSize, PixelFormat.Format32bppArgb)
                    Using oGraphics As Graphics = Graphics.FromImage(imgLeftDays)
                        ' The fill is the background colour at alpha 128.
                        Dim colFill As Color = Color.FromArgb(128, colBackGround)
                        ' Counts of 7 or less are drawn in red, higher counts in black.
                        Dim colText As Color = If(iLeftDays > 7, Color.Black, Color.Red)
                        ' The rectangle is one pixel smaller than the bitmap so that
                        ' DrawRectangle's right and bottom edges stay inside it.
                        Dim rectBorder As New Rectangle(0, 0, iImageSize - 1, iImageSize - 1)
                        Dim rectText As Rectangle = rectBorder
                        ' A border is drawn when no resource is requested, or when the requested
                        ' icon cannot be loaded.
                        Dim boDrawBorder As Boolean = String.IsNullOrEmpty(sResource)
                        Dim iFontSize As Integer = 6

                        oGraphics.Clear(Color.Black)
                        oGraphics.Clear(colFill)

                        If Not String.IsNullOrEmpty(sResource) Then
                            'sfondo con l'icona richiesta
                            Dim enSize As enIconSize = CType(If(Not [Enum].IsDefined(GetType(enIconSize), iImageSize), 32, CInt(iImageSize)), enIconSize)
                            Dim imgResource As Image = absIconManager.Current.GetSingleResourceImage(sResource, enSize)
                            If imgResource IsNot Nothing Then
                                oGraphics.DrawImage(imgResource, rectBorder)
                                ' Once an icon is drawn, the text goes into a fixed 28x20 box at
                                ' (2,9) rather than the whole square.
                                rectText = New Rectangle(2, 9, 28, 20)
                            Else
                                boDrawBorder = True
                            End If
                        End If

                        If boDrawBorder Then
                            Using oPen As New Pen(colText, 1.0F)
                                oGraphics.DrawRectangle(oPen, rectBorder)
                            End Using
                        End If

                        ' The font size shrinks as the digits grow: 0–9 days use 12, 10–99 use 8,
                        ' and 100 or more keep 6. For example, 45 days draws "-45" at size 8.
                        If iLeftDays < 10 Then
                            iFontSize = 12
                        ElseIf iLeftDays < 100 Then
                            iFontSize = 8
                        End If

                        Using fntDays As New Font(fntFont.FontFamily, CSng(iFontSize))
                            Using oFormat As New StringFormat()
                                oFormat.Alignment = StringAlignment.Center
                                oFormat.LineAlignment = StringAlignment.Center
                                oFormat.Trimming = StringTrimming.EllipsisWord
                                oFormat.FormatFlags = StringFormatFlags.LineLimit
                                ' Text is drawn with single-bit, grid-fitted rendering, with no
                                ' antialiasing.
                                oGraphics.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit
                                Using oBrush As New SolidBrush(colText)
                                    oGraphics.DrawString("-" & iLeftDays.ToString(), fntDays, oBrush, rectText, oFormat)
                                End Using
                            End Using
                        End Using
                    End Using
                End If
            Catch ex As Exception
                imgLeftDays = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return imgLeftDays
        End Function

#Region " Constructors "
        Public Sub New()
            ' The parameterless constructor passes an empty authentication code to the base.
            MyBase.New(String.Empty)
        End Sub

        Public Sub New(ByVal sAuthenticationCodeNEW As String)
            MyBase.New(sAuthenticationCodeNEW)
        End Sub

        Public Sub New(ByVal sAuthenticationCodeNEW As String, ByVal sProductCodeFinaleNEW As String)
            MyBase.New(sAuthenticationCodeNEW, sProductCodeFinaleNEW)
        End Sub
#End Region

#Region " Html Rendering Events "
        ''' <summary>
        ''' The shared rendering helper gets the click first. Only if it leaves the event unhandled
        ''' is the "CheckUpdates" link processed here. That link widens DisplaySeverity to All, so
        ''' every message from the check is shown. It is marked handled only if CheckUpdates returns
        ''' without throwing.
        ''' </summary>
        Friend Sub OnLinkClicked(ByVal sender As Object, ByVal e As HtmlLinkClickedEventArgs) Implements IBaseHtmlRenderEventSupport.OnLinkClicked
            BaseHtmlRenderingHelper.Current.OnLinkClicked(sender, e)

            If e.Handled Then Return

            Select Case e.Link
                Case "CheckUpdates"
                    Try
                        DisplaySeverity = enGlobalLoggerSeverity.All
                        CheckUpdates(Nothing)
                        e.Handled = True
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
            End Select
        End Sub

        ''' <summary>
        ''' After the shared helper declines, the image source is looked up among this object's
        ''' resources. Only a resource that is an Image is delivered through the callback; anything
        ''' else leaves the event unhandled.
        ''' </summary>
        Friend Sub OnImageLoad(ByVal sender As Object, ByVal e As HtmlImageLoadEventArgs) Implements IBaseHtmlRenderEventSupport.OnImageLoad
            BaseHtmlRenderingHelper.Current.OnImageLoad(sender, e)

            If e.Handled Then Return

            Dim resObject As Object = Resource(e.Src)
            If resObject IsNot Nothing AndAlso TypeOf (resObject) Is Image Then

                e.Callback(CType(resObject, Image))
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Unlike the other two handlers, this one does not consult the shared helper. The source
        ''' is read from resources as text, and a missing resource leaves the stylesheet unset.
        ''' </summary>
        Friend Sub OnStylesheetLoad(ByVal sender As Object, ByVal e As HtmlStylesheetLoadEventArgs) Implements IBaseHtmlRenderEventSupport.OnStylesheetLoad
            Dim resObject As Object = Resource(e.Src)
            If resObject IsNot Nothing Then
                Dim lStyleSheet As String = resObject.ToString

                Try
                    ' When Environment.OSVersion reports a major version above 5, every "Verdana"
                    ' in the stylesheet is replaced by the system message-box font name.
                    If Environment.OSVersion.Version.Major > 5 Then
                        lStyleSheet = lStyleSheet.Replace("Verdana", SystemFonts.MessageBoxFont.Name)
                    End If
                Catch ex As Exception
                    ' If the replacement fails, the unmodified resource text is used.
                    lStyleSheet = resObject.ToString
                End Try

                e.SetStyleSheet = lStyleSheet
            End If
        End Sub
#End Region

    End Class

End Namespace
