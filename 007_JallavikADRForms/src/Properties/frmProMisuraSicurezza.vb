' Edits a single MisuraSicurezza entity held in Current, either by creating a new one with a fresh
' GUID added to Context or by finding an existing one by the GUID in Parameters. After a new item
' or a sync, it fills the status button and the company and consultant grids; an external sync
' loads the localization combo. Commands from the status button reach OnExecuteChangingStatus
' through the ExecuteUICommand handler, which locks the binder for states BLO, TER and a confirmed
' DEL. proBindControls attaches field validation to the binder for the description, the company
' GUID and the ordering of the dates.
Option Explicit On

Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.ADR.Forms.Helpers
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Core.Log

Namespace Properties
    <CALVIVANWindow("MisuraSicurezza.pro", False)>
    <CALVIVANWindowDescription("MisuraSicurezza.pro", "  Tutti;Eventi", "Misura di sicurezza", 93)>
    Public Class frmProMisuraSicurezza

        ''' <summary>
        ''' Status button from proGetStatusButton; when it is Nothing the status bar is hidden and
        ''' no command is ever routed to the status logic.
        ''' </summary>
        Private buStatus As ToolStripItem
        ''' <summary>
        ''' These three fallback painters are created only when the native cue banner cannot be set
        ''' on the matching date control, so each may stay Nothing.
        ''' </summary>
        Private cusdtInizio As Framework.UI.ucCustomPaintTextBox
        Private cusdtFine As Framework.UI.ucCustomPaintTextBox
        Private cusdtControllo As Framework.UI.ucCustomPaintTextBox

