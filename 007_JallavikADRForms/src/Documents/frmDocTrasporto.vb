' Edits one transport document (Trasporto), loaded by GUID together with its rows, and shows a
' grid of companies and a grid of rows. Toolbar commands built from a menu definition arrive
' through ExecuteUICommand and are passed to OnExecuteRowCommand, which adds, removes or resets
' rows. When the selector tool adds a row from an ONU record, a handler attached only for that one
' insert fills the new row. OnSync must set Current first: eAfterSync then sets up both grids, and
' proBindControls reads Current.Stato to decide whether the form stays editable.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Menu
Imports System.Data.Entity

Imports Jallavik.ADR.App
Imports Jallavik.ADR.Forms.Helpers
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Datasets

Namespace Documents

<CALVIVANWindow("Trasporto.doc", False)> _
Partial Public Class frmDocTrasporto
    Inherits Jallavik.ADR.Forms.Documents.Helpers.frmDocTrasporto

    ''' <summary>
    ''' Created only when the native cue banner cannot be set on txtdtDoc; it paints the placeholder
    ''' text for the date box instead.
    ''' </summary>
    Private cusdtDoc As ucCustomPaintTextBox


    '*****************************************************************************************************' 
    '*****************************************************************************************************' 

    Protected Overridable Function OnExecuteRowCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        ' ret starts True, so tbrRowAdd and unknown command names also count as success and
        ' trigger OnIsModiChanged in the Finally block.
        Dim ret As Boolean = True

        Try

            ' tbrRowAdd does not insert a row itself; it asks the selector tool to show Current,
            ' and rows then come back through tbrAddONU.
            Select Case e.Name
                Case "tbrRowAdd"
                    SelectorTool.ShowItem(Current)
                Case "tbrAddONU"
                    ' With no value, or a value that is not an ONURow (the Else branches below), a
                    ' plain empty row is added through grdRows.NewRow.
                    If e.Value IsNot Nothing Then
                        If TypeOf e.Value Is adrdataDataSet.ONURow Then
                            Dim i_ONU As adrdataDataSet.ONURow = e.Value

                            ' The sender is the tool form; its parameters supply the quantity and
                            ' physical state only when it implements IFormManagerSupport,
                            ' otherwise those keep their defaults.
                            Dim fSupport As IFormManagerSupport(Of OpenToolsFormEventArgs) = If(TypeOf sender Is IFormManagerSupport(Of OpenToolsFormEventArgs), DirectCast(sender, IFormManagerSupport(Of OpenToolsFormEventArgs)), Nothing)

                            ' imposto il caricamento dei dati e lo sblocco della maschera
                            Dim afterNewItem As EventHandler(Of CancelEventArgs(Of TrasportoRiga)) = Sub(sender2 As Object, args2 As CancelEventArgs(Of TrasportoRiga))
                                                                  ' Runs inside NewRow when eAfterNewItem fires,
                                                                  ' copying the chosen ONU record onto the new
                                                                  ' TrasportoRiga; a cancelled or empty item is left
                                                                  ' untouched.
                                                                  If Not args2.Cancel AndAlso args2.Value IsNot Nothing Then

                                                                      ' An empty Localisation means "IT"; otherwise it is
                                                                      ' upper-cased, so "en" becomes "EN" and selects the
                                                                      ' Description branch below.
                                                                      Dim lng As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)

                                                                      Dim qta As Decimal = 0
                                                                      If fSupport IsNot Nothing Then
                                                                          Dim value1 As Object = Nothing
                                                                          Dim value2 As Object = Nothing

                                                                          ' A non-numeric QTA leaves qta at 0 and a negative
                                                                          ' one is clamped to 0: "-3" gives 0, while "12.5"
                                                                          ' gives 12.5.
                                                                          If fSupport.Parameters.Parameters.TryGetValue("QTA", value1) Then
                                                                              If IsNumeric(value1) Then qta = CDec(value1)
                                                                              If qta < 0 Then qta = 0
                                                                          End If

                                                                          ' The physical state is taken only from a
                                                                          ' DataRowView, using its "Text" column.
                                                                          If fSupport.Parameters.Parameters.TryGetValue("StatoFisico", value2) AndAlso value2 IsNot Nothing AndAlso TypeOf value2 Is DataRowView Then

                                                                              Dim drv As DataRowView = value2

                                                                              args2.Value.StatoFisico = drv("Text").ToString
                                                                          End If

                                                                      End If

                                                                      ' Ordine must fit in a byte: with 0 rows it becomes
                                                                      ' 1, with 252 rows 253, and from 253 rows on every
                                                                      ' new row gets 254.
                                                                      args2.Value.Ordine = CByte(If(grdRows.Items.Count < 253, grdRows.Items.Count + 1, 254))
                                                                      args2.Value.IDONU = CInt(i_ONU.ID)
                                                                      args2.Value.ONU = i_ONU.ONU

                                                                      ' Italian always uses ONUDS; any other language
                                                                      ' prefers Description and falls back to ONUDS when
                                                                      ' Description is null.
                                                                      If lng = "IT" Then
                                                                          args2.Value.ONUDS = i_ONU.ONUDS.ToUpperInvariant
                                                                      Else
                                                                          args2.Value.ONUDS = If(i_ONU.IsDescriptionNull, i_ONU.ONUDS.ToUpperInvariant, i_ONU.Description.ToUpperInvariant)
                                                                      End If
                                                                      args2.Value.Classe = If(i_ONU.IsClasseNull, Nothing, i_ONU.Classe)
                                                                      args2.Value.GI = If(i_ONU.IsGINull, Nothing, i_ONU.GI)
                                                                      args2.Value.Kemler = If(i_ONU.IsKemlerNull, Nothing, i_ONU.Kemler)
                                                                      ' Empty labels are stored as Nothing, the same as a
                                                                      ' database null.
                                                                      args2.Value.Etichetta1 = If(i_ONU.IsEtichetta1Null OrElse String.IsNullOrEmpty(i_ONU.Etichetta1), Nothing, i_ONU.Etichetta1)
                                                                      args2.Value.Etichetta2 = If(i_ONU.IsEtichetta2Null OrElse String.IsNullOrEmpty(i_ONU.Etichetta2), Nothing, i_ONU.Etichetta2)
                                                                      args2.Value.Etichetta3 = If(i_ONU.IsEtichetta3Null OrElse String.IsNullOrEmpty(i_ONU.Etichetta3), Nothing, i_ONU.Etichetta3)
                                                                      args2.Value.Etichetta4 = If(i_ONU.IsEtichetta4Null OrElse String.IsNullOrEmpty(i_ONU.Etichetta4), Nothing, i_ONU.Etichetta4)

                                                                      ' A null CT becomes 0.
                                                                      args2.Value.CT = CInt(If(i_ONU.IsCTNull, 0, i_ONU.CT))

                                                                      ' The coefficient is used only when it is present
                                                                      ' and numeric, and it is converted to an integer;
                                                                      ' otherwise it is 0.
                                                                      If Not i_ONU.IsCoefficienteNull AndAlso IsNumeric(i_ONU.Coefficiente) Then
                                                                          args2.Value.Coefficiente = CInt(i_ONU.Coefficiente)
                                                                      Else
                                                                          args2.Value.Coefficiente = 0
                                                                      End If

                                                                      args2.Value.Qta = CDec(qta)
                                                                      ' QTACalc is the quantity times the coefficient,
                                                                      ' e.g. 10 × 3 = 30; it is 0 whenever the coefficient
                                                                      ' is missing.
                                                                      args2.Value.QTACalc = args2.Value.Qta * args2.Value.Coefficiente

                                                                      args2.Value.QTAMax = If(i_ONU.IsQTAMaxNull, Nothing, i_ONU.QTAMax)

                                                                      args2.Value.Divieto = CByte(If(i_ONU.IsDivietoNull, 0, i_ONU.Divieto))
                                                                      args2.Value.IDRevisione = CInt(If(i_ONU.IsIDRevisioneNull, 0, i_ONU.IDRevisione))

                                                                      args2.Value.Localizzazione = lng
                                                                  End If
                                                              End Sub
                            ' The filler is attached only around this single NewRow call, and
                            ' Finally removes it even if NewRow throws. This keeps it from
                            ' stacking on repeated commands and from filling rows added by other
                            ' paths with this ONU's data.
                            AddHandler grdRows.eAfterNewItem, afterNewItem
                            Try
                                ret = grdRows.NewRow
                            Finally
                                RemoveHandler grdRows.eAfterNewItem, afterNewItem
                            End Try
                        Else
                            ret = grdRows.NewRow
                        End If
                    Else
                        ret = grdRows.NewRow
                    End If
                Case "tbrRowDel"
                    ' The result from the grid becomes the command result, so a failed removal
                    ' cancels the command.
                    ret = grdRows.RemoveRow

                Case "tbrRowDefault"
                    ret = grdRows.SetDefaultRows

                ' An unknown name is handed back as not managed, so the caller can let other
                ' handlers process it.
                Case Else
                    e.Managed = False
            End Select

        Catch ex As Exception
            ' The error goes to EventMan; the caller displays it because ret is False.
            ret = False

            BaseApp.Current.EventMan.Generate(ex)
        Finally
            ' Listeners learn of a modification only when the command succeeded.
            If ret Then
                OnIsModiChanged()
            End If
        End Try

        Return ret
    End Function

    Private Sub frmDocTrasporto_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)

        ' Acts only on commands that no earlier subscriber has already handled.
        If Not e.Managed Then
            Dim ret As Boolean = True
            Dim log As Boolean = False

            ' Claimed in advance and released below when the name is not a row command.
            e.Managed = True

            ' The "tbrRow" prefix covers tbrRowAdd, tbrRowDel and tbrRowDefault; tbrAddONU lacks
            ' that prefix and is listed separately.
            If (e.Name.StartsWith("tbrRow") Or e.Name = "tbrAddONU") Then
                ret = OnExecuteRowCommand(sender, e)

                ' Errors are shown only when a row command failed, because that is when
                ' OnExecuteRowCommand has generated them.
                log = Not ret
            Else
                e.Managed = False
            End If

            ' For commands that are not row commands ret stays True, so Cancel is cleared.
            If Not ret Then
                e.Cancel = True

                If log Then
                    BaseApp.Current.EventMan.Display()
                End If
            Else

                e.Cancel = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Undoes the subscriptions made in InitializeCommands, including this handler itself, when the
    ''' form closes.
    ''' </summary>
    Private Sub frmDocTrasporto_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        RemoveHandler ExecuteUICommand, AddressOf frmDocTrasporto_ExecuteUICommand
        RemoveHandler FormClosed, AddressOf frmDocTrasporto_FormClosed_Commands
    End Sub

    Private Sub InitializeCommands()
        ' The toolbar stays hidden unless the "TRA.DOC.BAR.TABLE" menu definition yields at least
        ' one item.
        barRows.Visible = False

        Try

            AddHandler ExecuteUICommand, AddressOf frmDocTrasporto_ExecuteUICommand
            AddHandler FormClosed, AddressOf frmDocTrasporto_FormClosed_Commands

            Dim items As ToolStripItem() = clContextMenuManager.CreateItems("TRA.DOC.BAR.TABLE", Nothing, Me)

            If items IsNot Nothing AndAlso items.Length > 0 Then

                ' The image scaling is set before the items are added, using the theme's preferred
                ' size for context menus.
                barRows.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Framework.UI.EasyRender.ApplicationUIElement.ContextMenu))
                barRows.Items.AddRange(items)

                barRows.Visible = True
            End If

        Catch ex As Exception

            ' If building the toolbar fails, both subscriptions are removed so commands are no
            ' longer routed to this form.
            RemoveHandler ExecuteUICommand, AddressOf frmDocTrasporto_ExecuteUICommand
            RemoveHandler FormClosed, AddressOf frmDocTrasporto_FormClosed_Commands

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    '*****************************************************************************************************' 

