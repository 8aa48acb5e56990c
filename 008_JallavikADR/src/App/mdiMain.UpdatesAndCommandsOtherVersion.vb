' Drives the main window's update menu, update progress panels, buy button and UI command events.
' The update menu handlers act only when TasteSpicy and its AutoUpdater exist and the service
' isn't blocked, and priRefreshUpdateMenu mirrors that same state into the menu items.
' InitializeAutoUpdate installs two delegates: the availability one shows the progress panels and
' starts timUpd, and each tick then passes the updater state to the state delegate. The buy
' button's picture comes from remaining day counts through priGenerateLeftDaysPicture, and it is
' redrawn when an online key status check completes. The two command events keep their handlers in
' the component's Events list under string keys, and OnExecuteFileCommand dispatches File menu
' commands by name.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.AutoUpdater
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events
Imports Jallavik.Framework.AutoUpdater.Enums
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.App

Namespace App
Partial Public Class mdiMain
    Implements IAutoUpdaterBaseListener, ISupportContextMenuClickAndOpening, IGlobalLoggerExtendedListener

#Region "Gestione menu aggiornamenti"

    ''' <summary>
    ''' Delegate di notifica disponibilità aggiornamenti
    ''' </summary>
    Public Property UpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean))
        Get
            ' Returns the delegate that InitializeAutoUpdate stores. It is Nothing until that
            ' method runs, and the lambda reads it back to re-invoke itself on the UI thread.
            Return deleUpdatesAvailableChangedDelegate
        End Get
        Protected Set(value As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
            deleUpdatesAvailableChangedDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Delegate di notifica cambio stato aggiornamenti
    ''' </summary>
    Public Property UpdatesStateChangedEventDelegate As StateChangedEventHandler(Of EventArgs(Of enDownloaderState))
        Get
            ' Nothing until InitializeAutoUpdate runs; timUpd_Tick checks for Nothing and skips
            ' its call until then.
            Return deleUpdatesStateChangedEventDelegate
        End Get
        Protected Set(value As StateChangedEventHandler(Of EventArgs(Of enDownloaderState)))
            deleUpdatesStateChangedEventDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Controllo manuale della presenza di aggiornamenti
    ''' </summary>
    Public Function HelpCheckUpdate() As Boolean
        ' Starts True, so the menu action reports success even when the check is skipped because
        ' the updater is missing or the service is blocked.
        Dim lhResult As Boolean = True
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then
            ' The GUI variant gets ForceEventDisplay set before its check and receives this form
            ' as argument; other variants call the updater directly with True.
            If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
                Dim objTasteSpicy As absBaseSpicyGUI = DirectCast(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
                objTasteSpicy.ForceEventDisplay = True
                lhResult = objTasteSpicy.CheckUpdates(Me)
            Else
                lhResult = BaseApp.Current.TasteSpicy.AutoUpdater.CheckUpdates(True)
            End If
        End If
        Return lhResult
    End Function

    ''' <summary>
    ''' Apertura della cartella locale degli aggiornamenti
    ''' </summary>
    Public Function HelpFolderUpdate() As Boolean
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then
            ' Opens the updater's local folder through BaseApp.OpenURL; the function returns True
            ' whether or not the folder was opened.
            BaseApp.OpenURL(BaseApp.Current.TasteSpicy.AutoUpdater.DefaultLocalFolder)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cancellazione degli aggiornamenti scaricati
    ''' </summary>
    Public Function HelpDelUpdate() As Boolean
        Dim lhResult As Boolean = True
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then
            ' The result comes from DeletePatch; when the prerequisites are missing nothing is
            ' deleted and True is returned.
            lhResult = BaseApp.Current.TasteSpicy.AutoUpdater.DeletePatch()
        End If
        Return lhResult
    End Function

    ''' <summary>
    ''' Abilitazione o disabilitazione del servizio di aggiornamento
    ''' </summary>
    Public Function HelpDisableUpdate() As Boolean
        ' Toggles the service. Disabling needs message 309 to be generated and answered Yes,
        ' otherwise both the setting and lhEnabled stay unchanged. Enabling happens without a
        ' question, then message 311 is shown if it can be generated.
        Dim lhEnabled As Boolean = BaseApp.Current.AutoUpdateServiceEnabled
        If lhEnabled Then
            If BaseApp.Current.EventMan.Generate(309, New String() {}) AndAlso BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                lhEnabled = False
                BaseApp.Current.AutoUpdateServiceEnabled = False
                If BaseApp.Current.EventMan.Generate(310, New String() {}) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        Else
            lhEnabled = True
            BaseApp.Current.AutoUpdateServiceEnabled = True
            If BaseApp.Current.EventMan.Generate(311, New String() {}) Then
                BaseApp.Current.EventMan.Display()
            End If
        End If

        ' A check mark means disabled, the same convention priRefreshUpdateMenu uses. It is synced
        ' from lhEnabled, so a declined question leaves the item reflecting the unchanged state.
        If mnuHelpDisableUpdate IsNot Nothing Then
            If Not lhEnabled Then
                mnuHelpDisableUpdate.CheckState = CheckState.Checked
            Else
                mnuHelpDisableUpdate.CheckState = CheckState.Unchecked
            End If
        End If
        Return True
    End Function

