' Drives an editing form for a single DipendenteFormazione record, opened either as a new record
' (OnNewItem) or as an existing one looked up by GUID (OnSync). After either path succeeds, the
' eAfterNewItem or eAfterSync handler shows the status button and fills the grdDipendenti grid
' from the shared Context. Once InitializeCommands has hooked ExecuteUICommand, clicks on the
' status button are routed to OnExecuteChangingStatus, which turns editing on or off through
' Binder.EnableControls and can cancel the change. proBindControls adds field validation and locks
' the fields when the stored status is already BLO or DEL.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Util
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Datasets
Imports Jallavik.Framework

Namespace Properties
#Region " frmProDipendente "

    Partial Public Class frmProDipendenteFormazione
        Inherits Helpers.frmProDipendenteFormazione

#Region " Dichiarazioni "

        ''' <summary>
        ''' Status button built from the "StatoDipendenteFormazione" key; it stays Nothing when
        ''' proGetStatusButton returns nothing, so every use checks for Nothing first.
        ''' </summary>
        Private buStatus As System.Windows.Forms.ToolStripItem

        ''' <summary>
        ''' These two wrappers exist only when the native cue banner could not be set on the date
        ''' boxes; otherwise they remain Nothing.
        ''' </summary>
        Private cusdtInizio As ucCustomPaintTextBox
        Private cusdtFine As ucCustomPaintTextBox
#End Region

#Region " Ridefinizione metodi form base "

#Region " OnNewItem "

        ''' <summary>
        ''' Always returns True. The parent GUID is optional: without a ParentGUID parameter,
        ''' GUIDP_Dipendente keeps its default value.
        ''' </summary>
        Protected Overrides Function OnNewItem() As Boolean

            Dim strType As Guid
            Dim blnOk As Boolean

            Current = New DipendenteFormazione
            Current.GUID = Guid.NewGuid
            ' Despite its name, strType receives a Guid, looked up under the enum member's name as
            ' the key.
            blnOk = parameters.Parameters.TryGetValue(enDefaultParameters.ParentGUID.ToString(), strType)
            If blnOk Then
                Current.GUIDP_Dipendente = strType
            End If
            Context.DipendenteFormazione.Add(Current)
            parameters.Description = BaseApp.GetString("Nuova formazione dipendente")

            Return True

        End Function
#End Region ' OnNewItem

#Region " OnSync "

        ''' <summary>
        ''' Returns False when no record matches ObjectGUID, and Current is left Nothing.
        ''' </summary>
        Protected Overrides Function OnSync() As Boolean

            Dim blnOk As Boolean = False

            Current = Context.DipendenteFormazione.Find(parameters.ObjectGUID)
            If Current IsNot Nothing Then
                parameters.Description = BaseApp.GetString("Modifica formazione dipendente")
                blnOk = True
            End If

            Return blnOk

        End Function
#End Region 'OnSync

#Region "OnExecuteChangingStatus "
        ''' <summary>
        ''' The incoming value is trimmed and upper-cased before matching, so " del " selects the
        ''' DEL case. BLO only locks the fields. DEL must pass the record's delete check and then a
        ''' confirmation prompt. Any other status unlocks the fields.
        ''' </summary>
        Protected Overridable Overloads Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean

            Dim blnOk As Boolean = True

            Try

                Dim strStatus As String = CStr(If(e.Value Is Nothing, String.Empty, e.Value.ToString)).Trim.ToUpperInvariant

                Select Case strStatus
                    Case enTipoStatus.BLO.ToString
                        'NOTA: mettere il controllo per tutti gli stati blo di tutte le tabelle figlio (fare sempre una funzione)
                        Binder.EnableControls = False

                    Case enTipoStatus.DEL.ToString
                        ' When Generate returns False, Exit Try skips the prompt but still runs
                        ' Finally, so the status change is cancelled.
                        blnOk = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode,
                                                       Current.DSComplete)
                        If Not blnOk Then Exit Try

                        ' Only an explicit Yes answer lets the deletion go ahead; any other answer
                        ' cancels it and leaves the fields enabled.
                        blnOk = BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes
                        If Not blnOk Then Exit Try

                        Binder.EnableControls = False

                    Case Else
                        Binder.EnableControls = True

                End Select

            Catch ex As Exception

                ' An unexpected error is shown to the user and cancels the status change.
                blnOk = False
                BaseApp.Current.EventMan.Generate(ex)
                BaseApp.Current.EventMan.Display()

            Finally

                ' Runs on every path, including Exit Try, so e.Cancel always reflects the final
                ' outcome.
                e.Cancel = Not blnOk

            End Try

            Return blnOk

        End Function
