' Edit form for one Veicolo record. It either creates a new record, taking an optional default
' company from the form parameters, or loads an existing one by GUID from the entity context.
' After either path, the after-event handlers refresh the status button, fill the vehicle-type
' combo and fill the company grid. The binder then gets validation and control-enabling handlers.
' The record's Stato string decides which controls are editable, and the status toolbar command
' changes Stato through OnExecuteChangingStatus, where deletion needs a Yes from the user.
Imports System.Data.Entity
Imports System.ComponentModel
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Forms
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Icons

Namespace Properties
<CALVIVANWindow("Veicolo.pro", False)>
<CALVIVANWindowDescription("Veicolo.pro", "  Tutti;Anagrafica", "Veicolo", 117)>
Public Class frmProVeicolo
    Inherits Helpers.frmProVeicolo

    ''' <summary>
    ''' Status toolbar button created in InitializeCommands. It stays Nothing when
    ''' proGetStatusButton returns nothing, and then no command is routed to
    ''' OnExecuteChangingStatus.
    ''' </summary>
    Private buStatus As ToolStripItem

#Region "New & Sync"

    ''' <summary>
    ''' Always returns True. The company GUID is set only when the parameters hold a value under the
    ''' Defaults key; otherwise GUIDP_Azienda keeps the entity's default.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Dim guidazienda As Guid = Guid.Empty
        Me.Current() = New Veicolo
        Me.Current.GUID = Guid.NewGuid
        If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.Defaults.ToString, guidazienda) Then
            Me.Current.GUIDP_Azienda = guidazienda
        End If

        ' Adding the entity to the DbSet marks it as Added, so the context's next save inserts it.
        Me.Context.Veicolo.Add(Me.Current)

        Me.Parameters.Description = BaseApp.GetString("Nuovo veicolo")
        Return True
    End Function

    ''' <summary>
    ''' Find checks entities already tracked by the context before querying the store. When no
    ''' record matches, the method returns False and leaves Description unchanged.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bRes As Boolean = False
        Me.Current = Me.Context.Veicolo.Find(Me.Parameters.ObjectGUID)

        If Me.Current IsNot Nothing Then
            Me.Parameters.Description = BaseApp.GetString("Modifica veicolo")
            bRes = True
        End If
        Return bRes
    End Function
#End Region

#Region "Init & Bind Controls"
    ''' <summary>
    ''' Loads the vehicle types for the current localisation into the context and binds the combo to
    ''' them. An empty Localisation falls back to "IT", and any other value is upper-cased, so "it"
    ''' becomes "IT".
    ''' </summary>
    Private Sub priViewTipoVeicolo()
        Try
            Dim lst As IQueryable(Of TipoVeicolo) = Nothing
            Dim loc As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)

            ' A new record offers only types whose Stato is Nothing or "ABI" in the current
            ' locale.
            If Me.IsNew Then
                lst = (From tipoveicolo In Me.Context.TipoVeicolo
                       Where (tipoveicolo.Stato Is Nothing OrElse tipoveicolo.Stato = "ABI") AndAlso
                              tipoveicolo.Localizzazione = loc
                       Select tipoveicolo
                       Order By tipoveicolo.ID)
            Else
                ' AndAlso binds tighter than Or in VB. An existing record therefore also gets the
                ' type it already references, even when that type no longer passes the Stato or
                ' locale filter.
                lst = From tipoveicolo In Me.Context.TipoVeicolo
                      Where (tipoveicolo.Stato Is Nothing OrElse tipoveicolo.Stato = "ABI") AndAlso
                              tipoveicolo.Localizzazione = loc Or
                              tipoveicolo.GUID = Me.Current.GUID_TipoVeicolo
                      Select tipoveicolo
                      Order By tipoveicolo.ID
            End If
            ' Load runs the query only to fill the context's Local collection. The combo is bound
            ' to Local, so it shows every TipoVeicolo entity the context tracks, not just this
            ' query's rows.
            lst.Load()
            bsTipoVeicolo = New System.Windows.Forms.BindingSource
            bsTipoVeicolo.DataSource = Me.Context.TipoVeicolo.Local

            comTipoVeicolo.DisplayMember = "DS"
            comTipoVeicolo.DisplayIconMember = String.Empty
            ' ValueMember GUID is what the combo writes back to the record's GUID_TipoVeicolo.
            comTipoVeicolo.ValueMember = "GUID"

            comTipoVeicolo.DataSource = bsTipoVeicolo
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the company grid with a radio column for a single choice. The grid is disabled when
    ''' Init or Sync against the shared context fails, and exceptions are only logged.
    ''' </summary>
    Private Sub priViewAziende()
        Try
            grdAziende.ColumnCheckVisible = False
            grdAziende.ColumnRadioVisible = True
            grdAziende.ColumnIconVisible = True
            If grdAziende.Init() Then
                If Not grdAziende.Sync(Me.Context) Then
                    grdAziende.Enabled = False
                End If
            Else
                grdAziende.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    Private Sub frmProVeicolo_eAfterNewItem(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Veicolo)) Handles Me.eAfterNewItem
        ' This subscription is made only for new items, so the parameter rebuild in
        ' frmProVeicolo_eBeforeUpdate never happens for records opened through OnSync.
        AddHandler Me.eBeforeUpdate, AddressOf Me.frmProVeicolo_eBeforeUpdate
        proViewStatus(buStatus)
        ' This runs after OnNewItem has set Current, so IsNew picks the new-record query.
        priViewTipoVeicolo()
        priViewAziende()
    End Sub

    Private Sub frmProVeicolo_eAfterSync(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Veicolo)) Handles Me.eAfterSync
        proViewStatus(buStatus)
        priViewTipoVeicolo()
        priViewAziende()
    End Sub
    ''' <summary>
    ''' Before an update, replaces Parameters with new arguments built from the old ones plus the
    ''' current record's GUID.
    ''' </summary>
    Private Sub frmProVeicolo_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.Current IsNot Nothing Then
            Me.Parameters = New OpenProFormEventArgs(Me.Parameters, Me.Current.GUID)
        End If
    End Sub

    Private Sub frmProVeicolo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strRes As String = BaseApp.GetString("frmProVeicoloHint")

        ' The localized hint text supplies the placeholders, and both receive a line break.
        Me.HintText = String.Format(strRes, Environment.NewLine, Environment.NewLine)
        BaseApp(Of ADRApp).Current.Indicate("HTML_frmProVeicolo_Load")
    End Sub


    ''' <summary>
    ''' Each ValidateField call receives a condition that is True when the value is invalid, and its
    ''' result becomes the field's error message. The field name is upper-cased first, so matching
    ''' ignores case.
    ''' </summary>
    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As Framework.UI.Data.FieldValueCancelEventArgs)

        Select Case e.Field.ToUpperInvariant
            Case "TARGA"
                ' A plate that is Nothing or only whitespace is rejected.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), _
                        "Veicolo", e.Field, enFieldErrorType.NullValue)
            Case "GUIDP_AZIENDA", "GUID_TIPOVEICOLO"
                ' A company or vehicle-type value of Nothing or Guid.Empty is rejected. The value
                ' is converted with CType, so it must hold a Guid.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, System.Guid) = Guid.Empty, _
                        "Veicolo", e.Field, enFieldErrorType.NullValue)
            Case "DTCREAZIONE"
                ' The date is compared only when both it and dtFine are set. A date later than the
                ' dismissal date is flagged, and an equal date passes.
                If e.Value IsNot Nothing AndAlso Me.Current.dtFine.HasValue Then
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Me.Current.dtFine, _
                                                                            "Veicolo", e.Field, enFieldErrorType.NullValue)
                End If

            Case "DTINIZIO"
                If e.Value IsNot Nothing Then
                    If Me.Current.dtFine.HasValue Then
                        e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Me.Current.dtFine, _
                                                                   "Veicolo", e.Field, enFieldErrorType.NullValue)
                    End If

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only affects comDtFine. A Nothing or empty Stato counts as empty text; the codes INS, INU
    ''' and OUS disable the field, and every other value enables it.
    ''' </summary>
    Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)
        If sender Is comDtFine Then
            Select Case CStr(If(String.IsNullOrEmpty(Me.Current.Stato), String.Empty, Me.Current.Stato)).Trim.ToUpperInvariant
                Case "INS", "INU", "OUS"
                    e.NewValue = False
                Case Else
                    e.NewValue = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The base class binds first, so Binder exists before the handlers are attached. Each call
    ''' adds the handlers again.
    ''' </summary>
    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()

        If Me.Binder IsNot Nothing Then
            AddHandler Me.Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue

            AddHandler Me.Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl

            ' Editing starts enabled only when Stato is empty or exactly "INS". This comparison
            ' does not trim or upper-case, unlike the other Stato checks.
            If String.IsNullOrEmpty(Me.Current.Stato) Then
                Me.Binder.EnableControls = True
            Else
                If Me.Current.Stato = "INS" Then
                    Me.Binder.EnableControls = True
                Else
                    Me.Binder.EnableControls = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In design mode nothing beyond the base setup runs. Each date field first tries the native
    ''' cue banner; when that returns False, a custom-painted text box draws the same parenthesised
    ''' label as shadow text.
    ''' </summary>
    Protected Overrides Sub proInitControls()
        MyBase.proInitControls()

        Dim label As String

        If Not BaseApp.DesignMode Then
            label = BaseApp.GetString("Data acquisto")
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtInizio, String.Format("({0})", label)) Then
                cusdtInizio = New ucCustomPaintTextBox(Me.comDtInizio)
                cusdtInizio.ShadowText = String.Format("({0})", label)
                cusdtInizio.GetDateTimeValueFromDefaultProperty = False
            End If

            label = BaseApp.GetString("Data dismissione")
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtFine, String.Format("({0})", label)) Then
                cusdtFine = New ucCustomPaintTextBox(Me.comDtFine)
                cusdtFine.ShadowText = String.Format("({0})", label)
                cusdtFine.GetDateTimeValueFromDefaultProperty = False
            End If

            label = BaseApp.GetString("Data immatricolazione")
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtCreazione, String.Format("({0})", label)) Then
                cusdtCreazione = New ucCustomPaintTextBox(Me.comDtCreazione)
                cusdtCreazione.ShadowText = String.Format("({0})", label)
                cusdtCreazione.GetDateTimeValueFromDefaultProperty = False
            End If

            ' The title panel uses the 16x16 icon library with the vehicle entity's base icon
            ' index.
            Me.panTitolo.PanelIconImageList = absIconManager.Current.Library(enIconSize.Size16x16)
            Me.panTitolo.PanelIconIndex = Veicolo.BASE_ICONINDEX

        End If

    End Sub

    Private cusdtCreazione As ucCustomPaintTextBox
    Private cusdtInizio As ucCustomPaintTextBox
    Private cusdtFine As ucCustomPaintTextBox

    Private bsTipoVeicolo As BindingSource

