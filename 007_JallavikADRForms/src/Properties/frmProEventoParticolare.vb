' Edit form for a single special-event record. OnNewItem creates a record and adds it to the
' shared Context, while OnSync loads an existing one by GUID. The eAfterNewItem and eAfterSync
' handlers then fill the event-type combo and the company and consultant grids from that same
' Context. proBindControls adds field validation and locks the controls when the record's state is
' closed. A status toolbar button, wired in InitializeCommands, changes that lock at run time, and
' its handlers are removed again when the form closes.
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Events
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.App
Imports Jallavik.Framework.UI.Managers
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.Framework.App
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Linq.Queryable
Imports Jallavik.Framework.UI.Dialogs
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Dragging
Imports System.Data.Entity

Namespace Properties

    <CALVIVANWindowAttribute("EventoParticolare.pro", False)>
    <CALVIVANWindowDescription("EventoParticolare.pro", "  Tutti;Eventi", "Evento particolare", 88)>
    Partial Public Class frmProEventoParticolare

#Region " Win Properties implementation "

        ''' <summary>
        ''' Registers the command and close handlers, then puts the status button on the status bar,
        ''' or hides the bar when no button is returned.
        ''' </summary>
        Private Sub InitializeCommands()
            Try

                AddHandler Me.ExecuteUICommand, AddressOf Me.frmProEventoParticolare_ExecuteUICommand

                AddHandler Me.FormClosed, AddressOf Me.frmProEventoParticolare_FormClosed_Commands

                ' visualizzazione della toolbar
                barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.ToolStripCommon))
                ' proGetStatusButton can return Nothing, for example when no status list exists;
                ' every later use of buStatus checks for that.
                Me.buStatus = proGetStatusButton("StatoEventoParticolare")
                If Not Me.buStatus Is Nothing Then
                    barStatus.Items.Add(Me.buStatus)
                Else
                    barStatus.Visible = False
                End If

            Catch ex As System.Exception
                ' If setup fails, both handlers are removed so the form does not react to status
                ' commands it never finished wiring; the exception is only logged.
                RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmProEventoParticolare_ExecuteUICommand
                RemoveHandler Me.FormClosed, AddressOf Me.frmProEventoParticolare_FormClosed_Commands
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#Region " Proprieta dell'oggetto"

        ''' <summary>
        ''' Status button shared by InitializeCommands, the command handler and the proViewStatus
        ''' calls after new or sync; Nothing when no button could be built.
        ''' </summary>
        Private buStatus As System.Windows.Forms.ToolStripItem

#End Region