#End Region ' OnExecuteChangingStatus

#End Region ' Ridefinizione metodi base form

#Region " Commands "

#Region " frmProMisuraSicurezza_ExecuteUICommand "

        ''' <summary>
        ''' Skips commands another handler has already claimed. It claims only the status button's
        ''' command and sets Managed back to False for anything else, so other handlers can still
        ''' act on it.
        ''' </summary>
        Private Sub frmProMisuraSicurezza_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
            If e.Managed Then Exit Sub

            Dim blnOk As Boolean = True
            Dim blnWarn As Boolean = False

            e.Managed = True

            If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
                blnOk = OnExecuteChangingStatus(sender, e)
            Else
                e.Managed = False
            End If

            If Not blnOk Then
                e.Cancel = True

                If blnWarn Then
                    BaseApp.Current.EventMan.Display()
                End If
            Else
                e.Cancel = False

            End If


        End Sub
#End Region '  frmProMisuraSicurezza_ExecuteUICommand

#Region " frmProMisuraSicurezza_FormClosed_Commands "

        ''' <summary>
        ''' Removes both handlers, including itself, so neither handler runs again after the form
        ''' has closed.
        ''' </summary>
        Private Sub frmProMisuraSicurezza_FormClosed_Commands(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)

            RemoveHandler ExecuteUICommand, AddressOf frmProMisuraSicurezza_ExecuteUICommand
            RemoveHandler FormClosed, AddressOf frmProMisuraSicurezza_FormClosed_Commands

        End Sub
#End Region  '  frmProMisuraSicurezza_FormClosed_Commands

        ''' <summary>
        ''' Handlers are attached before the status button is built. If building it throws, they are
        ''' detached again and the error is only logged, not displayed.
        ''' </summary>
        Private Sub InitializeCommands()
            Try

                AddHandler ExecuteUICommand, AddressOf frmProMisuraSicurezza_ExecuteUICommand
                AddHandler FormClosed, AddressOf frmProMisuraSicurezza_FormClosed_Commands

                'BOTTONE STATUS
                barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.Default))
                ' Without a status button the whole status bar is hidden, and command routing then
                ' never matches a button name.
                buStatus = proGetStatusButton("StatoDipendenteFormazione")

                If buStatus IsNot Nothing Then
                    barStatus.Items.Add(buStatus)
                Else
                    barStatus.Visible = False
                End If

            Catch ex As Exception
                'rimuove subito gli handlers per evitare eccezzioni successive
                RemoveHandler ExecuteUICommand, AddressOf frmProMisuraSicurezza_ExecuteUICommand
                RemoveHandler FormClosed, AddressOf frmProMisuraSicurezza_FormClosed_Commands

                'e poi genera
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
#End Region 'Commands

#Region " Dipendenti "

        ''' <summary>
        ''' Sets up the grid to show radio selection and icons, without check boxes. A failed Init
        ''' or a failed Sync with Context disables the grid instead of raising an error. Exceptions
        ''' are logged only.
        ''' </summary>
        Private Sub priViewDipendenti()
            Try
                grdDipendenti.ColumnCheckVisible = False
                grdDipendenti.ColumnRadioVisible = True
                grdDipendenti.ColumnIconVisible = True
                If grdDipendenti.Init() Then
                    If Not grdDipendenti.Sync(Context) Then
                        grdDipendenti.Enabled = False
                    End If
                Else
                    grdDipendenti.Enabled = False
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region