#End Region


    ''' <summary>
    ''' Hooks the command and close handlers, then adds the status button to the status bar or hides
    ''' the bar when there is no button. On an exception, both handlers are removed again so the
    ''' form is not left half wired.
    ''' </summary>
    Private Sub InitializeCommands()
        Try
            AddHandler Me.ExecuteUICommand, AddressOf frmProVeicolo_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf Me.frmProVeicolo_FormClosed_Commands

            Me.barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.ToolBar))

            'Stato
            Me.buStatus = Me.proGetStatusButton("StatoVeicolo")
            If Me.buStatus IsNot Nothing Then
                Me.barStatus.Items.Add(Me.buStatus)
            Else
                Me.barStatus.Visible = False
            End If

        Catch ex As Exception
            RemoveHandler Me.ExecuteUICommand, AddressOf frmProVeicolo_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf Me.frmProVeicolo_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Detaches both handlers when the form closes, including this handler itself.
    ''' </summary>
    Private Sub frmProVeicolo_FormClosed_Commands(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler Me.ExecuteUICommand, AddressOf frmProVeicolo_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf Me.frmProVeicolo_FormClosed_Commands
    End Sub

#Region "Menu Command events"

    ''' <summary>
    ''' The command value is trimmed and upper-cased, and Nothing counts as empty. INU and OUS set
    ''' Stato and lock the controls. Empty clears Stato without changing the lock. Any other code
    ''' sets Stato and unlocks the controls.
    ''' </summary>
    Protected Overridable Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim bRes As Boolean = True

        Try

            Dim s As String = CStr(If(e.Value Is Nothing, String.Empty, e.Value.ToString)).Trim.ToUpperInvariant


            Select Case s
                Case "INU", "OUS"
                    Me.Current.Stato = s
                    Me.Binder.EnableControls = False
                Case "DEL"
                    ' Deletion goes ahead only when the event for the entity's DeleteErrorCode is
                    ' generated and the user then answers Yes. Otherwise Stato stays unchanged and
                    ' the command is cancelled.
                    bRes = BaseApp.Current.EventMan.Generate(Me.Current.DeleteErrorCode, Me.Current.DSComplete)
                    If bRes Then
                        bRes = (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
                        If bRes Then
                            Me.Current.Stato = s

                            Me.Binder.EnableControls = False
                        End If
                    End If
                Case String.Empty
                    Me.Current.Stato = Nothing
                Case Else
                    Me.Current.Stato = s

                    Me.Binder.EnableControls = True

            End Select

        Catch ex As Exception
            ' An exception is shown to the user and turns the result into a cancellation.
            bRes = False
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        Finally
            ' This sits in Finally, so e.Cancel mirrors the result on every path, the error path
            ' included.
            e.Cancel = Not bRes
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Handles only commands not yet claimed by another handler. It claims a command first, then
    ''' releases it when the command is not the status button, so other handlers can take it. For
    ''' released commands bRes stays True and e.Cancel ends up False.
    ''' </summary>
    Private Sub frmProVeicolo_ExecuteUICommand(sender As Object, e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
        If Not e.Managed Then
            Dim bRes As Boolean = True
            Dim bEventuallyNotify As Boolean = False

            e.Managed = True

            If Me.buStatus IsNot Nothing AndAlso e.Name = Me.buStatus.Name Then
                bRes = Me.OnExecuteChangingStatus(sender, e)
            Else
                e.Managed = False
            End If

            If Not bRes Then
                e.Cancel = True

                If bEventuallyNotify Then
                    BaseApp.Current.EventMan.Display()
                End If
            Else
                e.Cancel = False
            End If
        End If

    End Sub

#End Region

End Class
End Namespace
