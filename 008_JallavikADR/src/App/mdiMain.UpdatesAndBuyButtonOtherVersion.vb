' Keeps the main window's update status items, update menu and buy button in step with the updater
' and the licence state. Updater events can arrive on any thread and are passed by method name
' through InvokeSafeMethod2 to RefreshUpdatesAvailable and RefreshAutoUpdateState.
' RefreshUpdatesAvailable shows or hides the progress items and starts timUpd, whose ticks then
' poll the current updater through RefreshAutoUpdateState until a corrupted download turns the
' timer off. priInitBuyButton either hands the buy button over to priRefreshBuyButton and
' subscribes to the online key check, or sets it from the demo flag and the left-day count
' directly. Both routes draw their day-count badge with priGenerateLeftDaysPicture, and the
' refresh paths log exceptions to the global logger instead of raising them.
Imports Jallavik.Framework

Namespace App
Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form
    Implements Framework.Core.Log.IGlobalLoggerExtendedListener

    'Richiesto da Progettazione Windows Form

    ''' <summary>
    ''' Aggiorna stato auto update
    ''' </summary>
    ''' <param name="updater">Updater</param>
    Public Sub RefreshAutoUpdateState(updater As Framework.AutoUpdater.Core.absAutoupdater)

        ' A Nothing updater leaves the panels untouched. Any exception while reading the updater
        ' is logged here, so it never reaches the timer or the invoking caller.
        If updater IsNot Nothing Then
            Try

                If updater.UpdatesAvailable Then
                    ' The same Progress value feeds the text, formatted with no decimals, and the
                    ' bar. The bar's Value must lie between its Minimum and Maximum, otherwise the
                    ' assignment throws and ends up in the catch below.
                    panProText.Text = String.Format("{0:0}%", updater.Progress)
                    panProBar.Value = updater.Progress

                    ' Every branch shows the 16-pixel state image. Only a corrupted download also
                    ' disables timUpd, so polling stops there, while a network error keeps the
                    ' timer ticking.
                    Select Case updater.State
                        Case Framework.AutoUpdater.Core.enDownloaderState.downCorrupted
                            panProText.Image = updater.StateImage(16)
                            timUpd.Enabled = False
                        Case Framework.AutoUpdater.Core.enDownloaderState.downNetworkError
                            panProText.Image = updater.StateImage(16)
                        Case Framework.AutoUpdater.Core.enDownloaderState.downNone, _
                            Framework.AutoUpdater.Core.enDownloaderState.downChecking, _
                            Framework.AutoUpdater.Core.enDownloaderState.downDownloading, _
                            Framework.AutoUpdater.Core.enDownloaderState.downDowloadingError
                            panProText.Image = updater.StateImage(16)
                        Case Framework.AutoUpdater.Core.enDownloaderState.downPendingForInstall
                            panProText.Image = updater.StateImage(16)
                        Case Framework.AutoUpdater.Core.enDownloaderState.downUpdated
                            panProText.Image = updater.StateImage(16)
                        Case Else
                            panProText.Image = updater.StateImage(16)
                    End Select


                    ' Visibility is switched on only after text, value and image are set.
                    panProBar.Visible = True
                    panProText.Visible = True
                Else
                    ' The timer is left as it is here; RefreshUpdatesAvailable is what disables
                    ' it.
                    panProBar.Visible = False
                    panProText.Visible = False
                End If

            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Aggiorna stato auto update
    ''' </summary>
    ''' <param name="updater">Updater</param>
    Public Sub RefreshUpdatesAvailable(updater As Framework.AutoUpdater.Core.absAutoupdater)

        If updater IsNot Nothing Then
            Try
                ' Read once so that panel visibility and the timer state come from the same value.
                Dim blnVal As Boolean = updater.UpdatesAvailable

                panProBar.Visible = blnVal
                panProText.Visible = blnVal

                If blnVal Then
                    ' The interval is reset to 500 ms before each enable, so timUpd_Tick polls
                    ' about twice a second while updates are available.
                    timUpd.Interval = 500
                    timUpd.Enabled = blnVal
                Else
                    timUpd.Enabled = blnVal
                End If

            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Polls the application's current updater, not the one that raised an event, after checking
    ''' that both TasteSpicy and its AutoUpdater are not Nothing.
    ''' </summary>
    Private Sub timUpd_Tick(sender As Object, e As EventArgs) Handles timUpd.Tick
        'Aggiorna stato update

        If (Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing) AndAlso _
            (Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing) Then
            RefreshAutoUpdateState(Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater)
        End If
    End Sub

    ''' <summary>
    ''' These two handlers have no Handles clause, so they run only where attached with AddHandler.
    ''' The target is named by a string, so renaming RefreshAutoUpdateState breaks the call without
    ''' a compile error.
    ''' </summary>
    Private Sub AutoUpdater_StateChanged(sender As Object, e As System.EventArgs)
        ' Se è stato cambiato lo stato dell'updater che appartiene ad un 
        'elemento stato dell'updater
        If (sender IsNot Nothing) AndAlso (TypeOf sender Is Framework.AutoUpdater.Core.absAutoupdater) Then

            Dim itmItem As Framework.AutoUpdater.Core.absAutoupdater = sender
            'Aggiorna l'elemento visuale
            Framework.App.BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod2(True, Me, Me, "RefreshAutoUpdateState", New Object() {itmItem})
        End If
    End Sub

    ''' <summary>
    ''' The method is named by a string here too, so RefreshUpdatesAvailable must keep that exact
    ''' name and its single updater parameter.
    ''' </summary>
    Private Sub AutoUpdater_UpdatesAvailableChanged(sender As Object, e As System.EventArgs)
        ' Se è stato cambiato lo stato dell'updater che appartiene ad un 
        'elemento stato dell'updater
        If (sender IsNot Nothing) AndAlso (TypeOf sender Is Framework.AutoUpdater.Core.absAutoupdater) Then

            Dim itmItem As Framework.AutoUpdater.Core.absAutoupdater = sender
            'Aggiorna l'elemento visuale
            Framework.App.BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod2(True, Me, Me, "RefreshUpdatesAvailable", New Object() {itmItem})
        End If
    End Sub

    ''' <summary>
    ''' All four click and double-click events toggle the application's MainForm. When it is hidden
    ''' it is shown, owned by this form; otherwise it is hidden. The toggle happens only when an
    ''' updater exists.
    ''' </summary>
    Private Sub panPro_Click(sender As Object, e As EventArgs) Handles panProText.Click, panProText.DoubleClick, panProBar.Click, panProBar.DoubleClick
        'Apri programma aggiornamenti

        If (Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing) AndAlso (Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing) Then
            If Not Framework.App.BaseApp.Current.MainForm.Visible Then
                Framework.App.BaseApp.Current.MainForm.Show(Me)
            Else
                Framework.App.BaseApp.Current.MainForm.Hide()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Clears any cancellation request on the incoming event and then closes this form.
    ''' </summary>
    Private Sub priMustCloseCall(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' The product code is copied onto the sender before CheckActivation runs, so activation is
    ''' checked against that code. Registration is cancelled whenever CheckActivation returns False.
    ''' </summary>
    Private Sub TasteSpicy_RegisterNewProductWasabi(sender As Framework.Wasabi.clWasabiGUI, e As Framework.Wasabi.RegisterNewProductWasabiCancelEventArgs)
        'Evento lanciato durante la registrazione del prodotto
        sender.CodiceProdotto = e.ProductCode

        'Attiva e cancella evento se errori
        e.Cancel = Not sender.CheckActivation

    End Sub

    ''' <summary>
    ''' DirectCast throws if the sender is not a clNdujaGUI. The status carried in e is not read;
    ''' the button is recomputed from the sender's own state.
    ''' </summary>
    Private Sub TasteNduja_CheckOnlineNdujaKeyStatusCompleted(sender As Object, e As Framework.EventArgs(Of Framework.Nduja.enNdujaKeyStatus))
        'Stato prodotto mutato in seguito a check online
        Dim TasteNduja As Framework.UI.Nduja.clNdujaGUI = DirectCast(sender, Framework.UI.Nduja.clNdujaGUI)
        'Aggiornamento tasto compra
        priRefreshBuyButton(TasteNduja)
    End Sub

    ''' <summary>
    ''' Returns Nothing for a negative day count or after any drawing error, which is logged.
    ''' Otherwise it returns a new 32x32 ARGB bitmap showing "-" followed by the count.
    ''' </summary>
    Private Function priGenerateLeftDaysPicture(iLeftDays As Integer) As Image
        'Genera icona contenente giorni rimanenti

        Dim imgVal As Image = Nothing

        Try

            If iLeftDays >= 0 Then

                'Generazione icona
                imgVal = New Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

                Using g As Graphics = Graphics.FromImage(imgVal)
                    ' Alpha 128 gives a half-transparent copy of the button's back colour.
                    Dim clrBack As Color = Color.FromArgb(128, buBuy.BackColor)
                    ' Seven days or fewer, including zero, are drawn in red; for example, 8 is
                    ' black and 7 is red.
                    Dim clrForeColor As Color = If(iLeftDays > 7, Color.Black, Color.Red)

                    g.Clear(Color.Black)
                    g.Clear(clrBack)


                    ' The rectangle is 31x31 because DrawRectangle with a 1-pixel pen covers width
                    ' plus one pixel, so the frame lands exactly on the bitmap's 32-pixel edge.
                    Dim rctDraw As New Rectangle(0, 0, 31, 31)

                    'draw cornice
                    Using objPen As New Pen(clrForeColor, 1)
                        g.DrawRectangle(objPen, rctDraw)
                    End Using

                    'Scrittura testo

                    'Calcolo font
                    Dim intSize As Integer = 6

                    ' The font size shrinks as digits are added: 0 to 9 use 12, 10 to 99 use 8,
                    ' and 100 or more use 6. For example, 45 days draws "-45" at size 8.
                    If iLeftDays < 10 Then
                        intSize = 12
                    ElseIf iLeftDays < 100 Then
                        intSize = 8
                    End If


                    Using objFont As New Font(buBuy.Font.FontFamily, intSize)
                        Using objTextFormat As New StringFormat
                            objTextFormat.Alignment = StringAlignment.Center
                            objTextFormat.LineAlignment = StringAlignment.Center
                            objTextFormat.Trimming = StringTrimming.EllipsisWord
                            ' LineLimit lays out only whole lines, and EllipsisWord trims
                            ' overflowing text at a word, so long counts are cut rather than
                            ' clipped mid-line.
                            objTextFormat.FormatFlags = StringFormatFlags.LineLimit

                            'Rendering senza antialias
                            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit


                            'draw testo
                            Using objBrush As New SolidBrush(clrForeColor)
                                ' The text always starts with "-", so 5 days left reads "-5".
                                g.DrawString("-" & iLeftDays.ToString, objFont, objBrush, CType(rctDraw, RectangleF), objTextFormat)

                            End Using

                        End Using
                    End Using


                End Using

            End If


        Catch ex As Exception
            ' On failure any partly drawn bitmap is dropped and the caller receives Nothing, which
            ' leaves the button without an image.
            imgVal = Nothing

            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return imgVal

    End Function

    ''' <summary>
    ''' When the service is blocked or no updater exists, all four update menu items are disabled.
    ''' The check item then shows the blocked reason, or a localised fallback text when the reason
    ''' is empty.
    ''' </summary>
    Private Sub priRefreshUpdateMenu()
        'Aggiornamento menu aggiornamenti

        If Framework.App.BaseApp.Current.AutoUpdateServiceBlocked Or (Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater Is Nothing) Then
            Dim strReason As String = Framework.App.BaseApp.Current.AutoUpdateServiceBlockedReason


            mnuCheckUpdate.Enabled = False
            mnuCheckUpdate.Text = If(String.IsNullOrEmpty(strReason), _
                                        Framework.App.BaseApp.GetString("Se hai attivato da poco, riavvia il software per abilitare gli aggiornamenti"), _
                                        strReason)

            mnuFolderUpdate.Enabled = False
            mnuDelUpdate.Enabled = False
            mnuDisableUpdate.Enabled = False

        Else
            ' This single value drives Enabled on three items and the check state of
            ' mnuDisableUpdate, which is checked when the service is disabled. The text is reset
            ' to the normal label, which replaces any earlier blocked message.
            Dim bolVal As Object = Framework.App.BaseApp.Current.AutoUpdateServiceEnabled

            mnuCheckUpdate.Enabled = bolVal
            mnuCheckUpdate.Text = Framework.App.BaseApp.GetString("Scarica o installa aggiornamenti...")
            mnuFolderUpdate.Enabled = bolVal
            mnuDelUpdate.Enabled = bolVal

            If bolVal = False Then
                mnuDisableUpdate.CheckState = CheckState.Checked
            Else
                mnuDisableUpdate.CheckState = CheckState.Unchecked
            End If
        End If

    End Sub

    Private Sub priInitBuyButton()
        'Inizializzazione tasto compra
        Dim TasteNduja As Framework.UI.Nduja.clNdujaGUI = TryCast(Framework.App.BaseApp.Current.TasteSpicy, Framework.UI.Nduja.clNdujaGUI)

        ' The button is refreshed now and again after every online key check. Each call of
        ' priInitBuyButton adds the handler once more.
        If TasteNduja IsNot Nothing Then
            priRefreshBuyButton(TasteNduja)

            'Se nduja gestisco stato da evento
            AddHandler TasteNduja.CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted

        Else
            'Nascondi tasto beta pubblica
            If Framework.App.BaseApp.Current.BetaPubblica Then
                ' In a public beta the button is hidden whatever the day count.
                buBuy.Visible = False
            Else
                Dim intGiorniRimasti As Integer = Framework.App.BaseApp.Current.TasteSpicy.LeftDays(String.Empty)

                ' A demo always shows the button. For a negative count the image is Nothing, so
                ' the button is visible without a badge.
                If Framework.App.BaseApp.Current.TasteSpicy.IsDemo Then
                    buBuy.Image = priGenerateLeftDaysPicture(intGiorniRimasti)
                    buBuy.Visible = True
                Else
                    ' Outside demo, the badge is shown at 61 days or fewer; for example, 61 shows
                    ' "-61". At 62 or more, neither the image nor the visibility is changed.
                    If intGiorniRimasti <= (6 * 10) + 1 Then
                        'Renderizzo condizionale spostamento garanzia da 60 giorni.
                        buBuy.Image = priGenerateLeftDaysPicture(intGiorniRimasti)
                        buBuy.Visible = True
                    Else
                        'Normale senza supporto avanzato
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Chooses the buy button's image and visibility from the key status and the left-day counts
    ''' for "{DEMO}", "{RENEW}" and "{GRACE}".
    ''' </summary>
    Private Sub priRefreshBuyButton(ByRef cTasteNduja As Framework.UI.Nduja.clNdujaGUI)
        'Aggiornamento tasto compra

        Try
            Select Case cTasteNduja.WasabiKeyStatus

                ' These five statuses show the button with no badge, whatever the day counts.
                Case Framework.Nduja.enWasabiKeyStatus.Valid, _
                    Framework.Nduja.enWasabiKeyStatus.ValidNoNDJ, _
                    Framework.Nduja.enWasabiKeyStatus.ValidStudio, _
                    Framework.Nduja.enWasabiKeyStatus.ConflictStudio, _
                    Framework.Nduja.enWasabiKeyStatus.ValidStudioNoNDJ
                    'Chiave buona, nessuna scadenza: tasto senza icona giorni
                    buBuy.Image = Nothing
                    buBuy.Visible = True

                Case Else
                    'Cerca chiave di in demo

                    If cTasteNduja.IsDemo Then
                        'Licenza demo
                        Dim intGiorniRimasti As Integer = cTasteNduja.LeftDays("{DEMO}")

                        buBuy.Image = priGenerateLeftDaysPicture(intGiorniRimasti)
                        buBuy.Visible = True

                    Else
                        'Verifica se la chiave è scaduta rispetto alla griglia

                        Dim dtrLicence As DataRow = cTasteNduja.Nduja.LicenceRow
                        Dim intGiorniRimastiChiave As Integer = cTasteNduja.LeftDays("{RENEW}")

                        ' At zero or fewer renew days the button is always visible. It carries a
                        ' grace badge if grace days remain; for example, renew -3 and grace 10
                        ' show "-10" in black.
                        If intGiorniRimastiChiave <= 0 Then
                            'Renew negativo
                            'Cerca se ho grace
                            Dim intGiorniRimastiGrace As Integer = cTasteNduja.LeftDays("{GRACE}")

                            If intGiorniRimastiGrace > 0 Then
                                'GRACE
                                buBuy.Image = priGenerateLeftDaysPicture(intGiorniRimastiGrace)
                            Else
                                'Renew senza grace
                                buBuy.Image = Nothing
                            End If

                            buBuy.Visible = True
                        ElseIf intGiorniRimastiChiave < (6 * 10) + 1 Then
                            'Renew valido
                            Dim strTalpa As String = String.Empty

                            If dtrLicence IsNot Nothing Then
                                'Controllo se l'ultimo aggiornamento conclude con successo
                                strTalpa = If(dtrLicence.IsNull("ULTIMO_GET_STATUS_001"), String.Empty, dtrLicence("ULTIMO_GET_STATUS_001").ToString())
                            End If

                            ' From 1 to 60 renew days the badge is shown unless the licence column
                            ' equals the text including its literal double quotes. A null or empty
                            ' column therefore shows the badge. Unlike priInitBuyButton, 61 days
                            ' falls to the hiding branch here.
                            If strTalpa <> """OK_RENEWED""" Then
                                'Se conclude un errore o non ho mai fatto controllo aggiornamento (strTalpa = String.Empty)
                                'Mostra icona expired.
                                buBuy.Image = priGenerateLeftDaysPicture(intGiorniRimastiChiave)
                                buBuy.Visible = True
                            Else
                                'RENEW corretto
                                'Nascondo icona perchè ho verificato che sono a posto.
                                buBuy.Image = Nothing
                                buBuy.Visible = False
                            End If

                        Else
                            'Rinnovo maggiore parametro. Nascondi icona
                            buBuy.Image = Nothing
                            ' More than 60 renew days hides the button and clears its image.
                            buBuy.Visible = False
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' A failure anywhere above is logged and leaves the button as it was when the failure
            ' happened.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer's components container is disposed here, and only when disposing is
        ' True; the base form then releases the rest.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
