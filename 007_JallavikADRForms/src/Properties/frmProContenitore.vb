' Edits one Contenitore record: OnNewItem creates it in the entity context or OnSync loads it by
' GUID, and the eAfterNewItem/eAfterSync handlers then build the status view, the unit and
' container-type combos and the company grid. A status button on the status bar sends its UI
' command to OnExecuteChangingStatus, which writes Stato and locks or unlocks the bound controls.
' proBindControls applies the same Stato rule when binding and hooks field validation and
' per-control enabling. Choosing a container type shows its Note as hint text and moves the unit
' combo to that type's unit. Handlers added in InitializeCommands are removed on FormClosed, or at
' once if initialization fails.
Imports Jallavik.Framework
Imports Jallavik.Framework.CodeGenerationAttributes
Imports Jallavik.ADR.Entities.Main
Imports System.Reflection
Imports Jallavik.Framework.UI
Imports System.ComponentModel
Imports Jallavik.Framework.Data
Imports Jallavik.ADR.Forms.Helpers
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Enums
Imports System.Data.Entity
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.ComboBoxes
Namespace Properties
Partial Public Class frmProContenitore

    ''' <summary>
    ''' Fallback painters for the date fields' placeholder text; each is created only when the
    ''' native cue banner cannot be set, otherwise it stays Nothing.
    ''' </summary>
    Private cusdtCreazione As ucCustomPaintTextBox
    Private cusdtInizio As ucCustomPaintTextBox
    Private cusdtFine As ucCustomPaintTextBox
    ''' <summary>
    ''' Both binding sources are recreated on every call to priViewTipoContenitore and wrap the
    ''' context's Local collections, not the queries.
    ''' </summary>
    Private bsTipoUM As BindingSource
    Private bsTipoContenitore As BindingSource