#End Region

#Region "gestione UI"


    ''' <summary>
    ''' Generazione dell'immagine di effemeridi per l'acquisto
    ''' </summary>
    ''' <param name="iLeftDays">Intero da rappresentare</param>
    ''' <returns>System.Drawing.Image non nulla in caso di generazione avvenuta
    ''' con successo, nulla in caso di errore</returns>
    ''' <remarks></remarks>
    Private Function priGenerateLeftDaysPicture(ByVal iLeftDays As Integer) As System.Drawing.Image
        ' Stays Nothing for negative counts and after any exception. Callers assign the result
        ' straight to buBuy.Image, so a negative count clears the image.
        Dim objImage As System.Drawing.Image = Nothing
        Try

            'Controlli immagine da creare
            If iLeftDays < 0 Then
                Return objImage
            End If

            ' The 32x32 bitmap has an alpha channel, so the half-transparent background drawn
            ' below keeps its transparency.
            objImage = New System.Drawing.Bitmap(32, 32, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Using objGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(objImage)
                With objGraphics
                    ' The background is the buy button's back colour at alpha 128. Digits turn red
                    ' at 7 days or fewer: 7 gives red, 8 gives black.
                    Dim col As System.Drawing.Color = System.Drawing.Color.FromArgb(128, buBuy.BackColor)
                    Dim objErrorColor As System.Drawing.Color = If(iLeftDays > 7, System.Drawing.Color.Black, System.Drawing.Color.Red)

                    'Caricamento icona base
                    Dim ieCalendarEmpty As System.Drawing.Image = absIconManager.Current.GetSingleResourceImage("tbrCalendarEmpty", enIconSize.Size32x32)

                    'Definizione rettangoli dove disegnare
                    'nel resto della funzione
                    Dim objCalendarRect As New System.Drawing.Rectangle(0, 0, 31, 31)
                    ' The icon rectangle is 31 wide, so a 1-pixel outline drawn on it ends at
                    ' pixel 31 and stays inside the 32-pixel bitmap. The text area starts 9 pixels
                    ' down, below the top of the icon.
                    Dim objTextRect As New System.Drawing.Rectangle(2, 9, 28, 20)

                    'Disegnamo su sfondo nero/trasparente per gestire difficoltà di lettura su
                    'sfondi irregolari
                    .Clear(System.Drawing.Color.Black)
                    .Clear(col)

                    ' When the icon resource can't be loaded, a plain outline in the text colour
                    ' takes its place, so the number still has a frame.
                    If ieCalendarEmpty IsNot Nothing Then
                        'Disegno icona se esistente
                        .DrawImage(ieCalendarEmpty, objCalendarRect)
                    Else
                        'Disegno rettangolo in mancanza è valida extrema ratio
                        Using objPen As New System.Drawing.Pen(objErrorColor, 1)
                            .DrawRectangle(objPen, objCalendarRect)
                        End Using
                    End If

                    'Disegno numero
                    Dim iFontSize As Integer = 6
                    ' The font shrinks with the digit count: 5 gives 12pt, 42 gives 8pt, 150 gives
                    ' 6pt. With the leading minus, longer values may not fit the 28x20 area and
                    ' are trimmed by the EllipsisWord and LineLimit settings.
                    If iLeftDays < 10 Then
                        iFontSize = 12
                    ElseIf iLeftDays < 100 Then
                        iFontSize = 8
                    End If '3 o più cifre verrà troncato

                    Using objFont As New System.Drawing.Font(buBuy.Font.FontFamily, iFontSize)
                        Using format As New System.Drawing.StringFormat()
                            format.Alignment = System.Drawing.StringAlignment.Center
                            format.LineAlignment = System.Drawing.StringAlignment.Center
                            format.Trimming = System.Drawing.StringTrimming.EllipsisWord
                            format.FormatFlags = System.Drawing.StringFormatFlags.LineLimit
                            ' Single-bit-per-pixel grid fitting draws the glyphs without
                            ' antialiasing.
                            .TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

                            Using brush As New System.Drawing.SolidBrush(objErrorColor)
                                ' The count is drawn with a leading minus: 12 days gives "-12".
                                .DrawString("-" & iLeftDays.ToString, objFont, brush, CType(objTextRect, System.Drawing.RectangleF), format)
                            End Using
                        End Using
                    End Using
                End With
            End Using
        Catch ex As Exception
            ' Any drawing failure is logged and turned into a Nothing result instead of
            ' propagating to the caller.
            objImage = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return objImage
    End Function

    ''' <summary>
    ''' Refresh stato del menu aggiornamenti
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priRefreshUpdateMenu()
        'Caso 1
        If BaseApp.Current.AutoUpdateServiceBlocked _
                    Or BaseApp.Current.TasteSpicy.AutoUpdater Is Nothing Then

            'Stato disabilitato
            Dim sReason As String
            ' Blocked service or no updater: every update item is disabled. The check item's text
            ' becomes the block reason, or a localized restart hint when no reason is given.
            sReason = BaseApp.Current.AutoUpdateServiceBlockedReason

            If mnuHelpCheckUpdate IsNot Nothing Then
                mnuHelpCheckUpdate.Enabled = False
                mnuHelpCheckUpdate.Text = If(String.IsNullOrEmpty(sReason),
                    BaseApp.GetString("Se hai attivato da poco, riavvia il software per abilitare gli aggiornamenti"),
                    sReason
                )
            End If

            If mnuHelpFolderUpdate IsNot Nothing Then mnuHelpFolderUpdate.Enabled = False
            If mnuHelpDelUpdate IsNot Nothing Then mnuHelpDelUpdate.Enabled = False
            If mnuHelpDisableUpdate IsNot Nothing Then mnuHelpDisableUpdate.Enabled = False
            ' Returning early keeps the generic branch from re-enabling the items.
            Return
        End If

        'Caso generico
        Dim p As Object = BaseApp.Current.AutoUpdateServiceEnabled
        ' Otherwise the items follow AutoUpdateServiceEnabled, and the check item gets its normal
        ' text back, replacing the text set in the blocked case. Both statements after Then belong
        ' to the single-line If, so the text is set only when the item exists.
        If mnuHelpCheckUpdate IsNot Nothing Then mnuHelpCheckUpdate.Enabled = CBool(p) : mnuHelpCheckUpdate.Text = BaseApp.GetString("Scarica o installa aggiornamenti...")
        If mnuHelpFolderUpdate IsNot Nothing Then mnuHelpFolderUpdate.Enabled = CBool(p)
        If mnuHelpDelUpdate IsNot Nothing Then mnuHelpDelUpdate.Enabled = CBool(p)
        If mnuHelpDisableUpdate IsNot Nothing Then
            ' Checked means the service is disabled, matching HelpDisableUpdate.
            If p = False Then
                mnuHelpDisableUpdate.CheckState = CheckState.Checked
            Else
                mnuHelpDisableUpdate.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inizializzazione-inizio visibilita' pulsante acquista
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priInitBuyButton()
        'Visibilità acquisto
        If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
            ' GUI variant: the button is drawn now and again each time an online key status check
            ' completes. Each call of this method attaches one more handler.
            Dim objTasteSpicy As absBaseSpicyGUI = DirectCast(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
            priRefreshBuyButton(objTasteSpicy)
            AddHandler objTasteSpicy.CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
        Else
            ' Other variants are evaluated once, with the Auto interval. Demos always show the
            ' button; other licences show it only with 61 days or fewer left (61 shows, 62
            ' doesn't). This branch only ever makes the button visible, never hides it.
            Dim iLeftDays As Integer = BaseApp.Current.TasteSpicy.LeftDays(enNdujaIntervalType.Auto)
            If BaseApp.Current.TasteSpicy.IsDemo Then
                'Disegno info giorni se "posso" ancora
                buBuy.Image = priGenerateLeftDaysPicture(iLeftDays)
                buBuy.Visible = True
            ElseIf Not iLeftDays > 61 Then
                buBuy.Image = priGenerateLeftDaysPicture(iLeftDays)
                buBuy.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refresh visibilita' pulsante compra
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priRefreshBuyButton(ByRef cTasteSpicy As absBaseSpicyGUI)
        Try
            ' Demo: the button is always visible, with a picture from the demo day count; a
            ' negative count gives no picture.
            If cTasteSpicy.IsDemo Then
                'Disegno info giorni
                Dim iLeftDays As Integer = cTasteSpicy.LeftDays(enNdujaIntervalType.DemoToday)
                buBuy.Image = priGenerateLeftDaysPicture(iLeftDays)
                buBuy.Visible = True
            Else
                Dim iLeftDays As Integer = cTasteSpicy.LeftDays(enNdujaIntervalType.LicenseToday)
                ' Licence at 0 days or fewer: the button stays visible, with a picture only while
                ' grace days remain.
                If iLeftDays <= 0 Then
                    Dim iGraceLeftDays As Integer = cTasteSpicy.LeftDays(enNdujaIntervalType.GraceToday)
                    If iGraceLeftDays > 0 Then
                        buBuy.Image = priGenerateLeftDaysPicture(iLeftDays)
                    Else
                        buBuy.Image = Nothing
                    End If
                    buBuy.Visible = True
                ElseIf iLeftDays < 61 Then
                    'Verifica se siamo in periodo di grazia per rinnovo o no
                    Dim sValue As String = cTasteSpicy.GetLicenseValue(Of String)(enNdujaValueType.Scadenza, String.Empty)
                    ' From 1 to 60 days the button shows unless the Scadenza value marks a
                    ' renewal. The literal includes the surrounding double quotes, so the stored
                    ' text must contain them to match.
                    If sValue <> """OK_RENEWED""" Then
                        buBuy.Image = priGenerateLeftDaysPicture(iLeftDays)
                        buBuy.Visible = True
                    Else
                        buBuy.Image = Nothing
                        buBuy.Visible = False
                    End If
                Else
                    ' From 61 days up the button is hidden and its image cleared.
                    buBuy.Image = Nothing
                    buBuy.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Failures are logged and leave the button as it was.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Timer per il monitoraggio singolo tasto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub timUpd_Tick(sender As Object, e As System.EventArgs) Handles timUpd.Tick
        ' The timer is stopped during the call and restarted afterwards, so the wait before the
        ' next tick counts from the end of this handler. The availability delegate sets the
        ' interval to 500 ms.
        timUpd.Enabled = False
        'Gestione pulsanti
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso UpdatesStateChangedEventDelegate IsNot Nothing Then
            ' The current updater state is wrapped and passed along with the updater as sender.
            Dim objArgs As New EventArgs(Of enDownloaderState)(BaseApp.Current.TasteSpicy.AutoUpdater.State)
            UpdatesStateChangedEventDelegate.Invoke(BaseApp.Current.TasteSpicy.AutoUpdater, objArgs)
        End If
        timUpd.Enabled = True
    End Sub


    ''' <summary>
    ''' Gestione dell'evento di click su progress text o bar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub panPro_Click(sender As Object, e As System.EventArgs) Handles panProBar.Click, panProText.Click
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then
            ' Clicking either progress panel toggles the main form: when hidden it is shown with
            ' this form as owner, otherwise it is hidden.
            If (Not BaseApp.Current.MainForm.Visible) Then
                BaseApp.Current.MainForm.Show(Me)
            Else
                BaseApp.Current.MainForm.Hide()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Gestione dell'evento di click pulsante di acquisto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buBuy_Click(sender As System.Object, e As System.EventArgs) Handles buBuy.Click
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso TypeOf (BaseApp.Current.TasteSpicy) Is absBaseSpicyGUI Then
            Dim objMe As absBaseSpicyGUI = DirectCast(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
            ' ForceAdvice is set before either branch runs.
            objMe.ForceAdvice = True
            'Prima cosa da fare e' controllare la attivazione per verificare se proprio iniziata
            If objMe.IsDemo Then
                ' Demo: the activation check runs, and the button stays only if IsDemo is still
                ' True afterwards.
                objMe.CheckActivation()
                buBuy.Visible = objMe.IsDemo
                Return
            End If
            ' A False result from ShowAdvice runs the activation wizard, and a True wizard result
            ' then hides the button; a True result from ShowAdvice leaves the button as it is.
            Dim lhNoPopup As Boolean = objMe.ShowAdvice()
            If Not lhNoPopup Then
                Dim lhState As Boolean = objMe.ActivationWizard()
                buBuy.Visible = Not lhState
            End If
        End If
    End Sub


    ''' <summary>
    ''' Gestione evento on close dell'applicazione
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BaseApp_MustCloseCall(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Cancel is cleared before closing, so this handler never blocks the close request that
        ' raised it.
        e.Cancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gestione dell'evento di fine controllo online licenza già pronto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TasteNduja_CheckOnlineNdujaKeyStatusCompleted(sender As Object, e As EventArgs(Of enNdujaKeyStatus))
        ' DirectCast throws InvalidCastException if sender isn't an absBaseSpicyGUI;
        ' priInitBuyButton attaches this handler only to an object of that type.
        Dim objMe As absBaseSpicyGUI = DirectCast(sender, absBaseSpicyGUI)
        priRefreshBuyButton(objMe)
    End Sub

#End Region

#Region "Gestione Aggiornamento"

    ''' <summary>
    ''' Aggiunta dinamica dei delegates di autoaggiornamento
    ''' </summary>
    Public Sub InitializeAutoUpdate()

        'Delegates automatici
        UpdatesAvailableChangedDelegate = Sub(sender As absAutoUpdater, e As EventArgs(Of Boolean))
                                              ' When called off the UI thread, the lambda
                                              ' re-invokes the stored delegate through
                                              ' clThreadSafeCalls with the same arguments and
                                              ' returns, so the control code below runs only on
                                              ' the UI thread.
                                              If clThreadSafeCalls.InvokeRequired Then clThreadSafeCalls.Invoke(UpdatesAvailableChangedDelegate, sender, e) : Return
                                              Try
                                                  Dim lhValue As Boolean = e.Value
                                                  ' True shows both progress panels and starts timUpd
                                                  ' at 500 ms. False hides the panels and stops the
                                                  ' timer. All three statements after Then, and the
                                                  ' one after Else, belong to the single-line If.
                                                  panProBar.Visible = lhValue
                                                  panProText.Visible = lhValue
                                                  If (lhValue) Then timUpd.Interval = 500 : timUpd.Enabled = lhValue Else timUpd.Enabled = lhValue
                                              Catch ex As Exception
                                                  BaseApp.Current.GlobalLogger.Append(ex)
                                              End Try
                                          End Sub


        ' timUpd_Tick invokes this delegate on every tick; it is set to the method mm.
        UpdatesStateChangedEventDelegate = AddressOf mm
    End Sub