#Region " Handlers intercettazione pulsanti Toolbar e Menù"

        ''' <summary>
        ''' Claims only commands raised by the status button. Any other command has Managed reset to
        ''' False, so another handler can take it, and Cancel is left False.
        ''' </summary>
        Private Sub frmProEventoParticolare_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            ' Recupero il nome del pulsante di toolbar in base al nome neutrale
            Dim mbErrore As Boolean = True, mbDisplayError As Boolean = False

            ' An already managed command is skipped entirely, so its Cancel flag is left as it
            ' was.
            If Not e.Managed Then

                e.Managed = True
                If Me.buStatus IsNot Nothing AndAlso e.Name = Me.buStatus.Name Then
                    mbErrore = Me.OnExecuteChangingStatus(sender, e)
                Else
                    e.Managed = False
                End If

                ' Gestione dell'errore, se presente
                If Not mbErrore Then

                    ' A failed or refused status change cancels the command, so the button does
                    ' not keep the new value.
                    e.Cancel = True
                    If mbDisplayError Then
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    e.Cancel = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Maps the chosen status code to the lock state of the bound controls and returns False to
        ''' refuse the change. The comparison trims and upper-cases the value first, and a Nothing
        ''' value becomes an empty string that falls to Case Else. For example, " del " becomes
        ''' "DEL".
        ''' </summary>
        Protected Overridable Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
            Dim mbResult As Boolean = True

            Try

                ' Impostazione del nuovo stato, se consentito
                Select Case If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant

                    ' Blocked and terminated states make the record read-only.
                    Case "BLO", "TER"
                        Me.Binder.EnableControls = False

                    Case "DEL"
                        ' Deleting needs confirmation. The delete message is generated with the
                        ' record's complete description, and only a Yes answer accepts the change
                        ' and locks the controls. Any other answer returns False, so the status
                        ' change is cancelled.
                        mbResult = BaseApp.Current.EventMan.Generate(Me.Current.DeleteErrorCode, New String() {Me.Current.DSComplete})
                        If mbResult Then
                            mbResult = BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes
                            If mbResult Then
                                Me.Binder.EnableControls = False
                            End If
                        End If

                    ' Every other code, including an empty value, unlocks the controls.
                    Case Else
                        Me.Binder.EnableControls = True

                End Select

            Catch ex As Exception
                ' An exception refuses the change and is shown to the user, not only logged.
                mbResult = False
                BaseApp.Current.EventMan.Generate(ex)
                BaseApp.Current.EventMan.Display()

            Finally

                ' Runs on every path, including the exception path, so Cancel always agrees with
                ' the returned result.
                e.Cancel = Not mbResult

            End Try

            Return mbResult

        End Function

        ''' <summary>
        ''' Detaches both handlers, itself included, so the closed form stops receiving commands.
        ''' </summary>
        Private Sub frmProEventoParticolare_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
            RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmProEventoParticolare_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf Me.frmProEventoParticolare_FormClosed_Commands
        End Sub

#End Region

#Region " IPro(Of Projecy) implementation"

        ''' <summary>
        ''' Builds a new record with a fresh GUID, links it to the parent company when the opening
        ''' parameters carry one, and registers it in the Context so it is saved with the other
        ''' changes.
        ''' </summary>
        Protected Overrides Function OnNewItem() As Boolean

            Dim miGuidAzienda As Guid = Guid.Empty

            Me.Current = New EventoParticolare
            With Me.Current

                .GUID = Guid.NewGuid

            End With

            With Me.Parameters.Parameters
                ' When no GUIDParent parameter is present, GUIDP_Azienda stays unset and the
                ' required-field check on it will flag it.
                If .TryGetValue(enDefaultParameters.GUIDParent.ToString, miGuidAzienda) Then
                    Me.Current.GUIDP_Azienda = miGuidAzienda
                End If
            End With

            Me.Context.EventoParticolare.Add(Me.Current)
            Me.Parameters.Description = BaseApp.GetString("Nuovo evento particolare")

            Return True

        End Function

        ''' <summary>
        ''' Returns False when Find locates no record for Parameters.ObjectGUID; Current is then
        ''' Nothing.
        ''' </summary>
        Protected Overrides Function OnSync() As Boolean
            Dim mbReturnValue As Boolean = False

            Me.Current = Me.Context.EventoParticolare.Find(Me.Parameters.ObjectGUID)
            If Not Me.Current Is Nothing Then

                Me.Parameters.Description = BaseApp.GetString("Modifica evento particolare")
                mbReturnValue = True

            End If

            Return mbReturnValue

        End Function

        ' Carico i tipi di evento
        Private bsTipoEvento As BindingSource
        ''' <summary>
        ''' New records use the application's localisation, while a synced record passes its own
        ''' Localizzazione instead.
        ''' </summary>
        Private Sub priViewTipoEventoParticolare()
            priViewTipoEventoParticolare(BaseApp.Localisation)
        End Sub
        ''' <summary>
        ''' Loads the event types for one language into the Context and binds the combo to them.
        ''' </summary>
        Private Sub priViewTipoEventoParticolare(ByVal sLocalizzazione As String)

            Try

                Dim mqTipoEvento As System.Linq.IQueryable(Of TipoEventoParticolare) = Nothing
                If String.IsNullOrEmpty(sLocalizzazione) Then
                    ' Normalises the language code. An empty code becomes "IT", and any code other
                    ' than IT or EN falls back to "EN". For example, "de" becomes "DE" and then
                    ' "EN".
                    sLocalizzazione = "IT"
                Else
                    sLocalizzazione = sLocalizzazione.ToUpperInvariant
                End If
                If sLocalizzazione <> "IT" AndAlso sLocalizzazione <> "EN" Then
                    sLocalizzazione = "EN"
                End If

                If Me.IsNew Then
                    ' A new record sees only enabled types, meaning Stato is Nothing or "ABI", in
                    ' the chosen language.
                    mqTipoEvento = From tipoevento In Me.Context.TipoEventoParticolare
                                Where (tipoevento.Stato Is Nothing OrElse tipoevento.Stato = "ABI") AndAlso tipoevento.Localizzazione = sLocalizzazione
                                Order By tipoevento.ID
                                Select tipoevento
                Else
                    ' AndAlso binds tighter than Or, so the record's current type is also loaded
                    ' even if it is disabled or in another language. This lets the combo still
                    ' show it.
                    mqTipoEvento = From tipoevento In Me.Context.TipoEventoParticolare
                                Where (tipoevento.Stato Is Nothing OrElse tipoevento.Stato = "ABI") AndAlso tipoevento.Localizzazione = sLocalizzazione Or tipoevento.GUID = Me.Current.GUID_TipoEventoParticolare
                                Order By tipoevento.ID
                                Select tipoevento
                End If

                ' Inizializzo il binding
                If bsTipoEvento Is Nothing Then
                    ' The display and value members are set only on the first call; later calls
                    ' only reload data.
                    bsTipoEvento = New BindingSource()

                    comGUID_TipoEventoParticolare.DisplayMember = "DS"
                    comGUID_TipoEventoParticolare.DisplayIconMember = String.Empty
                    comGUID_TipoEventoParticolare.ValueMember = "GUID"

                End If

                ' Caricamento dati nel local storage del DbContext
                Call mqTipoEvento.Load()

                ' Local holds every event type the Context tracks, not only this query's rows.
                ' Types loaded by an earlier call therefore stay in the list.
                bsTipoEvento.DataSource = Me.Context.TipoEventoParticolare.Local

                ' The combo is bound once; later reloads reach it through the same BindingSource.
                If comGUID_TipoEventoParticolare.DataSource Is Nothing Then
                    comGUID_TipoEventoParticolare.DataSource = bsTipoEvento
                End If

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        ' Carico le possibili localizzazioni
        Private Sub priViewLocalizzazione()
            Try

                ' Filter and sort settings must be in place before Init, which loads the list.
                Me.comLocalizzazione.Filter = " flEnabled = True "
                Me.comLocalizzazione.Sort = " OrderEU ASC "

                Me.comLocalizzazione.Compatibility = "BaseApp"
                Me.comLocalizzazione.ShowDSExtendedValue = True
                Me.comLocalizzazione.Init()

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            End Try
        End Sub

        ' Carico le aziende
        Private Sub priViewAziende()
            Try

                ' Shows a single-choice radio column with icons. The grid is disabled if either
                ' Init or Sync against the shared Context fails.
                Me.grdAziende.ColumnCheckVisible = False
                Me.grdAziende.ColumnRadioVisible = True
                Me.grdAziende.ColumnIconVisible = True
                If Me.grdAziende.Init Then
                    If Not Me.grdAziende.Sync(Me.Context) Then
                        Me.grdAziende.Enabled = False
                    End If
                Else
                    Me.grdAziende.Enabled = False
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ' Carico i consulenti
        Private Sub priViewConsulenti()
            Try

                ' Same setup as the company grid: one radio selection, and disabled when Init or
                ' Sync fails.
                Me.grdConsulenti.ColumnCheckVisible = False
                Me.grdConsulenti.ColumnRadioVisible = True
                Me.grdConsulenti.ColumnIconVisible = True
                If Me.grdConsulenti.Init Then
                    If Not Me.grdConsulenti.Sync(Me.Context) Then
                        Me.grdConsulenti.Enabled = False
                    End If
                Else
                    Me.grdConsulenti.Enabled = False
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ' Gestione eventi componente standard
        Private Sub frmProEventoParticolare_eSyncExternal(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eSyncExternal
            ' The localisation list is loaded on this event, apart from the new and sync paths.
            Me.priViewLocalizzazione()
        End Sub

        Private Sub frmProEventoParticolare_eAfterNewItem(ByVal sender As System.Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of EventoParticolare)) Handles Me.eAfterNewItem
            ' Added only on the new-item path, so only a record created here rebuilds its
            ' Parameters before an update.
            AddHandler Me.eBeforeUpdate, AddressOf Me.frmProEventoParticolare_eBeforeUpdate

            proViewStatus(Me.buStatus)
            Me.priViewTipoEventoParticolare()
            Me.priViewAziende()
            Me.priViewConsulenti()

        End Sub

        Private Sub frmProEventoParticolare_eAfterSync(ByVal sender As System.Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of EventoParticolare)) Handles Me.eAfterSync
            proViewStatus(Me.buStatus)
            ' Uses the record's own language, so the event types match the stored data.
            Me.priViewTipoEventoParticolare(Me.Current.Localizzazione)
            Me.priViewAziende()
            Me.priViewConsulenti()
        End Sub

        Private Sub frmProEventoParticolare_eBeforeUpdate(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
            If Not Me.Current Is Nothing Then
                ' Rebuilds Parameters from the previous ones together with the record's GUID.
                Me.Parameters = New OpenProFormEventArgs(Me.Parameters, Me.Current.GUID)
            End If
        End Sub


#End Region

#Region " IPro binding"
        ' Gestione eventi specifici, contestuali al form
        Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)

            ' Field names are compared upper-cased, so the casing of binder field names does not
            ' matter.
            Select Case e.Field.ToUpperInvariant

                Case "LUOGO", "DTINIZIO"
                    ' A null or whitespace-only place or start date is reported as a missing
                    ' value.
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "EventoParticolare", e.Field, enFieldErrorType.NullValue)
                Case "GUIDP_AZIENDA", "GUID_TIPOEVENTOPARTICOLARE"
                    ' For the two foreign keys, Guid.Empty counts as missing, just like Nothing.
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, "EventoParticolare", e.Field, enFieldErrorType.NullValue)

            End Select
        End Sub

        Protected Overrides Sub proBindControls()
            MyBase.proBindControls()

            If Not Me.Binder Is Nothing Then

                ' Per mantenere pulito l'error provider, il binder genererà un evento
                ' per la validazione di ogni campo che traferisco in memoria
                AddHandler Me.Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue

                ' disabilito i controlli del form se terminata o bloccata
                If Me.Current.Stato = "TER" OrElse Me.Current.Stato = "BLO" OrElse Me.Current.Stato = "DEL" Then
                    Me.Binder.EnableControls = False
                End If

            End If

        End Sub

#End Region

#Region " Inizializzazione controlli"

        ''' <summary>
        ''' Holds the fallback painter for the date box so it stays alive as long as the form.
        ''' </summary>
        Private cusdtInizio As ucCustomPaintTextBox

        Protected Overrides Sub proInitControls()

            Dim mstrMessage As String

            MyBase.proInitControls()

            ' Skipped in the designer, where the cue banner and icon library are not set up.
            If Not BaseApp.DesignMode Then

                mstrMessage = String.Format("({0})", BaseApp.GetString("Data evento"))
                ' When the native cue banner cannot be set, a custom-painted shadow text shows the
                ' same hint.
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtInizio, mstrMessage) Then
                    cusdtInizio = New ucCustomPaintTextBox(comDtInizio)
                    cusdtInizio.ShadowText = mstrMessage
                    cusdtInizio.GetDateTimeValueFromDefaultProperty = False
                End If

                ' imposto l'icona del titolo del form
                panTitolo.PanelIconImageList = Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size24x24)
                ' Matches iconIndex in the CALVIVANWindowDescription attribute.
                panTitolo.PanelIconIndex = EventoParticolare.BASE_ICONINDEX

            End If

        End Sub

#End Region

    End Class
End Namespace