#Region " Form's events "

        ''' <summary>
        ''' eBeforeUpdate is subscribed only on the new-record path, because only a new record needs
        ''' its parameters rewritten before its first save.
        ''' </summary>
        Private Sub frmProDipendenteFormazione_eAfterNewItem(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of ADR.Entities.Main.DipendenteFormazione)) Handles Me.eAfterNewItem
            If e.Cancel Then Exit Sub

            AddHandler eBeforeUpdate, AddressOf frmProDipendenteFormazione_eBeforeUpdate
            proViewStatus(buStatus)
            priViewDipendenti()

        End Sub

        Private Sub frmProDipendenteFormazione_eAfterSync(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of ADR.Entities.Main.DipendenteFormazione)) Handles Me.eAfterSync
            If e.Cancel Then Exit Sub

            proViewStatus(buStatus)

            priViewDipendenti()
        End Sub

        Private Sub frmProDipendenteFormazione_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs)

            'Porta il form in edit se non lo era
            If Current IsNot Nothing Then

                ' New parameters are built from the old ones plus the record's own GUID, so the
                ' form now identifies an existing object instead of a new one.
                Parameters = New Framework.UI.FormManager.Events.OpenProFormEventArgs(Parameters, Current.GUID)

            End If

        End Sub

        ''' <summary>
        ''' GUIDP_AZIENDA fails when its value is Nothing or Guid.Empty. DTINIZIO fails when the
        ''' start date is after the current dtFine, and this is reported with the NullValue error
        ''' type. A start date equal to the end date passes.
        ''' </summary>
        Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)

            Select Case e.Field.ToUpperInvariant
                Case "GUIDP_AZIENDA"

                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, "DipendenteFormazione", e.Field, enFieldErrorType.NullValue)

                Case "DTINIZIO"
                    ' An empty start date, or a record with no end date, skips the ordering check.
                    If e.Value Is Nothing Then Exit Select
                    If Current.dtFine.HasValue Then
                        e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Current.dtFine, "DipendenteFormazione", e.Field, enFieldErrorType.NullValue)
                    End If

            End Select


        End Sub

#End Region

#Region " Binder "

        ''' <summary>
        ''' The base binding runs first, so Binder exists before the validation handler is attached.
        ''' The lock here comes from the stored Stato value, while OnExecuteChangingStatus handles
        ''' later status changes made from the button.
        ''' </summary>
        Protected Overrides Sub proBindControls()

            MyBase.proBindControls()

            If Binder Is Nothing Then Exit Sub

            AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue

            'Disabilita i campi se il record è BLO o DEL
            If Current.Stato = enTipoStatus.BLO.ToString OrElse
               Current.Stato = enTipoStatus.DEL.ToString Then
                Binder.EnableControls = False
            End If

        End Sub

#End Region ' Binder

#Region " proInitControls "

        ''' <summary>
        ''' Nothing is built in design mode. Each date box first tries the native cue banner, for
        ''' example the text "(Data di inizio)" after translation. If that fails, it falls back to a
        ''' custom-painted shadow text whose date value is not read from the default property.
        ''' </summary>
        Protected Overrides Sub proInitControls()
            MyBase.proInitControls()


            If BaseApp.DesignMode Then Exit Sub

            Dim sfm As String = "({0})"

            Dim str As String = String.Format(sfm, BaseApp.GetString("Data di inizio"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtInizio, str) Then
                cusdtInizio = New ucCustomPaintTextBox(comDtInizio)
                cusdtInizio.ShadowText = str
                cusdtInizio.GetDateTimeValueFromDefaultProperty = False
            End If

            str = String.Format(sfm, BaseApp.GetString("Data di fine"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtFine, str) Then
                cusdtFine = New ucCustomPaintTextBox(comDtFine)
                cusdtFine.ShadowText = str
                cusdtFine.GetDateTimeValueFromDefaultProperty = False
            End If

            'ICONA per solo titolo form
            panTitolo.PanelIconImageList = absIconManager.Current.Library(enIconSize.Size32x32)
            ' The title icon comes from the 32x32 library, at the index that DipendenteFormazione
            ' declares.
            panTitolo.PanelIconIndex = DipendenteFormazione.BASE_ICONINDEX

        End Sub

#End Region ' proInitControls

    End Class

#End Region 'frmProDipendente

End Namespace