#End Region

#Region "Gestione comandi UI"

    ''' <summary>
    ''' Esecuzione di un comando UI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="sName">Nome del comando</param>
    ''' <param name="objValue">Valore associato al comando</param>
    ''' <returns>TRUE se il comando non è stato annullato</returns>
    Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean
        ' Returns False when no handler is stored under the key. Otherwise it returns the inverse
        ' of Cancel after every handler has run on the shared args.
        Dim lhResult As Boolean = False
        If Me.Events("ExecuteUICommand") IsNot Nothing Then
            Dim objArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, objArgs)
            lhResult = Not objArgs.Cancel
        End If
        Return lhResult
    End Function

    ''' <summary>
    ''' Evento di esecuzione comando UI
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.ExecuteUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Handlers are stored in the component's Events list under a string key, and the add,
            ' remove and raise blocks plus OnExecuteUICommand must all use the same key text. The
            ' first handler is added through Events.AddHandler; after that the entry is replaced
            ' by the combined delegate.
            Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If objHandler Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType([Delegate].Combine(objHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Delegate.Remove drops the last matching occurrence and yields Nothing once no
            ' handler remains, so the On method's IsNot Nothing check then sees no subscribers.
            Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If objHandler Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType([Delegate].Remove(objHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            ' All handlers share one args object, so a later handler can overwrite a Cancel set by
            ' an earlier one.
            Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If objHandler IsNot Nothing Then
                objHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Apertura del menu a discesa di un comando UI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="sName">Nome del comando</param>
    ''' <param name="objValue">Valore associato al comando</param>
    ''' <returns>TRUE se il comando non è stato annullato</returns>
    Protected Function OnDropDownOpeningUICommand(sender As Object, sName As String, objValue As Object) As Boolean
        ' Same pattern as OnExecuteUICommand, under the DropDownOpeningUICommand key.
        Dim lhResult As Boolean = False
        If Me.Events("DropDownOpeningUICommand") IsNot Nothing Then
            Dim objArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent DropDownOpeningUICommand(sender, objArgs)
            lhResult = Not objArgs.Cancel
        End If
        Return lhResult
    End Function

    Private Function ISupportContextMenuClickAndOpening_OnDropDownOpeningUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
        ' Calls made through the interface reach the same protected method that the form uses.
        Return Me.OnDropDownOpeningUICommand(sender, sName, objValue)
    End Function

    ''' <summary>
    ''' Evento di apertura menu a discesa di un comando UI
    ''' </summary>
    Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Same storage scheme as ExecuteUICommand under its own key, so the two events keep
            ' separate handler lists.
            Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If objHandler Is Nothing Then
                Me.Events.AddHandler("DropDownOpeningUICommand", value)
            Else
                Me.Events("DropDownOpeningUICommand") = CType([Delegate].Combine(objHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If objHandler Is Nothing Then
                Me.Events.RemoveHandler("DropDownOpeningUICommand", value)
            Else
                Me.Events("DropDownOpeningUICommand") = CType([Delegate].Remove(objHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim objHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If objHandler IsNot Nothing Then
                objHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Esecuzione dei comandi del menu File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">Argomenti del comando</param>
    ''' <returns>TRUE in caso di esecuzione riuscita</returns>
    Protected Overridable Function OnExecuteFileCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean
        ' Starts True. Unmatched names are marked with e.Managed = False but still return True,
        ' and commands without their own result, such as printer setup and exit, report success.
        Dim lhResult As Boolean = True
        Try
            If e.Name = "mnuFileAddCategory" Then
                ' Add-item args carry the target object and parameters; with plain command args
                ' these fall back to an empty string and Nothing. Value becomes the type, or an
                ' empty string when missing. Parameters must be a Dictionary(Of String, Object),
                ' otherwise the cast throws and the catch marks the command cancelled.
                Dim objAddArgs As ExecuteAddItemUICommandCancelEventArgs = TryCast(e, ExecuteAddItemUICommandCancelEventArgs)
                Dim sType As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString())
                Dim sObject As String = If(objAddArgs Is Nothing, String.Empty, objAddArgs.[Object])
                Dim objParameters As Dictionary(Of String, Object) = If(objAddArgs Is Nothing, Nothing, CType(objAddArgs.Parameters, Dictionary(Of String, Object)))
                lhResult = AddNewItem(sType, sObject, objParameters)
                If lhResult Then
                    ' Open forms are reloaded only after a successful add.
                    Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OnReload()
                End If
            ElseIf e.Name.StartsWith("mnuFileOpen") Then
                ' The panel is matched by sender first, then by command name. It is activated only
                ' when docked on a side, meaning VisibleState is within DockTop..DockRight, which
                ' relies on the enum's order. OpenManager runs in every case, with "Azienda" as
                ' the default when no value is given.
                If sender Is PanelAnagrafica OrElse e.Name.Contains("Anagrafica") Then
                    If PanelAnagrafica.VisibleState >= DockState.DockTop AndAlso PanelAnagrafica.VisibleState <= DockState.DockRight Then
                        PanelAnagrafica.Activate()
                    End If
                ElseIf sender Is PanelEventi OrElse e.Name.Contains("Eventi") Then
                    If PanelEventi.VisibleState >= DockState.DockTop AndAlso PanelEventi.VisibleState <= DockState.DockRight Then
                        PanelEventi.Activate()
                    End If
                ElseIf sender Is PanelDocumenti OrElse e.Name.Contains("Documenti") Then
                    If PanelDocumenti.VisibleState >= DockState.DockTop AndAlso PanelDocumenti.VisibleState <= DockState.DockRight Then
                        PanelDocumenti.Activate()
                    End If
                End If
                lhResult = OpenManager(If(e.Value Is Nothing, "Azienda", e.Value.ToString()))
            ElseIf e.Name = "mnuFileReportMateria" Then
                ' OpenDOC returns a tuple, and only its first item is used as the result.
                lhResult = Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New OpenDocFormEventArgs("Materia", "Materia".CreateGuid())).Item1
            ElseIf e.Name = "mnuFileSaveAll" Then
                ' Any non-negative return counts as success: 0 gives True, -1 gives False.
                lhResult = SaveAllDocuments() >= 0
            ElseIf e.Name = "mnuFilePrinterSetup" Then
                PrintDialog1.ShowDialog(Me)
            ElseIf e.Name = "mnuFileBackupDatabase" Then
                ' SQLite goes through ExportToSQLite, and types ordered at or after SQLClient in
                ' the enum go through the backup wizard. Any other type does nothing and leaves
                ' the result True. On failure the pending event message is displayed.
                Dim objConnection As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
                If objConnection.DatabaseType = enDBMSTypes.SQLite Then
                    lhResult = ExportToSQLite()
                ElseIf objConnection.DatabaseType >= enDBMSTypes.SQLClient Then
                    lhResult = BackupDBWizard()
                End If
                If Not lhResult Then
                    BaseApp.Current.EventMan.Display()
                End If
            ElseIf e.Name = "mnuFileRestoreDatabase" Then
                ' Restore picks its path the same way as backup but shows no message on failure.
                Dim objConnection As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
                If objConnection.DatabaseType = enDBMSTypes.SQLite Then
                    lhResult = ImportFromSQLite()
                ElseIf objConnection.DatabaseType >= enDBMSTypes.SQLClient Then
                    lhResult = RestoreDBWizard()
                End If
            ElseIf e.Name = "mnuFileExport" Then
                lhResult = ExportToSQLite()
                If Not lhResult Then
                    BaseApp.Current.EventMan.Display()
                End If
            ElseIf e.Name = "mnuFileImport" Then
                lhResult = ImportFromSQLite()
                If Not lhResult Then
                    BaseApp.Current.EventMan.Display()
                End If
            ElseIf e.Name = "mnuFileExit" Then
                BaseApp.Current.[Exit]()
            Else
                ' Names not handled above are marked as not managed, and the result stays True.
                e.Managed = False
            End If
        Catch ex As Exception
            ' Any exception gives False, sets Cancel and is logged instead of propagating.
            lhResult = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return lhResult
    End Function

#End Region

End Class
End Namespace