#Region "Commands"

    ''' <summary>
    ''' Status button from proGetStatusButton; when it is Nothing the status bar is hidden and the
    ''' command handler claims no command.
    ''' </summary>
    Private buStatus As ToolStripItem

    ''' <summary>
    ''' Maps the requested code to Stato and editability: " inu " becomes "INU", sets Stato and
    ''' locks controls; "DEL" needs Generate to succeed and the user to answer Yes; a null or blank
    ''' value clears Stato without changing EnableControls; any other code sets Stato and unlocks
    ''' controls. The result is also written to e.Cancel in Finally, so an exception cancels the
    ''' command too.
    ''' </summary>
    Protected Overridable Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) As Boolean
        Dim res As Boolean = True
        Try
            ' A null value becomes the empty string, which the String.Empty case handles.
            Dim nstato As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString()).Trim().ToUpperInvariant()
            Select Case nstato
                Case "INU", "OUS"
                    Me.Current.Stato = nstato
                    Me.Binder.EnableControls = False
                Case "DEL"
                    ' The delete message is built from the record's DeleteErrorCode and DSComplete
                    ' text; its result decides whether the confirmation is shown.
                    res = Framework.App.BaseApp.Current.EventMan.Generate(Me.Current.DeleteErrorCode, {Me.Current.DSComplete})
                    If res Then
                        res = (Framework.App.BaseApp.Current.EventMan.Display = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes)
                        If res Then
                            Me.Current.Stato = nstato
                            Me.Binder.EnableControls = False
                        End If
                    End If
                Case String.Empty
                    Me.Current.Stato = Nothing
                Case Else
                    Me.Current.Stato = nstato
                    Me.Binder.EnableControls = True
            End Select
        Catch ex As Exception
            ' On failure the exception goes through the event manager, is displayed and the
            ' command is refused.
            res = False : Framework.App.BaseApp.Current.EventMan.Generate(ex)
            Framework.App.BaseApp.Current.EventMan.Display()
        Finally
            e.Cancel = Not res
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Skips commands already claimed by another handler. Managed is set before dispatch and reset
    ''' to False for any command other than the status button, so others can still handle it. disMsg
    ''' is never set to True here.
    ''' </summary>
    Private Sub frmProContenitore_ExecuteUICommand(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
        If Not e.Managed Then
            Dim res As Boolean = True
            Dim disMsg As Boolean = False
            e.Managed = True
            ' Commands are matched to the button by Name.
            If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
                res = Me.OnExecuteChangingStatus(sender, e)
            Else
                e.Managed = False
            End If
            If Not res Then
                e.Cancel = True
                If disMsg Then Framework.App.BaseApp.Current.EventMan.Display()
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches both handlers added by InitializeCommands, this one included.
    ''' </summary>
    Private Sub frmProContenitore_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
        RemoveHandler Me.ExecuteUICommand, AddressOf frmProContenitore_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmProContenitore_FormClosed_Commands
    End Sub
    ''' <summary>
    ''' Failures are logged and not rethrown; the handlers are then removed so no partly set up
    ''' command routing remains.
    ''' </summary>
    Private Sub InitializeCommands()
        Try
            AddHandler Me.ExecuteUICommand, AddressOf frmProContenitore_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmProContenitore_FormClosed_Commands
            ' Image size follows the theme's preferred size for menu strips.
            Me.barStatus.ImageScalingSize = Jallavik.Framework.UI.Menu.clContextMenuManager.DefaultImageScalingSize(Jallavik.Framework.App.BaseApp.Current.ThemeMan.PreferredImageSize(Jallavik.Framework.UI.EasyRender.ApplicationUIElement.MenuStripCommon))
            buStatus = Me.proGetStatusButton("StatoContenitore")
            If buStatus IsNot Nothing Then
                Me.barStatus.Items.Add(buStatus)
            Else
                Me.barStatus.Visible = False
            End If
        Catch ex As Exception
            RemoveHandler Me.ExecuteUICommand, AddressOf frmProContenitore_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProContenitore_FormClosed_Commands
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The company GUID is taken from the GUIDParent parameter when present, otherwise it stays
    ''' unset; adding to the Contenitore set makes the new record part of the context's pending
    ''' changes.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Dim gdaz As Guid = Guid.Empty
        Me.Current = New Contenitore()
        Me.Current.GUID = Guid.NewGuid
        If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.GUIDParent.ToString(), gdaz) Then
            Me.Current.GUIDP_Azienda = gdaz
        End If
        Me.Context.Contenitore.Add(Me.Current)
        Me.Parameters.Description = Framework.App.BaseApp.GetString("Nuovo imballaggio ADR")
        Return True
    End Function
    ''' <summary>
    ''' Returns False and leaves Current as Nothing when no record has the requested ObjectGUID.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim res As Boolean = False
        Me.Current = Me.Context.Contenitore.Find(Me.Parameters.ObjectGUID)
        If Me.Current IsNot Nothing Then
            Me.Parameters.Description = Framework.App.BaseApp.GetString("Modifica imballaggio ADR")
            res = True
        End If
        Return res
    End Function
    ''' <summary>
    ''' New records list only entries with Stato Nothing or "ABI" in the current localization, and
    ''' container types also need Tipo Nothing; existing records also get the unit and type they
    ''' already reference, even if those no longer qualify, so the combos can still show them.
    ''' </summary>
    Private Sub priViewTipoContenitore()
        Try
            Dim listaTipoUnitàMisura As IQueryable(Of TipoUM) = Nothing
            Dim listaTipoContenitore As IQueryable(Of TipoContenitore) = Nothing
            ' Example: localization "en" gives "EN"; a null or empty one gives "IT".
            Dim localizzazione As String = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "IT", Framework.App.BaseApp.Localisation.ToUpperInvariant())
            If Me.IsNew Then
                listaTipoUnitàMisura = (From tipoum In Me.Context.TipoUM Where (tipoum.Stato Is Nothing OrElse tipoum.Stato = "ABI") AndAlso tipoum.Localizzazione = localizzazione Select tipoum).OrderBy(Function(tipoum) tipoum.FattoreConversione)
                listaTipoContenitore = (From tipocontenitore In Me.Context.TipoContenitore Where (tipocontenitore.Stato Is Nothing OrElse tipocontenitore.Stato = "ABI") AndAlso tipocontenitore.Localizzazione = localizzazione AndAlso tipocontenitore.Tipo Is Nothing Select tipocontenitore).OrderBy(Function(tipocontenitore) tipocontenitore.ID)
            Else
                ' Or joins the filter to the match on the record's own GUID_TipoUM.
                listaTipoUnitàMisura = (From tipoum In Me.Context.TipoUM Where ((tipoum.Stato Is Nothing OrElse tipoum.Stato = "ABI") AndAlso tipoum.Localizzazione = localizzazione) Or tipoum.GUID = Me.Current.GUID_TipoUM Select tipoum).OrderBy(Function(tipoum) tipoum.FattoreConversione)
                listaTipoContenitore = (From tipocontenitore In Me.Context.TipoContenitore Where (((tipocontenitore.Stato Is Nothing OrElse tipocontenitore.Stato = "ABI") AndAlso tipocontenitore.Localizzazione = localizzazione AndAlso tipocontenitore.Tipo Is Nothing) Or tipocontenitore.GUID = Me.Current.GUID_TipoContenitore) Select tipocontenitore).OrderBy(Function(tipocontenitore) tipocontenitore.ID)
            End If

            ' Load materializes the query into the context so its entities appear in Local, which
            ' is what the combo binds to; Local holds every tracked entity of that set, not only
            ' this query's results.
            listaTipoUnitàMisura.Load()
            Me.bsTipoUM = New BindingSource()
            Me.bsTipoUM.DataSource = Me.Context.TipoUM.Local
            Me.comTipoUM.DisplayMember = "DS"
            Me.comTipoUM.DisplayIconMember = String.Empty
            Me.comTipoUM.ValueMember = "GUID"
            Me.comTipoUM.DataSource = Me.bsTipoUM
            listaTipoContenitore.Load()
            Me.bsTipoContenitore = New BindingSource()
            Me.bsTipoContenitore.DataSource = Me.Context.TipoContenitore.Local  'ABI e quelli già salvati
            Me.comTipoContenitore.DisplayMember = "DSComplete"
            Me.comTipoContenitore.DisplayIconMember = String.Empty
            Me.comTipoContenitore.ValueMember = "GUID"
            Me.comTipoContenitore.DataSource = Me.bsTipoContenitore
            ' Hooked only after DataSource is set, so the initial binding does not run the hint
            ' and unit sync.
            AddHandler Me.comTipoContenitore.SelectedIndexChanged, AddressOf comTipoContenitore_SelectedIndexChanged
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The grid is disabled when Init fails or when Sync with the context fails.
    ''' </summary>
    Private Sub priViewAziende()
        Try
            Me.grdAziende.ColumnCheckVisible = False
            Me.grdAziende.ColumnRadioVisible = True
            Me.grdAziende.ColumnIconVisible = True
            If Me.grdAziende.Init() Then
                If Not Me.grdAziende.Sync(Me.Context) Then Me.grdAziende.Enabled = False
            Else
                Me.grdAziende.Enabled = False
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only new records hook eBeforeUpdate, so the parameters are given the record's GUID on save.
    ''' </summary>
    Private Sub frmProContenitore_eAfterNewItem(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Contenitore)) Handles Me.eAfterNewItem
        AddHandler Me.eBeforeUpdate, AddressOf frmProContenitore_eBeforeUpdate
        Me.proViewStatus(Me.buStatus)
        priViewTipoContenitore()
        priViewAziende()
    End Sub
    Private Sub frmProContenitore_eAfterSync(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Contenitore)) Handles Me.eAfterSync
        Me.proViewStatus(Me.buStatus)
        priViewTipoContenitore()
        priViewAziende()
    End Sub
    Private Sub frmProContenitore_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Rebuilds Parameters around the current record's GUID.
        If Me.Current IsNot Nothing Then Me.Parameters = New OpenProFormEventArgs(Me.Parameters, Me.Current.GUID)
    End Sub
    ''' <summary>
    ''' Example: with units [kg, l, m3] and a type whose GUID_TipoUM is l's GUID, the unit source
    ''' moves to position 1; with no match newidx stays -1.
    ''' </summary>
    Private Sub comTipoContenitore_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            If Me.comTipoContenitore.SelectedItem IsNot Nothing AndAlso TypeOf Me.comTipoContenitore.SelectedItem Is TipoContenitore Then
                Dim tipoContenitore As TipoContenitore = CType(Me.comTipoContenitore.SelectedItem, TipoContenitore)
                Dim newidx As Integer = -1, i As Integer = 0
                If Not String.IsNullOrEmpty(tipoContenitore.Note) Then
                    Me.HintText = tipoContenitore.Note
                Else
                    Me.HintText = String.Empty
                End If
                ' i is incremented only for non-matching items and the loop exits on a match, so i
                ' equals the matched index.
                For Each itm As Object In Me.bsTipoUM.List
                    If TypeOf itm Is TipoUM AndAlso CType(itm, TipoUM).GUID = tipoContenitore.GUID_TipoUM Then
                        newidx = i : Exit For
                    Else
                        i += 1
                    End If
                Next
                Me.bsTipoUM.Position = newidx
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' CI must not be blank; the company, container-type and unit GUIDs must not be Guid.Empty;
    ''' DTCREAZIONE and DTINIZIO must not be later than dtFine. ValidateField receives the failing
    ''' condition and its result becomes the field's error message.
    ''' </summary>
    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Data.FieldValueCancelEventArgs)
        Select Case e.Field.ToUpperInvariant()
            Case "CI"
                e.ErrorMessage = Framework.App.BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim)), "Contenitore", e.Field, Jallavik.Framework.Core.Log.enFieldErrorType.NullValue)
            Case "GUIDP_AZIENDA", "GUID_TIPOCONTENITORE", "GUID_TIPOUM"
                e.ErrorMessage = Framework.App.BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty), "Contenitore", e.Field, Jallavik.Framework.Core.Log.enFieldErrorType.NullValue)
            Case "DTCREAZIONE"
                ' Checked only when both the value and dtFine are set; the comparison is
                ' late-bound on e.Value.
                If e.Value IsNot Nothing AndAlso Me.Current.dtFine.HasValue Then e.ErrorMessage = Framework.App.BaseApp.Current.EventMan.ValidateField(e.Value > Me.Current.dtFine, "Contenitore", e.Field, Jallavik.Framework.Core.Log.enFieldErrorType.NullValue)
            Case "DTINIZIO"
                If e.Value IsNot Nothing AndAlso Me.Current.dtFine.HasValue Then e.ErrorMessage = Framework.App.BaseApp.Current.EventMan.ValidateField(e.Value > Me.Current.dtFine, "Contenitore", e.Field, Jallavik.Framework.Core.Log.enFieldErrorType.NullValue)
        End Select
    End Sub

    ''' <summary>
    ''' comDtFine is locked for Stato INS, INU or OUS and editable otherwise. Example: "ous " is
    ''' trimmed and upper-cased to "OUS", so the field is disabled.
    ''' </summary>
    Private Sub binder_eEnablingControl(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Data.EnablingControlEventArgs)
        If sender Is Me.comDtFine Then
            Select Case If(String.IsNullOrEmpty(Me.Current.Stato), String.Empty, Me.Current.Stato).Trim().ToUpperInvariant()
                Case "INS", "INU", "OUS"
                    e.NewValue = False
                Case Else
                    e.NewValue = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Base binding runs first so Binder exists; the record is editable when Stato is empty or
    ''' "INS" and locked for any other status.
    ''' </summary>
    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()
        If Me.Binder IsNot Nothing Then
            AddHandler Me.Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
            AddHandler Me.Binder.eEnablingControl, AddressOf binder_eEnablingControl
            If String.IsNullOrEmpty(Me.Current.Stato) Then
                Me.Binder.EnableControls = True
            ElseIf Me.Current.Stato = "INS" Then
                Me.Binder.EnableControls = True
            Else
                Me.Binder.EnableControls = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped in design mode. Each date field first tries the native cue banner and, only if that
    ''' fails, gets a custom-painted overlay showing the same text in parentheses, such as "(Data
    ''' acquisto)" after localization.
    ''' </summary>
    Protected Overrides Sub proInitControls()
        MyBase.proInitControls()
        If Not Framework.App.BaseApp.DesignMode Then
            Dim msk As String = "({0})"
            Dim tmp As String = String.Format(msk, Framework.App.BaseApp.GetString("Data acquisto"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtInizio, tmp) Then
                cusdtInizio = New ucCustomPaintTextBox(Me.comDtInizio)
                cusdtInizio.ShadowText = tmp
                cusdtInizio.GetDateTimeValueFromDefaultProperty = False
            End If
            tmp = String.Format(msk, Framework.App.BaseApp.GetString("Data dismissione"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtFine, tmp) Then
                cusdtFine = New ucCustomPaintTextBox(Me.comDtFine)
                cusdtFine.ShadowText = tmp
                cusdtFine.GetDateTimeValueFromDefaultProperty = False
            End If
            tmp = String.Format(msk, Framework.App.BaseApp.GetString("Data omologazione"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtCreazione, tmp) Then
                cusdtCreazione = New ucCustomPaintTextBox(Me.comDtCreazione)
                cusdtCreazione.ShadowText = tmp
                cusdtCreazione.GetDateTimeValueFromDefaultProperty = False
            End If
            ' The title panel takes its icon from the 24x24 icon library.
            With Me.panTitolo
                .PanelIconImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size24x24)
                .PanelIconIndex = Icons.enCalvivanIcons16.IcoContenitore
            End With
        End If
    End Sub

End Class
End Namespace