#Region " Commands "

    ''' <summary>
    ''' The selector tool form, cached after it is first opened successfully.
    ''' </summary>
    Private _frmTool As IFormManagerToolSupport(Of OpenToolsFormEventArgs)
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectorTool() As IFormManagerToolSupport(Of OpenToolsFormEventArgs)
        Get
            ' The tool is opened lazily. If OpenTool fails or returns a form that is not a tool,
            ' the field stays Nothing, the getter returns Nothing, and the next access tries
            ' again.
            If _frmTool Is Nothing Then
                Dim args As New OpenToolsFormEventArgs(Me, "ONUDocRelazioneIncidenteRiga") With {.Description = BaseApp.GetString("Seleziona ed aggiungi una o più materie ONU trasportate")}
                Dim ret As Tuple(Of Boolean, Form) = Jallavik.Framework.UI.FormManager.FormManager.Current.OpenTool(Of Form)(args)

                If ret.Item1 AndAlso ret.Item2 IsNot Nothing AndAlso TypeOf ret.Item2 Is IFormManagerToolSupport(Of OpenToolsFormEventArgs) Then
                    _frmTool = DirectCast(ret.Item2, IFormManagerToolSupport(Of OpenToolsFormEventArgs))
                End If
            End If

            Return _frmTool
        End Get
        Protected Set(ByVal value As IFormManagerToolSupport(Of OpenToolsFormEventArgs))
            ' Any previous tool form is closed before it is replaced.
            If _frmTool IsNot Nothing AndAlso TypeOf _frmTool Is Form Then
                Dim toolForm As Form = DirectCast(_frmTool, Form)

                toolForm.Close()
                _frmTool = Nothing
            End If

            _frmTool = value
        End Set
    End Property

#End Region

    '*****************************************************************************************************' 

    Protected Overrides Function OnNewItem() As Boolean
        ' Returning False means this form never creates a new document on its own.
        Return False
    End Function

    Protected Overrides Function OnSync() As Boolean
        Dim ret As Boolean = False

        ' Include loads TrasportoRiga eagerly, so the rows grid can work with Current's rows.
        Dim query = Context.Trasporto.Include(Function(t) t.TrasportoRiga)
        ' SingleOrDefault yields Nothing when no document has the GUID and throws when more than
        ' one does.
        Dim obj = (From tr As Trasporto In query _
                Where tr.GUID = Parameters.ObjectGUID _
            Select tr).SingleOrDefault

        Current = obj

        If Current IsNot Nothing Then
            ' The caption is the CI code, or the localized "Trasporto" when CI is empty or no
            ' document was found.
            Parameters.Description = If(String.IsNullOrEmpty(Current.CI), BaseApp.GetString("Trasporto"), Current.CI)

            ret = True
        Else
            Parameters.Description = BaseApp.GetString("Trasporto")
        End If

        Return ret
    End Function

    '*****************************************************************************************************'

    Private Sub priViewAziende()

        Try
            ' Radio buttons are shown instead of check boxes, so only one company can be picked.
            grdAziende.ColumnCheckVisible = False
            grdAziende.ColumnRadioVisible = True
            grdAziende.ColumnIconVisible = True

            ' The grid is disabled rather than left editable when either initialization or syncing
            ' fails.
            If grdAziende.Init Then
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

    Private Sub priViewRighe()
        Try
            ' The rows grid shares the form's Context and parent, so new rows attach to the loaded
            ' document.
            If grdRows.Context IsNot Context Then
                grdRows.Context = Context
            End If
            If grdRows.CurrentParent IsNot Current Then grdRows.CurrentParent = Current

            ' The lambdas are attached only before the first Init, so later syncs do not add
            ' duplicate handlers.
            If Not grdRows.isInit Then
                AddHandler grdRows.eIsModiChanged, Sub(sender, e) OnIsModiChanged()
                ' This permanent handler runs alongside the temporary ONU filler attached in
                ' OnExecuteRowCommand.
                AddHandler grdRows.eAfterNewItem, Sub(sender As Object, e As CancelEventArgs(Of TrasportoRiga)) If Not e.Cancel Then OnIsModiChanged()

            End If

            If grdRows.Init Then
                grdRows.Sync()
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    '*****************************************************************************************************' 

    Private Sub frmDocTrasporto_eAfterSync(ByVal sender As System.Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.Trasporto)) Handles Me.eAfterSync
        ' The grids are filled only after a sync that was not cancelled; the eBeforeUpdate
        ' subscription is removed in the Closed handler.
        If Not e.Cancel Then
            AddHandler eBeforeUpdate, AddressOf frmDocTrasporto_eBeforeUpdate

            priViewAziende()
            priViewRighe()
        End If
    End Sub

    Private Sub frmDocTrasporto_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Private Sub frmDocTrasporto_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
        RemoveHandler eBeforeUpdate, AddressOf frmDocTrasporto_eBeforeUpdate
    End Sub

    '*****************************************************************************************************' 

    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)

        ' Field names are compared in upper case, so their casing in the binder does not matter.
        Select Case e.Field.ToUpperInvariant

            Case "CI", "TIPO"
                ' A value that is blank or only whitespace counts as missing.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "Trasporto", e.Field, enFieldErrorType.NullValue)
            Case "GUIDP_AZIENDA"
                ' Guid.Empty counts as no company selected.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, "Trasporto", e.Field, enFieldErrorType.NullValue)
            Case "DTINIZIO"

                ' Checked only when an end date exists: a start on the 10th with an end on the 5th
                ' is reported, using the NullValue error type.
                If e.Value IsNot Nothing AndAlso Current.dtFine.HasValue Then
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Current.dtFine, "Trasporto", e.Field, enFieldErrorType.NullValue)
                End If
        End Select

    End Sub

    Private Sub binder_eEnablingControl(ByVal sender As Object, ByVal e As EnablingControlEventArgs)
        ' Only this form's binder is followed, so the rows toolbar and grid are enabled and
        ' disabled together with the bound fields.
        If sender Is Binder Then

            barRows.Enabled = e.NewValue
            grdRows.Enabled = e.NewValue

        End If
    End Sub

    '*****************************************************************************************************' 

    Private Sub T1_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles T1.Selecting
        If e.Action = TabControlAction.Selecting Then

            ' Selecting tab P2 raises the app indicator "HTML_frmEditScheda_P2_Selected".
            If e.TabPage Is P2 Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_P2_Selected")
            End If

        End If
    End Sub

    '*****************************************************************************************************'

    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()

        ' The handlers are attached after base binding. Current must already be set by OnSync,
        ' because Stato is read here.
        If Binder IsNot Nothing Then
            AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
            AddHandler Binder.eEnablingControl, AddressOf binder_eEnablingControl

            ' Documents in state TER, INU or DEL open read-only.
            If Current.Stato = "TER" OrElse Current.Stato = "INU" OrElse Current.Stato = "DEL" Then
                Binder.EnableControls = False
            End If
        End If
    End Sub

    Protected Overrides Sub proInitControls()
        ' Layout is suspended while the controls are set up, and Finally resumes it even after an
        ' error.
        SuspendLayout()

        Try

            If Not BaseApp.DesignMode Then
                Dim cueText As String = String.Format("({0})", BaseApp.GetString("Data trasporto"))

                ' The native cue banner is tried first; when it returns False, a custom-painted
                ' shadow text is used instead.
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtdtDoc, cueText) Then

                    cusdtDoc = New ucCustomPaintTextBox(txtdtDoc)
                    cusdtDoc.ShadowText = cueText
                    cusdtDoc.GetDateTimeValueFromDefaultProperty = False
                End If
            End If

            ' The base initialization runs after the cue text is in place.
            MyBase.proInitControls()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ResumeLayout(False)
            PerformLayout()
        End Try
    End Sub

End Class

End Namespace
