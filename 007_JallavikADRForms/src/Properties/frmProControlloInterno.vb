' Property form for a ControlloInterno record, titled "Controllo documentale". It either creates a
' new record in the data context or loads an existing one by GUID. After that it fills the
' localization combo and the company and consultant grids, and shows the status button. Commands
' from the status button lock, unlock or confirm deletion of the record through the binder. Field
' validation requires Processo, DtInizio and a non-empty company GUID.
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Data
Imports Jallavik.ADR.Forms.Helpers
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.ADR.Core.UI

Namespace Properties

<Framework.App.CALVIVANWindowAttribute("ControlloInterno.pro", False)> _
<Framework.App.CALVIVANWindowDescription("ControlloInterno.pro",
                                    "  Tutti;Eventi",
                                    "Controllo documentale",
                                    83)>
Public Class frmProControlloInterno
    Inherits Jallavik.ADR.Forms.Properties.Helpers.frmProControlloInterno

    ''' <summary>
    ''' Status toolbar button returned by proGetStatusButton; stays Nothing when none is available,
    ''' and then no command is treated as a status change.
    ''' </summary>
    Private buStatus As System.Windows.Forms.ToolStripItem

    ''' <summary>
    ''' Shadow-text painter for the date control, created only when the native cue banner cannot be
    ''' set.
    ''' </summary>
    Private cusdtInizio As Framework.UI.ucCustomPaintTextBox

    ''' <summary>
    ''' Decides whether a status change goes ahead: True lets it through, and the Finally block sets
    ''' e.Cancel to the opposite so both always agree. BLO and TER lock the bound controls, DEL asks
    ''' for confirmation, and any other code unlocks them. Example: a value of " del " is trimmed
    ''' and uppercased to DEL.
    ''' </summary>
    Protected Overridable Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) As Boolean

        Dim bRet As Boolean = True

        Try

            ' A Nothing value becomes an empty string, which falls to Case Else and re-enables the
            ' controls.
            Select Case If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant
                Case "BLO", "TER"
                    Me.Binder.EnableControls = False
                Case "DEL"

                    ' The user is asked only if Generate reports that the record's delete message
                    ' was raised.
                    bRet = BaseApp.Current.EventMan.Generate(Me.Current.DeleteErrorCode,
                                                             New String() {Me.Current.DSComplete})

                    If bRet Then
                        ' Only an explicit Yes confirms the deletion; any other answer cancels the
                        ' change and leaves the controls as they were.
                        bRet = (BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.Yes)
                        If bRet Then Me.Binder.EnableControls = False
                    End If
                Case Else
                    Me.Binder.EnableControls = True
            End Select

        Catch ex As Exception
            ' Any exception cancels the command after the error is logged and shown.
            bRet = False
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        Finally
            e.Cancel = Not bRet
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Handles a command only if no other handler has claimed it. It marks the command as managed
    ''' up front, then hands it back if it is not the status button; in that case bRet stays True
    ''' and e.Cancel ends up False.
    ''' </summary>
    Private Sub frmProControlloInterno_ExecuteUICommand(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)

        If Not e.Managed Then

            Dim bRet As Boolean = True
            Dim bDisplay As Boolean = False
            e.Managed = True

            If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then

                bRet = OnExecuteChangingStatus(sender, e)

            Else
                e.Managed = False
            End If

            If Not bRet Then
                e.Cancel = True
                If bDisplay Then BaseApp.Current.EventMan.Display()
            Else
                e.Cancel = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Detaches both handlers, including this one, so neither stays attached after the form closes.
    ''' </summary>
    Private Sub frmProControlloInterno_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        RemoveHandler Me.ExecuteUICommand, AddressOf frmProControlloInterno_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmProControlloInterno_FormClosed_Commands

    End Sub

    ''' <summary>
    ''' Wires the command and close handlers and sizes the toolbar images to the theme's preferred
    ''' toolbar size. It then adds the status button, or hides the bar when there is none.
    ''' </summary>
    Private Sub InitializeCommands()

        Try

            AddHandler Me.ExecuteUICommand, AddressOf frmProControlloInterno_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmProControlloInterno_FormClosed_Commands

            barStatus.ImageScalingSize = Framework.UI.Menu.clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Framework.UI.EasyRender.ApplicationUIElement.Toolbar))

            buStatus = proGetStatusButton("StatoControlloInterno")
            If buStatus IsNot Nothing Then
                barStatus.Items.Add(buStatus)
            Else
                barStatus.Visible = False
            End If

        Catch ex As System.Exception
            ' On failure the handlers are removed again, so a half-initialized form does not react
            ' to commands.
            RemoveHandler Me.ExecuteUICommand, AddressOf frmProControlloInterno_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProControlloInterno_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the record with a fresh GUID and adds it to the context's ControlloInterno set.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean

        Dim idProvenienzaOP As Guid = Guid.Empty

        MyBase.Current = New ControlloInterno
        Me.Current.GUID = Guid.NewGuid

        ' The parent GUID from the opening parameters becomes the company. Without it the company
        ' keeps whatever value the new entity starts with.
        If Parameters.Parameters.TryGetValue(enDefaultParameters.GUIDParent.ToString, idProvenienzaOP) Then
            Me.Current.GUIDP_Azienda = idProvenienzaOP
        End If

        Me.Context.ControlloInterno.Add(Me.Current)

        Parameters.Description = BaseApp.GetString("Nuovo controllo documentale")

        Return True

    End Function

    Protected Overrides Function OnSync() As Boolean

        Dim bRet As Boolean = False

        ' Find returns Nothing for an unknown ObjectGUID, and the method then returns False.
        Me.Current = Me.Context.ControlloInterno.Find(Parameters.ObjectGUID)

        If Me.Current IsNot Nothing Then
            Parameters.Description = BaseApp.GetString("Modifica controllo documentale")
            bRet = True
        End If

        Return bRet

    End Function

    Private Sub priViewLocalizzazione()

        Try

            ' Limits the combo to enabled entries in ascending OrderEU order. These settings are
            ' set before Init, which is the call that loads the combo.
            comLocalizzazione.Filter = " flEnabled = True "
            comLocalizzazione.Sort = " OrderEU ASC "
            comLocalizzazione.Compatibility = "BaseApp"
            comLocalizzazione.ShowDSExtendedValue = True
            comLocalizzazione.Init()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub


    Private Sub priViewAziende()

        Try

            ' A radio column allows a single choice. If Init or Sync fails the grid is disabled
            ' instead of raising, and exceptions are only logged.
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

    ''' <summary>
    ''' Prepares the consultant grid in the same way as the company grid.
    ''' </summary>
    Private Sub priViewConsulenti()

        Try

            grdConsulenti.ColumnCheckVisible = False
            grdConsulenti.ColumnRadioVisible = True
            grdConsulenti.ColumnIconVisible = True

            If grdConsulenti.Init() Then
                If Not grdConsulenti.Sync(Me.Context) Then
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
    ''' Reloads the localization combo whenever an external sync is requested.
    ''' </summary>
    Private Sub frmProControlloInterno_eSyncExternal(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.eSyncExternal

        priViewLocalizzazione()

    End Sub

    Private Sub frmProControlloInterno_eAfterNewItem(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of Entities.Main.ControlloInterno)) Handles Me.eAfterNewItem
        ' The pre-update handler is attached only on this new-item path, not after loading an
        ' existing record.
        AddHandler Me.eBeforeUpdate, AddressOf frmProControlloInterno_eBeforeUpdate
        proViewStatus(buStatus)

        priViewAziende()
        priViewConsulenti()

    End Sub

    Private Sub frmProControlloInterno_eAfterSync(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of Entities.Main.ControlloInterno)) Handles Me.eAfterSync
        proViewStatus(buStatus)

        priViewAziende()
        priViewConsulenti()

    End Sub


    Private Sub frmProControlloInterno_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs)

        If Me.Current IsNot Nothing Then
            ' Replaces the parameters with ones built from the current parameters plus the current
            ' record's GUID.
            Me.Parameters = New OpenProFormEventArgs(Me.Parameters, Me.Current.GUID)
        End If

    End Sub

    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As Framework.UI.Data.FieldValueCancelEventArgs)

        ' Field names are uppercased, so the binder's casing of them does not matter.
        Select Case e.Field.ToUpperInvariant
            Case "PROCESSO", "DTINIZIO"
                ' Whitespace counts as empty: "  " trims to "" and yields a NullValue error.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim)),
                                                                         "ControlloInterno",
                                                                         e.Field,
                                                                         Framework.Core.Log.enFieldErrorType.NullValue)

            Case "GUIDP_AZIENDA"
                ' DirectCast expects a Guid whenever the value is not Nothing.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse DirectCast(e.Value, Guid) = Guid.Empty),
                                                                         "ControlloInterno",
                                                                         e.Field,
                                                                         Framework.Core.Log.enFieldErrorType.NullValue)
        End Select

    End Sub

    ''' <summary>
    ''' After base binding, attaches field validation and locks the controls for records already in
    ''' TER, BLO or DEL. Here the comparison is exact, with no trimming or case change.
    ''' </summary>
    Protected Overrides Sub proBindControls()

        MyBase.proBindControls()

        If Me.Binder IsNot Nothing Then

            AddHandler Me.Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue

            If Me.Current.Stato = "TER" OrElse Me.Current.Stato = "BLO" OrElse Me.Current.Stato = "DEL" Then
                Me.Binder.EnableControls = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets a "(Data del controllo documentale)" cue banner on the date control, falling back to
    ''' the shadow-text painter when the native call fails. It also sets the 24x24 title icon. Both
    ''' steps are skipped in design mode.
    ''' </summary>
    Protected Overrides Sub proInitControls()

        MyBase.proInitControls()

        If BaseApp.DesignMode = False Then

            Dim strCueBanner As String = String.Format("({0})",
                                                       BaseApp.GetString("Data del controllo documentale"))

            If Not Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(comDtInizio, strCueBanner) Then
                cusdtInizio = New Framework.UI.ucCustomPaintTextBox(comDtInizio)
                cusdtInizio.ShadowText = strCueBanner
                cusdtInizio.GetDateTimeValueFromDefaultProperty = False
            End If

            panTitolo.PanelIconImageList = absIconManager.Current.Library(enIconSize.Size24x24)
            panTitolo.PanelIconIndex = enMediumIconType.ControlloInterno

        End If

    End Sub

End Class

End Namespace