#Region "Comandi sullo stato"
        ''' <summary>
        ''' Avviene quando l'utente richiede di cambiare lo stato della versione
        ''' </summary>
        ''' <param name="sender">Sender</param>
        ''' <param name="e">Evento</param>
        ''' <returns>True se l'utente e` in grado di cambiare lo stato della versione corrente, False altrimenti</returns>
        Protected Overridable Function OnExecuteChangingStatus(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean
            ' Starts True so that any command other than DEL is accepted unless an exception
            ' occurs.
            Dim lres As Boolean = True

            Try
                ' A null value becomes an empty string, and the text is trimmed and upper-cased,
                ' so " del " matches DEL and an empty value falls into Case Else.
                Dim lstrCommand As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant

                Select Case lstrCommand
                    Case "BLO", "TER"
                        Me.Binder.EnableControls = False
                    Case "DEL"
                        ' For DEL the event manager first generates the delete message for this
                        ' record; only if that succeeds and the user answers yes is the change
                        ' accepted and editing locked, so a "no" answer cancels the command.
                        lres = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode, Current.DSComplete)

                        If lres Then
                            lres = (BaseApp.Current.EventMan.Display = enMsgBoxResult.yes)

                            If lres Then
                                Me.Binder.EnableControls = False
                            End If
                        End If
                    Case Else
                        ' Any other status, such as moving back from BLO, makes the controls
                        ' editable again.
                        Me.Binder.EnableControls = True
                End Select
            Catch ex As Exception
                ' On failure the error is raised through the event manager and shown, and the
                ' status change is refused.
                lres = False
                BaseApp.Current.EventMan.Generate(ex)
                BaseApp.Current.EventMan.Display()
            Finally
                ' Cancel always mirrors the result, including after an exception, so the caller
                ' sees a refused change as cancelled.
                e.Cancel = Not lres
            End Try

            Return lres
        End Function

        ''' <summary>
        ''' Avviene quando l'utente richiede di eseguire un comando
        ''' </summary>
        ''' <param name="sender">Sender</param>
        ''' <param name="e">Evento</param>
        Private Sub frmProMisuraSicurezza_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
            ' Commands already handled elsewhere are ignored.
            If Not e.Managed Then
                Dim lres As Boolean = True
                Dim lblnDisplayError As Boolean = False

                ' The command is claimed first and released again below when it is not the status
                ' button, so other handlers can still process it.
                e.Managed = True

                If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
                    lres = OnExecuteChangingStatus(sender, e)
                Else
                    e.Managed = False
                End If

                ' For commands that are not the status button lres stays True, so Cancel ends up
                ' False.
                If Not lres Then
                    e.Cancel = True

                    If lblnDisplayError Then
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    e.Cancel = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Avviene quando viene chiuso il form
        ''' </summary>
        ''' <param name="sender">Sender</param>
        ''' <param name="e">Evento</param>
        Private Sub frmProMisuraSicurezza_FormClosed_Commands(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
            ' Detaches both handlers, including this one, so they do not stay attached after the
            ' form closes.
            RemoveHandler Me.ExecuteUICommand, AddressOf frmProMisuraSicurezza_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProMisuraSicurezza_FormClosed_Commands
        End Sub

        ''' <summary>
        ''' Inizializzazione dei comandi
        ''' </summary>
        Private Sub InitializeCommands()
            Try
                ' These registrations are paired with the removals in the FormClosed handler and
                ' in the Catch block below.
                AddHandler Me.ExecuteUICommand, AddressOf frmProMisuraSicurezza_ExecuteUICommand
                AddHandler Me.FormClosed, AddressOf frmProMisuraSicurezza_FormClosed_Commands

                ' The toolbar image size follows the preferred size set by the theme for common
                ' tool strips.
                barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Framework.UI.EasyRender.ApplicationUIElement.ToolStripCommon))

                buStatus = proGetStatusButton("StatoMisuraSicurezza")

                ' Without a status button the bar would be empty, so it is hidden instead.
                If (buStatus IsNot Nothing) Then
                    barStatus.Items.Add(buStatus)
                Else
                    barStatus.Visible = False
                End If
            Catch ex As Exception
                ' On failure both registrations are undone so the form is not left half-wired; the
                ' exception is only logged.
                RemoveHandler Me.ExecuteUICommand, AddressOf frmProMisuraSicurezza_ExecuteUICommand
                RemoveHandler Me.FormClosed, AddressOf frmProMisuraSicurezza_FormClosed_Commands
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Al caricamento di un nuovo elemento
        ''' </summary>
        Protected Overrides Function OnNewItem() As Boolean
            ' The parent GUID from the opening parameters becomes the company; without it the
            ' company is not set here, and the GUIDP_AZIENDA validation rejects an empty GUID.
            Dim lngGuid As Guid = Guid.Empty

            Current = New MisuraSicurezza
            Current.GUID = Guid.NewGuid

            If Parameters.Parameters.TryGetValue(enDefaultParameters.ParentGUID.ToString, lngGuid) Then
                Current.GUIDP_Azienda = lngGuid
            End If

            ' The new entity is added to Context so that later grid syncs and saves work on it;
            ' the function always reports success.
            Context.MisuraSicurezza.Add(Current)
            Parameters.Description = BaseApp.GetString("Nuova misura di sicurezza")

            Return True
        End Function

        ''' <summary>
        ''' Al reperimento della versione corrente
        ''' </summary>
        Protected Overrides Function OnSync() As Boolean
            Dim lblnOK As Boolean = False

            ' Returns False when no entity with Parameters.ObjectGUID exists, and the description
            ' is then left unchanged.
            Current = Context.MisuraSicurezza.Find(Parameters.ObjectGUID)

            If Current IsNot Nothing Then
                Parameters.Description = BaseApp.GetString("Modifica misura di sicurezza")

                lblnOK = True
            End If

            Return lblnOK
        End Function

        ''' <summary>
        ''' Carica la lista delle localizzazioni
        ''' </summary>
        Private Sub priViewLocalizzazione()
            Try
                ' Only enabled rows, ordered by OrderEU, are shown; every option is assigned
                ' before Init, and any failure is only logged so the form still opens.
                comLocalizzazione.Filter = " flEnabled = True "
                comLocalizzazione.Sort = " OrderEU ASC "
                comLocalizzazione.Compatibility = "BaseApp"
                comLocalizzazione.ShowDSExtendedValue = True
                comLocalizzazione.Init()
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Carica la lista delle aziende
        ''' </summary>
        Private Sub priViewAziende()
            Try
                ' The grid shows radio and icon columns in place of the check column.
                grdAziende.ColumnCheckVisible = False
                grdAziende.ColumnRadioVisible = True
                grdAziende.ColumnIconVisible = True

                ' If Init or Sync against Context fails, the grid is disabled instead of raising
                ' an error.
                If grdAziende.Init() Then
                    If Not grdAziende.Sync(Context) Then
                        grdAziende.Enabled = False
                    End If
                Else
                    grdAziende.Enabled = False
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Carica la lista dei consulenti
        ''' </summary>
        Private Sub priViewConsulenti()
            Try
                grdConsulenti.ColumnCheckVisible = False
                grdConsulenti.ColumnRadioVisible = True
                grdConsulenti.ColumnIconVisible = True

                ' Same pattern as the company grid: a failed Init or Sync disables the grid, and
                ' exceptions are only logged.
                If grdConsulenti.Init() Then
                    If Not grdConsulenti.Sync(Context) Then
                        grdConsulenti.Enabled = False
                    End If
                Else
                    grdConsulenti.Enabled = False
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Avviene quando viene sincronizzato quello che e` esterno al form.
        ''' Valorizza al contesto corrente le proprietà default esterne
        ''' al frmPro.
        ''' </summary>
        Private Sub frmProMisuraSicurezza_eSyncExternal(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.eSyncExternal
            ' Only the localization combo is loaded here; the grids are filled after a new item or
            ' a sync.
            priViewLocalizzazione()
        End Sub


        ''' <summary>
        ''' Al termine dell'inserimento di un nuovo oggetto
        ''' </summary>
        ''' <param name="sender">Proprietaria dell'evento</param>
        ''' <param name="e">Argomenti dell'evento</param>
        Private Sub frmProMisuraSicurezza_eAfterNewItem(sender As Object, e As Framework.CancelEventArgs(Of MisuraSicurezza)) Handles Me.eAfterNewItem
            ' The eBeforeUpdate hook is attached only on the new-item path, not after a sync of an
            ' existing record.
            AddHandler Me.eBeforeUpdate, AddressOf frmProMisuraSicurezza_eBeforeUpdate

            proViewStatus(buStatus)
            priViewAziende()
            priViewConsulenti()
        End Sub

        ''' <summary>
        ''' Al termine dell'aggiornamento
        ''' </summary>
        ''' <param name="sender">Proprietaria dell'evento</param>
        ''' <param name="e">Argomenti dell'evento</param>
        Private Sub frmProMisuraSicurezza_eAfterSync(sender As Object, e As Framework.CancelEventArgs(Of MisuraSicurezza)) Handles Me.eAfterSync
            ' Same refresh as after a new item, but without attaching the eBeforeUpdate hook.
            proViewStatus(buStatus)
            priViewAziende()
            priViewConsulenti()
        End Sub

        ''' <summary>
        ''' Prima dell'aggiornamento
        ''' </summary>
        ''' <param name="sender">Proprietaria dell'evento</param>
        ''' <param name="e">Argomenti dell'evento</param>
        Private Sub frmProMisuraSicurezza_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs)
            If Current IsNot Nothing Then
                ' Parameters are rebuilt from the previous ones plus the current GUID, so after
                ' the update they refer to the record just created.
                Parameters = New OpenProFormEventArgs(Parameters, Current.GUID)
            End If
        End Sub

        ''' <summary>
        ''' Valida il valore di un campo
        ''' </summary>
        ''' <param name="sender">Proprietaria dell'evento</param>
        ''' <param name="e">Argomenti dell'evento</param>
        Private Sub binder_eValidateFieldValue(sender As Object, e As Framework.UI.Data.FieldValueCancelEventArgs)
            ' Field names are compared upper-cased, so "dtInizio" and "DTINIZIO" match the same
            ' case.
            Select Case e.Field.ToUpperInvariant
                Case "DS"
                    ' A null value or one made only of whitespace is rejected as missing.
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim()), "MisuraSicurezza", e.Field, enFieldErrorType.NullValue)
                Case "GUIDP_AZIENDA"
                    ' A missing company or Guid.Empty is rejected.
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, "MisuraSicurezza", e.Field, enFieldErrorType.NullValue)
                Case "DTINIZIO"
                    If e.Value IsNot Nothing AndAlso Current.dtFine.HasValue Then
                        ' Checked only when both dates are present; a start date of 10 March with
                        ' an end date of 5 March fails, while equal dates pass.
                        e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Current.dtFine, "MisuraSicurezza", e.Field, enFieldErrorType.NullValue)
                    End If
                Case "DTFINE"
                    If e.Value IsNot Nothing Then
                        ' The end date is compared with the control date, not with the start date;
                        ' an end date later than the control date fails.
                        If Current.dtControllo.HasValue Then
                            e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Current.dtControllo, "MisuraSicurezza", e.Field, enFieldErrorType.NullValue)
                        End If
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Attacca i controlli al sistema produttore
        ''' </summary>
        Protected Overrides Sub proBindControls()
            ' The base class binds first, so Binder is available for the checks below.
            MyBase.proBindControls()

            If Binder IsNot Nothing Then
                AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue

                ' Records in state TER, BLO or DEL open read-only, the same states
                ' OnExecuteChangingStatus locks.
                If Current.Stato = "TER" OrElse Current.Stato = "BLO" OrElse Current.Stato = "DEL" Then
                    Binder.EnableControls = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Inizializza i controlli
        ''' </summary>
        Protected Overrides Sub proInitControls()
            MyBase.proInitControls()

            ' Skipped in design mode, where localized strings and icon libraries are not set up.
            If Not BaseApp.DesignMode Then
                ' The mask puts the localized label in parentheses, for example "(Data proposta)".
                Dim lstrMask As String = "({0})"
                Dim lstrText As String

                'Inizializza il testo della data di proposta
                lstrText = String.Format(lstrMask, BaseApp.GetString("Data proposta"))

                ' The native cue banner is tried first; only when it fails is a custom-paint text
                ' box attached with the same text as its shadow text.
                If Not Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(comDtInizio, lstrText) Then
                    cusdtInizio = New Framework.UI.ucCustomPaintTextBox(comDtInizio)
                    cusdtInizio.ShadowText = lstrText
                    cusdtInizio.GetDateTimeValueFromDefaultProperty = False
                End If

                'Inizializza il testo della data di attuazione
                lstrText = String.Format(lstrMask, BaseApp.GetString("Data attuazione"))

                If Not Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(comDtFine, lstrText) Then
                    cusdtFine = New Framework.UI.ucCustomPaintTextBox(comDtFine)
                    cusdtFine.ShadowText = lstrText
                    cusdtFine.GetDateTimeValueFromDefaultProperty = False
                End If

                'Inizializza il testo della data di controllo
                lstrText = String.Format(lstrMask, BaseApp.GetString("Data controllo"))

                If Not Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(comDtControllo, lstrText) Then
                    cusdtControllo = New Framework.UI.ucCustomPaintTextBox(comDtControllo)
                    cusdtControllo.ShadowText = lstrText
                    cusdtControllo.GetDateTimeValueFromDefaultProperty = False
                End If

                ' The title panel takes its icon from the 32x32 library at the entity's base icon
                ' index.
                panTitolo.PanelIconImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size32x32)
                panTitolo.PanelIconIndex = MisuraSicurezza.BASE_ICONINDEX
            End If
        End Sub

    End Class
End Namespace
