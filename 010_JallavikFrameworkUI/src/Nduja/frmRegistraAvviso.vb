' Shows a licence notice window in one of four variants: demo, renewal, re-purchase and custom
' text. Each Shared Show method decides from the values of the absBaseSpicyGUI argument whether to
' show the window at all. It then creates one instance and stores a load lambda that fills texts
' and button states, and a closing lambda that turns the DialogResult into an
' enNdujaUserFeedbackAfterMessage. The Load handler applies LinkStore, LinkSite and Logo first and
' then runs the load lambda, so the lambda's texts win. The modal variants read the captured
' response after ShowDialog returns, then dispose the form and clear their Shared field.
Imports System.ComponentModel

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace Nduja
''' <summary>
''' Finestra che viene utilizzata per visualizzare l'avviso all'utente.
''' </summary>
Public Class frmRegistraAvviso
    Implements IAppWinStyle
    ''' <summary>
    ''' One Shared slot per modal variant, so each variant has at most one instance alive while its
    ''' dialog runs. Each Show method assigns it, shows it, disposes it and sets it back to Nothing.
    ''' ShowCustomMessageFormNotModal reads frmReNewMessageForm to close a renewal dialog that is
    ''' still open.
    ''' </summary>
    Private Shared frmDemoMessageForm As frmRegistraAvviso = Nothing
    Private Shared frmReNewMessageForm As frmRegistraAvviso = Nothing
    Private Shared frmReBuyMessageForm As frmRegistraAvviso = Nothing
    Private Shared frmCustomMessageForm As frmRegistraAvviso = Nothing

    ''' <summary>
    ''' Skips all runtime setup when BaseApp reports design mode. The window title gets the
    ''' application title appended after " - ".
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            Me.Text = Me.Text & " - " & BaseApp.Current.WindowsTitle
            ' labJunk is formatted only when its designer text contains the "{0}" placeholder, so
            ' a text without it is left unchanged instead of being passed through String.Format.
            If labJunk.Text.Contains("{0}") Then
                labJunk.Text = String.Format(labJunk.Text, BaseApp.Current.PublicName)
            End If
            ' Icon and application style are applied only when a theme manager exists. Without one
            ' the form keeps its designer icon and look.
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                Icon = BaseApp.Current.ThemeMan.ApplicationIcon(EasyRender.ApplicationUIElement.MainWindow)
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Demo notice. The working days from LeftDays(Lavorativi) decide whether to show it: at most
    ''' 31 days, or DisplaySeverity High or above. With 40 days and lower severity, nothing is shown
    ''' and the result is Nothing.
    ''' </summary>
    Public Shared Function ShowDemoMessageForm(cTasteNduja As absBaseSpicyGUI) As enNdujaUserFeedbackAfterMessage
        ' Starts as Exception, so the method returns Exception if the closing lambda never assigns
        ' a value.
        Dim udtResponse As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Exception
        Try
            Dim iLeftDay As Integer = cTasteNduja.LeftDays(enNdujaIntervalType.Lavorativi)
            If iLeftDay <= 31 OrElse cTasteNduja.DisplaySeverity >= enNdujaDisplaySeverity.High Then
                If frmDemoMessageForm Is Nothing Then
                    frmDemoMessageForm = New frmRegistraAvviso
                    ' Runs from the Load handler after priRefresh. It hooks the HTML label's
                    ' stylesheet, image and link events to the argument only when the argument
                    ' implements IBaseHtmlRenderEventSupport; otherwise the label keeps its own
                    ' handling.
                    frmDemoMessageForm.FormLoadDelegate = Sub(o, ea)
                                                              If TypeOf cTasteNduja Is IBaseHtmlRenderEventSupport Then
                                                                  Dim tmpRender As IBaseHtmlRenderEventSupport = CType(cTasteNduja, IBaseHtmlRenderEventSupport)
                                                                  AddHandler CType(o, frmRegistraAvviso).labMessage.StylesheetLoad, AddressOf tmpRender.OnStylesheetLoad
                                                                  AddHandler CType(o, frmRegistraAvviso).labMessage.ImageLoad, AddressOf tmpRender.OnImageLoad
                                                                  AddHandler CType(o, frmRegistraAvviso).labMessage.LinkClicked, AddressOf tmpRender.OnLinkClicked
                                                              End If
                                                              ' With 0 or fewer days left the Cancel button is
                                                              ' disabled, so the user cannot simply dismiss the
                                                              ' demo notice with it.
                                                              CType(o, frmRegistraAvviso).buCancel.Enabled = iLeftDay > 0
                                                              ' The current Cancel text is used as a format string
                                                              ' with the day count. If the designer text holds
                                                              ' "{0}" and 12 days remain, 12 appears in the button
                                                              ' caption.
                                                              CType(o, frmRegistraAvviso).buCancel.Text = String.Format(CType(o, frmRegistraAvviso).buCancel.Text, iLeftDay)
                                                              CType(o, frmRegistraAvviso).labMessage.Text = cTasteNduja.Resource("logo256")
                                                              CType(o, frmRegistraAvviso).labInfo3.Text = cTasteNduja.GetLicenseValue(Of String)(enNdujaValueType.Header, String.Empty)
                                                          End Sub
                    ' Assigns the captured udtResponse, which the method returns once ShowDialog
                    ' ends. While days remain, an OK result yields UterUseNotRegistered and any
                    ' other result yields Nothing. With no days left, every close yields
                    ' UterUseNotRegistered.
                    frmDemoMessageForm.FormClosingDelegate = Sub(o, ea)
                                                                 If iLeftDay > 0 Then
                                                                     Dim udtDialogResult As DialogResult = CType(CType(o, frmRegistraAvviso).DialogResult, DialogResult)
                                                                     udtResponse = If(udtDialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.UterUseNotRegistered, enNdujaUserFeedbackAfterMessage.Nothing)
                                                                 Else
                                                                     udtResponse = enNdujaUserFeedbackAfterMessage.UterUseNotRegistered
                                                                 End If
                                                             End Sub
                    ' Setting LinkStore puts the address on buBuy.Tag. priRefresh then makes buBuy
                    ' visible only if this constant is non-empty, and buBuy_Click opens it.
                    Dim lstrStore As String = BaseApp.Current.EventMan.Constants("Nduja.StoreLink")
                    frmDemoMessageForm.LinkStore = lstrStore
                    ' Each LinkSite slot keeps the full address in the link label's Tag and shows
                    ' only its host part, as computed by priCutAddress.
                    frmDemoMessageForm.LinkSite(1) = cTasteNduja.Resource("Link.1")
                    frmDemoMessageForm.LinkSite(2) = cTasteNduja.Resource("Link.2")
                    frmDemoMessageForm.LinkSite(3) = cTasteNduja.Resource("Link.3")
                    frmDemoMessageForm.LinkSite(4) = cTasteNduja.Resource("Link.4")
                    frmDemoMessageForm.Logo = cTasteNduja.Resource("logo32")
                End If
                ' ShowDialog blocks until the form closes, so the closing lambda has already set
                ' udtResponse when the next lines run.
                frmDemoMessageForm.ShowDialog()
                ' Disposing and clearing the Shared field means the next call builds a fresh form
                ' with new lambdas. This matters because the lambdas capture this call's day
                ' counts.
                frmDemoMessageForm.Dispose()
                frmDemoMessageForm = Nothing
            Else
                udtResponse = enNdujaUserFeedbackAfterMessage.Nothing
            End If
        Catch eInv As InvalidOperationException
            udtResponse = enNdujaUserFeedbackAfterMessage.InvalidOperation
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, eInv)
        Catch ex As Exception
            udtResponse = enNdujaUserFeedbackAfterMessage.Exception
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, ex)
        End Try
        Return udtResponse
    End Function
    ''' <summary>
    ''' Renewal notice. It is driven by calendar days from LeftDays(Solari) and, once those are
    ''' exhausted, by the days from LeftDays(SolariGrace).
    ''' </summary>
    Public Shared Function ShowReNewMessageForm(cTasteNduja As absBaseSpicyGUI) As enNdujaUserFeedbackAfterMessage
        Dim udtResponse As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Exception
        Try
            Dim iPowerReDemoDay As Integer = cTasteNduja.LeftDays(enNdujaIntervalType.Solari)

            'prendo il numero di giorni per il rinnovo ritardato .. valore di default 6 mesi
            Dim iPowerReNewDay As Integer = 180
            Dim bErr As Boolean = True

            ' The NoSnipCode value is compared with "SITE" later. It decides whether the
            ' reactivation button is offered during the grace period and whether its result
            ' counts.
            Dim sStrg As String = cTasteNduja.GetLicenseValue(Of String)(enNdujaValueType.NoSnipCode, String.Empty)
            ' Calendar days at 0 or below: the notice shows only while grace days remain, or when
            ' severity is High. With 0 calendar days and 0 grace days, bErr is False, so only High
            ' severity displays the grace-ended text.
            If iPowerReDemoDay <= 0 Then
                bErr = False
                iPowerReNewDay = cTasteNduja.LeftDays(enNdujaIntervalType.SolariGrace)
                If iPowerReNewDay > 0 Then
                    bErr = True
                End If
            Else
                ' Calendar days still positive: 61 or more suppresses the notice, and 1 to 60
                ' shows it. Example: 30 days gives bErr True, and 90 days shows only with High
                ' severity. In this branch iPowerReNewDay keeps its starting value of 180.
                If iPowerReDemoDay >= 61 Then
                    bErr = False
                Else
                    bErr = True
                End If
            End If
            If bErr OrElse cTasteNduja.DisplaySeverity >= enNdujaDisplaySeverity.High Then
                If frmReNewMessageForm Is Nothing Then
                    frmReNewMessageForm = New frmRegistraAvviso

                    frmReNewMessageForm.FormLoadDelegate = Sub(o, ea)
                                                               If TypeOf cTasteNduja Is IBaseHtmlRenderEventSupport Then
                                                                   Dim tmpRender As IBaseHtmlRenderEventSupport = CType(cTasteNduja, IBaseHtmlRenderEventSupport)
                                                                   AddHandler CType(o, frmRegistraAvviso).labMessage.StylesheetLoad, AddressOf tmpRender.OnStylesheetLoad
                                                                   AddHandler CType(o, frmRegistraAvviso).labMessage.ImageLoad, AddressOf tmpRender.OnImageLoad
                                                                   AddHandler CType(o, frmRegistraAvviso).labMessage.LinkClicked, AddressOf tmpRender.OnLinkClicked
                                                               End If
                                                               ' The message is chosen in three cases. Grace ended
                                                               ' shows GraceText with buy and reactivate buttons.
                                                               ' Grace running shows RenewOutText with the
                                                               ' remaining grace days. Calendar days remaining
                                                               ' shows RenewInText, with the reactivate button
                                                               ' hidden.
                                                               If iPowerReDemoDay <= 0 Then
                                                                   If iPowerReNewDay <= 0 Then
                                                                       'periodo di grazia terminato
                                                                       CType(o, frmRegistraAvviso).labMessage.Text = cTasteNduja.Resource("GraceText")
                                                                       CType(o, frmRegistraAvviso).buBuy.Text = BaseApp.GetString("Acquista nuova licenza sul sito")
                                                                       CType(o, frmRegistraAvviso).buOK.Text = BaseApp.GetString("Riattiva il prodotto con nuova licenza")
                                                                   Else
                                                                       'aggiornamento da rinnovare
                                                                       CType(o, frmRegistraAvviso).labMessage.Text = String.Format(cTasteNduja.Resource("RenewOutText"), iPowerReNewDay)
                                                                       CType(o, frmRegistraAvviso).buBuy.Text = BaseApp.GetString("Acquista rinnovo sul sito")
                                                                       ' During the grace period the OK button is offered
                                                                       ' only when NoSnipCode equals "SITE"; otherwise it
                                                                       ' is hidden.
                                                                       If sStrg = "SITE" Then
                                                                           CType(o, frmRegistraAvviso).buOK.Text = BaseApp.GetString("Riattiva il prodotto con nuova licenza")
                                                                       Else
                                                                           CType(o, frmRegistraAvviso).buOK.Visible = False
                                                                       End If
                                                                   End If
                                                               Else
                                                                   ' One day gets its own singular phrase. Otherwise
                                                                   ' the count is formatted into the plural phrase, so
                                                                   ' 5 days gives the "entro {0} giorni" text with 5
                                                                   ' filled in.
                                                                   If iPowerReDemoDay = 1 Then
                                                                       CType(o, frmRegistraAvviso).labMessage.Text = String.Format(cTasteNduja.Resource("RenewInText"), BaseApp.GetString("entro 1 giorno"))
                                                                       CType(o, frmRegistraAvviso).buBuy.Text = BaseApp.GetString("Acquista rinnovo sul sito")
                                                                       CType(o, frmRegistraAvviso).buOK.Visible = False
                                                                   Else
                                                                       CType(o, frmRegistraAvviso).labMessage.Text = String.Format(cTasteNduja.Resource("RenewInText"), BaseApp.GetStringFormat("entro {0} giorni", iPowerReDemoDay))
                                                                       CType(o, frmRegistraAvviso).buBuy.Text = BaseApp.GetString("Acquista rinnovo sul sito")
                                                                       CType(o, frmRegistraAvviso).buOK.Visible = False
                                                                   End If
                                                               End If
                                                               ' The Cancel caption is replaced outright here
                                                               ' rather than formatted with a day count as in the
                                                               ' demo variant.
                                                               CType(o, frmRegistraAvviso).buCancel.Text = BaseApp.GetString("Continua ad usare il software")
                                                               CType(o, frmRegistraAvviso).labInfo3.Text = cTasteNduja.GetLicenseValue(Of String)(enNdujaValueType.Header, String.Empty)
                                                           End Sub
                    frmReNewMessageForm.FormClosingDelegate = Sub(o, ea)
                                                                  ' OK is counted as UterUseNotRegistered only when
                                                                  ' grace days are 0 or below, or when calendar days
                                                                  ' are exhausted and NoSnipCode is "SITE". In every
                                                                  ' other case, including a forced Cancel from
                                                                  ' ShowCustomMessageFormNotModal, the result is
                                                                  ' Nothing.
                                                                  If iPowerReNewDay <= 0 OrElse (iPowerReDemoDay <= 0 AndAlso sStrg = "SITE") Then
                                                                      Dim udtDialogResult As DialogResult = CType(CType(o, frmRegistraAvviso).DialogResult, DialogResult)
                                                                      udtResponse = If(udtDialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.UterUseNotRegistered, enNdujaUserFeedbackAfterMessage.Nothing)
                                                                  Else
                                                                      udtResponse = enNdujaUserFeedbackAfterMessage.Nothing
                                                                  End If
                                                              End Sub
                    Dim lstrStore As String = BaseApp.Current.EventMan.Constants("Nduja.StoreLink")
                    frmReNewMessageForm.LinkStore = lstrStore
                    frmReNewMessageForm.LinkSite(1) = cTasteNduja.Resource("Link.1")
                    frmReNewMessageForm.LinkSite(2) = cTasteNduja.Resource("Link.2")
                    frmReNewMessageForm.LinkSite(3) = cTasteNduja.Resource("Link.3")
                    frmReNewMessageForm.LinkSite(4) = cTasteNduja.Resource("Link.4")
                    frmReNewMessageForm.Logo = cTasteNduja.Resource("logo32")
                End If
                frmReNewMessageForm.ShowDialog()
                frmReNewMessageForm.Dispose()
                frmReNewMessageForm = Nothing
            Else
                udtResponse = enNdujaUserFeedbackAfterMessage.Nothing
            End If
        Catch eInv As InvalidOperationException
            udtResponse = enNdujaUserFeedbackAfterMessage.InvalidOperation
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, eInv)
        Catch ex As Exception
            udtResponse = enNdujaUserFeedbackAfterMessage.Exception
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, ex)
        End Try
        Return udtResponse
    End Function
    ''' <summary>
    ''' Re-purchase notice. It is shown when calendar days from LeftDays(Solari) are 61 or fewer, or
    ''' when severity is High.
    ''' </summary>
    Public Shared Function ShowReBuyMessageForm(cTasteNduja As absBaseSpicyGUI) As enNdujaUserFeedbackAfterMessage
        Dim udtResponse As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Exception
        Try
            Dim iPowerReDemoDay As Integer = cTasteNduja.LeftDays(enNdujaIntervalType.Solari)

            'prendo il numero di giorni per il rinnovo ritardato .. valore di default 6 mesi
            Dim iLinceseMaxValue As Integer = cTasteNduja.GetLicenseValue(Of Integer)(enNdujaValueType.TapeTo, 180)

            If iPowerReDemoDay <= 61 OrElse cTasteNduja.DisplaySeverity >= enNdujaDisplaySeverity.High Then
                If frmReBuyMessageForm Is Nothing Then
                    frmReBuyMessageForm = New frmRegistraAvviso
                    frmReBuyMessageForm.FormLoadDelegate = Sub(o, ea)
                                                               If TypeOf cTasteNduja Is IBaseHtmlRenderEventSupport Then
                                                                   Dim tmpRender As IBaseHtmlRenderEventSupport = CType(cTasteNduja, IBaseHtmlRenderEventSupport)
                                                                   AddHandler CType(o, frmRegistraAvviso).labMessage.StylesheetLoad, AddressOf tmpRender.OnStylesheetLoad
                                                                   AddHandler CType(o, frmRegistraAvviso).labMessage.ImageLoad, AddressOf tmpRender.OnImageLoad
                                                                   AddHandler CType(o, frmRegistraAvviso).labMessage.LinkClicked, AddressOf tmpRender.OnLinkClicked
                                                               End If
                                                               ' Builds RebuyText from a day phrase and the TapeTo
                                                               ' value. With 3 days and the default, the arguments
                                                               ' are the "entro {0} giorni" phrase with 3 filled
                                                               ' in, and 180.
                                                               If iPowerReDemoDay = 1 Then
                                                                   CType(o, frmRegistraAvviso).labMessage.Text = String.Format(cTasteNduja.Resource("RebuyText"), BaseApp.GetString("entro 1 giorno"), iLinceseMaxValue)
                                                               Else
                                                                   CType(o, frmRegistraAvviso).labMessage.Text = String.Format(cTasteNduja.Resource("RebuyText"), BaseApp.GetStringFormat("entro {0} giorni", iPowerReDemoDay), iLinceseMaxValue)
                                                               End If
                                                               CType(o, frmRegistraAvviso).buBuy.Text = BaseApp.GetString("Acquista nuova licenza sul sito")
                                                               CType(o, frmRegistraAvviso).buOK.Text = BaseApp.GetString("Riattiva il prodotto con nuova licenza")
                                                               CType(o, frmRegistraAvviso).buCancel.Text = BaseApp.GetString("Continua ad usare il software")
                                                               ' Cancel is disabled once the calendar days reach 0,
                                                               ' which matches the closing lambda forcing
                                                               ' UterUseNotRegistered in that case.
                                                               CType(o, frmRegistraAvviso).buCancel.Enabled = iPowerReDemoDay > 0
                                                               CType(o, frmRegistraAvviso).labInfo3.Text = cTasteNduja.GetLicenseValue(Of String)(enNdujaValueType.Header, String.Empty)
                                                           End Sub
                    frmReBuyMessageForm.FormClosingDelegate = Sub(o, ea)
                                                                  ' Same mapping as the demo notice, but keyed on
                                                                  ' calendar days. With positive days the DialogResult
                                                                  ' decides; otherwise every close yields
                                                                  ' UterUseNotRegistered.
                                                                  If iPowerReDemoDay > 0 Then
                                                                      Dim udtDialogResult As DialogResult = CType(CType(o, frmRegistraAvviso).DialogResult, DialogResult)
                                                                      udtResponse = If(udtDialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.UterUseNotRegistered, enNdujaUserFeedbackAfterMessage.Nothing)
                                                                  Else
                                                                      udtResponse = enNdujaUserFeedbackAfterMessage.UterUseNotRegistered
                                                                  End If
                                                              End Sub
                    Dim lstrStore As String = BaseApp.Current.EventMan.Constants("Nduja.StoreLink")
                    frmReBuyMessageForm.LinkStore = lstrStore
                    frmReBuyMessageForm.LinkSite(1) = cTasteNduja.Resource("Link.1")
                    frmReBuyMessageForm.LinkSite(2) = cTasteNduja.Resource("Link.2")
                    frmReBuyMessageForm.LinkSite(3) = cTasteNduja.Resource("Link.3")
                    frmReBuyMessageForm.LinkSite(4) = cTasteNduja.Resource("Link.4")
                    frmReBuyMessageForm.Logo = cTasteNduja.Resource("logo32")
                End If
                frmReBuyMessageForm.ShowDialog()
                frmReBuyMessageForm.Dispose()
                frmReBuyMessageForm = Nothing
            Else
                udtResponse = enNdujaUserFeedbackAfterMessage.Nothing
            End If
        Catch eInv As InvalidOperationException
            udtResponse = enNdujaUserFeedbackAfterMessage.InvalidOperation
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, eInv)
        Catch ex As Exception
            udtResponse = enNdujaUserFeedbackAfterMessage.Exception
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, ex)
        End Try
        Return udtResponse
    End Function

    ''' <summary>
    ''' Modal notice with caller-supplied text in labInfo3. It is always shown, with no day or
    ''' severity check.
    ''' </summary>
    Public Shared Function ShowCustomMessageForm(cTasteNduja As absBaseSpicyGUI, sCustomInformationMessage As String) As enNdujaUserFeedbackAfterMessage
        Dim udtResponse As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Exception
        Try
            If frmCustomMessageForm Is Nothing Then
                frmCustomMessageForm = New frmRegistraAvviso
                frmCustomMessageForm.FormLoadDelegate = Sub(o, ea)
                                                            If TypeOf cTasteNduja Is IBaseHtmlRenderEventSupport Then
                                                                Dim tmpRender As IBaseHtmlRenderEventSupport = CType(cTasteNduja, IBaseHtmlRenderEventSupport)
                                                                AddHandler CType(o, frmRegistraAvviso).labMessage.StylesheetLoad, AddressOf tmpRender.OnStylesheetLoad
                                                                AddHandler CType(o, frmRegistraAvviso).labMessage.ImageLoad, AddressOf tmpRender.OnImageLoad
                                                                AddHandler CType(o, frmRegistraAvviso).labMessage.LinkClicked, AddressOf tmpRender.OnLinkClicked
                                                            End If
                                                            ' labMessage receives the "logo256" resource text,
                                                            ' as in the demo variant, while the caller's text
                                                            ' goes to the info label.
                                                            CType(o, frmRegistraAvviso).labInfo3.Text = sCustomInformationMessage
                                                            CType(o, frmRegistraAvviso).labMessage.Text = cTasteNduja.Resource("logo256")
                                                            CType(o, frmRegistraAvviso).buCancel.Text = BaseApp.GetString("Continua ad usare il software")
                                                        End Sub
                ' Unlike the other variants there is no day condition: OK maps to
                ' UterUseNotRegistered and any other result maps to Nothing.
                frmCustomMessageForm.FormClosingDelegate = Sub(o, ea)
                                                               Dim udtDialogResult As DialogResult = CType(CType(o, frmRegistraAvviso).DialogResult, DialogResult)
                                                               udtResponse = If(udtDialogResult = DialogResult.OK, enNdujaUserFeedbackAfterMessage.UterUseNotRegistered, enNdujaUserFeedbackAfterMessage.Nothing)
                                                           End Sub
                ' LinkStore is not assigned here, so buBuy is visible only if the new form's
                ' buBuy.Tag already holds a non-empty value when priRefresh runs.
                frmCustomMessageForm.LinkSite(1) = cTasteNduja.Resource("Link.1")
                frmCustomMessageForm.LinkSite(2) = cTasteNduja.Resource("Link.2")
                frmCustomMessageForm.LinkSite(3) = cTasteNduja.Resource("Link.3")
                frmCustomMessageForm.LinkSite(4) = cTasteNduja.Resource("Link.4")
                frmCustomMessageForm.Logo = cTasteNduja.Resource("logo32")
            End If
            frmCustomMessageForm.ShowDialog()
            frmCustomMessageForm.Dispose()
            frmCustomMessageForm = Nothing
        Catch eInv As InvalidOperationException
            udtResponse = enNdujaUserFeedbackAfterMessage.InvalidOperation
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, eInv)
        Catch ex As Exception
            udtResponse = enNdujaUserFeedbackAfterMessage.Exception
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, ex)
        End Try
        Return udtResponse
    End Function

    ''' <summary>
    ''' Non-modal notice that returns right after Show. The result is therefore Nothing unless setup
    ''' throws; no user choice is reported.
    ''' </summary>
    Public Shared Function ShowCustomMessageFormNotModal(cTasteNduja As absBaseSpicyGUI, sCustomInformationMessage As String) As enNdujaUserFeedbackAfterMessage
        Dim udtResponse As enNdujaUserFeedbackAfterMessage = enNdujaUserFeedbackAfterMessage.Nothing
        Try
            ' This local variable hides the Shared field of the same name. The window is never
            ' stored, so later calls cannot find or close it.
            Dim frmCustomMessageForm As New frmRegistraAvviso
            frmCustomMessageForm.FormLoadDelegate = Sub(o, ea)
                                                        If TypeOf cTasteNduja Is IBaseHtmlRenderEventSupport Then
                                                            Dim tmpRender As IBaseHtmlRenderEventSupport = CType(cTasteNduja, IBaseHtmlRenderEventSupport)
                                                            AddHandler CType(o, frmRegistraAvviso).labMessage.StylesheetLoad, AddressOf tmpRender.OnStylesheetLoad
                                                            AddHandler CType(o, frmRegistraAvviso).labMessage.ImageLoad, AddressOf tmpRender.OnImageLoad
                                                            AddHandler CType(o, frmRegistraAvviso).labMessage.LinkClicked, AddressOf tmpRender.OnLinkClicked
                                                        End If
                                                        CType(o, frmRegistraAvviso).labInfo3.Text = sCustomInformationMessage
                                                        CType(o, frmRegistraAvviso).labMessage.Text = cTasteNduja.Resource("logo256")
                                                        ' Only the OK button remains. Because
                                                        ' FormClosingDelegate is Nothing, the Load handler
                                                        ' wires OK and Cancel to Close, which is what makes
                                                        ' OK dismiss this window.
                                                        CType(o, frmRegistraAvviso).buCancel.Visible = False
                                                        CType(o, frmRegistraAvviso).buBuy.Visible = False
                                                        CType(o, frmRegistraAvviso).buOK.Text = "&OK"
                                                        ' TopMost keeps the notice above other windows,
                                                        ' since nothing blocks on it the way ShowDialog
                                                        ' does.
                                                        CType(o, frmRegistraAvviso).TopMost = True
                                                    End Sub
            ' Leaving this Nothing is required: the Load handler wires the buttons to Close only
            ' when no closing delegate is set.
            frmCustomMessageForm.FormClosingDelegate = Nothing
            frmCustomMessageForm.LinkSite(1) = cTasteNduja.Resource("Link.1")
            frmCustomMessageForm.LinkSite(2) = cTasteNduja.Resource("Link.2")
            frmCustomMessageForm.LinkSite(3) = cTasteNduja.Resource("Link.3")
            frmCustomMessageForm.LinkSite(4) = cTasteNduja.Resource("Link.4")
            frmCustomMessageForm.Logo = cTasteNduja.Resource("logo32")
            ' A renewal dialog that is still open is closed by setting its DialogResult to Cancel
            ' through ThreadSafeCalls. Setting DialogResult on a modal form closes it, and its
            ' closing lambda then records a Cancel outcome.
            If frmReNewMessageForm IsNot Nothing AndAlso frmReNewMessageForm.Visible Then
                BaseApp.Current.ThreadSafeCalls.SetProperty(frmReNewMessageForm, frmReNewMessageForm, "DialogResult", DialogResult.Cancel)
            End If
            frmCustomMessageForm.Show()
        Catch eInv As InvalidOperationException
            udtResponse = enNdujaUserFeedbackAfterMessage.InvalidOperation
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, eInv)
        Catch ex As Exception
            udtResponse = enNdujaUserFeedbackAfterMessage.Exception
            BaseApp.Current.GlobalLogger().Append(enGlobalLoggerSeverity.Error, ex)
        End Try
        Return udtResponse
    End Function

    ''' <summary>
    ''' Stored on buBuy.Tag rather than in a field. A Tag that is Nothing reads back as an empty
    ''' string, which priRefresh treats as "hide the buy button".
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property LinkStore() As String
        Get
            If buBuy.Tag IsNot Nothing Then
                Return buBuy.Tag.ToString
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            buBuy.Tag = value
        End Set
    End Property
    ''' <summary>
    ''' Default indexed property over the four link labels. Index 1 to 4 maps to labLink1 to
    ''' labLink4. Any other index reads as empty and is ignored on write.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Default Public Overridable Property LinkSite(ByVal iIndex As Integer) As String
        Get
            Select Case iIndex
                Case 1 : Return If(labLink1.Tag Is Nothing, String.Empty, labLink1.Tag.ToString)
                Case 2 : Return If(labLink2.Tag Is Nothing, String.Empty, labLink2.Tag.ToString)
                Case 3 : Return If(labLink3.Tag Is Nothing, String.Empty, labLink3.Tag.ToString)
                Case 4 : Return If(labLink4.Tag Is Nothing, String.Empty, labLink4.Tag.ToString)
                Case Else : Return String.Empty
            End Select
        End Get
        Set(ByVal value As String)
            ' The Tag keeps the full address that labLink_LinkClicked opens. The Text shows only
            ' the host part, so a value without two slashes produces an empty caption.
            Select Case iIndex
                Case 1
                    labLink1.Tag = value
                    labLink1.Text = priCutAddress(value)
                Case 2
                    labLink2.Tag = value
                    labLink2.Text = priCutAddress(value)
                Case 3
                    labLink3.Tag = value
                    labLink3.Text = priCutAddress(value)
                Case 4
                    labLink4.Tag = value
                    labLink4.Text = priCutAddress(value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Only a holder: the image reaches picIco when priRefresh runs on Load. It therefore has to be
    ''' set before the form is shown.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property Logo() As Image
        Get
            Return imaLogo
        End Get
        Set(value As Image)
            imaLogo = value
        End Set
    End Property
    Private imaLogo As Image = Nothing
    ''' <summary>
    ''' Public setter with a Protected getter: callers assign the lambda and only the form and
    ''' subclasses can read it. It is invoked at the end of the Load handler.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property FormLoadDelegate() As EventHandler
        Protected Get
            Return deleFormLoadDelegate
        End Get
        Set(value As EventHandler)
            deleFormLoadDelegate = value
        End Set
    End Property
    Private deleFormLoadDelegate As EventHandler = Nothing
    ''' <summary>
    ''' Like FormLoadDelegate. Whether it is Nothing also controls whether the Load handler wires OK
    ''' and Cancel to Close.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FormClosingDelegate() As EventHandler
        Protected Get
            Return deleFormClosingDelegate
        End Get
        Set(value As EventHandler)
            deleFormClosingDelegate = value
        End Set
    End Property
    Private deleFormClosingDelegate As EventHandler = Nothing

    ''' <summary>
    ''' Forwards the FormClosing event to the stored lambda. This is where the modal variants
    ''' capture DialogResult, before ShowDialog returns.
    ''' </summary>
    Private Sub frmRegistraAvviso_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If FormClosingDelegate IsNot Nothing Then
            Me.FormClosingDelegate.Invoke(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' Order matters. Button wiring depends on FormClosingDelegate, and priRefresh sets visibility
    ''' from the links before the load lambda runs, so lambda settings such as buBuy.Visible = False
    ''' take precedence.
    ''' </summary>
    Private Sub frmRegistraAvviso_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If FormClosingDelegate Is Nothing Then
            AddHandler buCancel.Click, AddressOf buGeneric_Click
            AddHandler buOK.Click, AddressOf buGeneric_Click
        End If
        priRefresh()
        If FormLoadDelegate IsNot Nothing Then FormLoadDelegate.Invoke(Me, e)
    End Sub

    Private Sub buBuy_Click(sender As Object, e As System.EventArgs) Handles buBuy.Click
        ' Opens the store address only when the Tag holds a non-empty value; an empty Tag does
        ' nothing.
        If buBuy.Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(buBuy.Tag) Then
            BaseApp.OpenURL(buBuy.Tag.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Attached only by the Load handler, and only when no closing delegate is set.
    ''' </summary>
    Private Sub buGeneric_Click(sender As Object, e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves all four link labels. The sender's Tag holds the full address set through
    ''' LinkSite, so the visible shortened text is never opened.
    ''' </summary>
    Private Sub labLink_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labLink4.LinkClicked, labLink3.LinkClicked, labLink2.LinkClicked, labLink1.LinkClicked
        If TypeOf sender Is Control Then
            With CType(sender, Control)
                If .Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(.Tag) Then
                    BaseApp.OpenURL(.Tag.ToString)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Applies LinkStore, LinkSite and Logo to the controls. Layout is suspended during the changes
    ''' and resumed in the Finally block, so an error is logged without leaving panels with layout
    ''' suspended.
    ''' </summary>
    Private Sub priRefresh()
        Try
            panTitolo.SuspendLayout()
            CType(picIco, ISupportInitialize).BeginInit()
            panMessage.SuspendLayout()
            panConsole.SuspendLayout()
            SuspendLayout()

            ' The major version is appended to the product name only when it is 2000 or more.
            ' Major 2000 gives PublicName followed by " 2000", while a major of 3 shows the name
            ' alone.
            If My.Application.Info.Version.Major >= 2000 Then
                labNomeProdotto.Text = BaseApp.Current.PublicName & " " & My.Application.Info.Version.Major
            Else
                labNomeProdotto.Text = BaseApp.Current.PublicName
            End If
            labInfo2.Text = BaseApp.Current.WindowsTitle
            ' Each button or link is visible only when its address is non-empty. A slot never
            ' assigned stays hidden.
            buBuy.Visible = Not String.IsNullOrEmpty(LinkStore)
            labLink1.Visible = Not String.IsNullOrEmpty(LinkSite(1))
            labLink2.Visible = Not String.IsNullOrEmpty(LinkSite(2))
            labLink3.Visible = Not String.IsNullOrEmpty(LinkSite(3))
            labLink4.Visible = Not String.IsNullOrEmpty(LinkSite(4))

            picIco.Image = Logo
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
        Finally
            panTitolo.ResumeLayout(False)
            CType(picIco, ISupportInitialize).EndInit()
            panMessage.ResumeLayout(False)
            panMessage.PerformLayout()
            panConsole.ResumeLayout(False)
            panConsole.PerformLayout()
            ResumeLayout(False)
        End Try
    End Sub
    Private Function priCutAddress(sLink As String) As String
        Dim sPublicLink As String = String.Empty
        Dim iCount As Integer = 0
        For Each [cChar] As Char In sLink
            If [cChar] = "/" Then iCount += 1
            ' The count reaches 2 on the second slash. From then on every non-slash character is
            ' appended until the third slash raises the count to 3 and ends the loop.
            If iCount = 2 Then
                If [cChar] <> "/" Then
                    sPublicLink &= [cChar]
                End If
            ElseIf iCount = 3 Then
                Exit For
            End If
        Next
        Return sPublicLink
    End Function

#Region " IAppWinStyle "
    ''' <summary>
    ''' Returns the title panel as the only control the application style treats as the title area.
    ''' </summary>
    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return {panTitolo}
        End Get
    End Property
#End Region

End Class
End Namespace
