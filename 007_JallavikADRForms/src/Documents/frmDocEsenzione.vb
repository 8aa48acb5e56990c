' Drives a form that edits an exemption calculation (DocEsenzione) attached to a parent document.
' OnSync loads the record through the Entity Framework context, and the eAfterSync handler then
' creates the report manager, fills the company, consultant and item-row grids, and finally
' recomputes the header outcome and quantity. Row toolbar commands arrive through
' ExecuteUICommand. Adding an ONU material temporarily hooks the row grid's before/after new-item
' events, so a compatibility check can veto the row and the new row is filled from the ONU data
' row and the selector tool's parameters. Selecting the preview tab builds the report preview once
' and refreshes it on later visits, and handlers attached during setup are detached on close.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Extensions
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events

Namespace Documents
<CALVIVANWindowDescription("DocEsenzione.doc", "  Tutti;Documenti", "Calcolo esenzione", 24)>
<CALVIVANWindow("DocEsenzione.doc", False)>
<CALVIVANWindow("Doc.ESE.doc", False)>
Public Class frmDocEsenzione
    Inherits Helpers.frmDocEsenzione

#Region "Controls Events"

    ''' <summary>
    ''' Handles the row toolbar commands. The command is marked as managed at once, and the check at
    ''' entry makes an already managed command a no-op. Names not recognised here set Managed back
    ''' to False. The outcome goes to e.Cancel, and on failure the event manager's pending message
    ''' is displayed only when a grid operation was attempted (boNeedRefresh True).
    ''' </summary>
    Private Sub frmDocEsenzione_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

        If Not e.Managed Then

            Dim boNeedRefresh As Boolean = False
            Dim boResult As Boolean = True

            e.Managed = True

            ' Only names starting with "tbrRow", or exactly "tbrAddONU", enter the switch. A name
            ' such as "tbrRowFoo" reaches Case Else and is released as unmanaged.
            If e.Name.StartsWith("tbrRow") Or e.Name = "tbrAddONU" Then

                Select Case e.Name

                    Case "tbrRowAdd"

                        ' Adds no row by itself: it only opens the lazily created selector tool
                        ' for the current record, and boResult stays True.
                        If SelectorTool IsNot Nothing Then SelectorTool.ShowItem(Current)

                    Case "tbrAddONU"

                        ' With an ONU data row as value, NewRow is wrapped by two temporary
                        ' handlers that validate and fill the row. Any other value falls to the
                        ' plain NewRow branch below.
                        If e.Value IsNot Nothing AndAlso TypeOf e.Value Is adrdataDataSet.ONURow Then

                            ' tcp is Nothing when the sender lacks this interface; the quantity
                            ' then stays 0 and no physical state is copied.
                            Dim tcp As IFormManagerSupport(Of OpenToolsFormEventArgs) = TryCast(sender, IFormManagerSupport(Of OpenToolsFormEventArgs))

                            Dim rwOnu = CType(e.Value, adrdataDataSet.ONURow)

                            ' Runs before the grid creates the row. A non-zero ErrorCode from
                            ' CheckCompatibility raises an event message, which carries the ONU
                            ' code and details when details are present. If Generate returns
                            ' False, nothing is shown and the row is not cancelled.
                            Dim hBeforeNewItem As EventHandler(Of System.ComponentModel.CancelEventArgs) =
                                Sub(sender1 As Object, args1 As System.ComponentModel.CancelEventArgs)

                                    Dim cs1 As DocEsenzioneCheckResult = Current.Doc.DocEsenzione.CheckCompatibility(rwOnu)
                                    If cs1 IsNot Nothing AndAlso cs1.ErrorCode <> 0 Then

                                        Dim blnResult As Boolean = False

                                        If String.IsNullOrEmpty(cs1.Details) Then
                                            blnResult = BaseApp.Current.EventMan.Generate(cs1.ErrorCode)
                                        Else
                                            blnResult = BaseApp.Current.EventMan.Generate(cs1.ErrorCode, rwOnu.ONU, cs1.Details)
                                        End If

                                        If blnResult Then
                                            Dim msgResult As enMsgBoxResult = BaseApp.Current.EventMan.Display
                                            ' Confirmable issues keep the row only on a Yes or OK
                                            ' answer; any other answer, and every non-confirmable
                                            ' issue, cancels the insertion.
                                            If cs1.UserConfirm Then 'Va richiesta la conferma dell'utente
                                                args1.Cancel = Not (msgResult = enMsgBoxResult.Yes Or msgResult = enMsgBoxResult.OK)
                                            Else
                                                args1.Cancel = True
                                            End If
                                            ' The message was already displayed here, so clearing
                                            ' the flag stops the end of the command handler from
                                            ' displaying it a second time.
                                            boNeedRefresh = False
                                        End If
                                    End If

                                End Sub

                            ' Runs after the grid creates the entity, and fills it from the ONU
                            ' row only when the insertion was not cancelled.
                            Dim hAfterNewItem As EventHandler(Of CancelEventArgs(Of DocEsenzione)) =
                                Sub(sender2 As Object, args2 As CancelEventArgs(Of DocEsenzione))

                                    If Not args2.Cancel AndAlso args2.Value IsNot Nothing Then

                                        ' An empty localisation defaults to "IT"; otherwise it is
                                        ' upper-cased, so "en" becomes "EN".
                                        Dim strLocalizzazione As String = If(String.IsNullOrEmpty(Current.Localizzazione), "IT", Current.Localizzazione.ToUpperInvariant)
                                        Dim decQta As Decimal = 0

                                        If tcp IsNot Nothing Then

                                            Dim objQta As Object = Nothing
                                            Dim objStatoFisico As Object = Nothing

                                            ' A non-numeric QTA keeps 0, and negatives are
                                            ' clamped, so -5 becomes 0.
                                            If tcp.Parameters.Parameters.TryGetValue("QTA", objQta) Then
                                                If IsNumeric(objQta) Then
                                                    decQta = CDec(objQta)
                                                End If
                                                If decQta < 0 Then
                                                    decQta = 0
                                                End If
                                            End If

                                            ' Only a DataRowView is accepted. Its Text,
                                            ' ImageLibraryKey and ToolTipText columns become
                                            ' StatoFisico, UMCI and UMDS.
                                            If tcp.Parameters.Parameters.TryGetValue("StatoFisico", objStatoFisico) AndAlso objStatoFisico IsNot Nothing AndAlso TypeOf objStatoFisico Is DataRowView Then
                                                Dim rwStatoFisico As DataRow = CType(objStatoFisico, DataRowView).Row
                                                args2.Value.StatoFisico = rwStatoFisico("Text").ToString
                                                args2.Value.UMCI = rwStatoFisico("ImageLibraryKey").ToString
                                                args2.Value.UMDS = rwStatoFisico("ToolTipText").ToString
                                            End If

                                        End If

                                        args2.Value.Selezionato = True
                                        ' Ordine is a Byte and is capped: with 10 rows it is 11,
                                        ' with 252 rows it is 253, and from 253 rows on it is
                                        ' always 254.
                                        args2.Value.Ordine = CByte(If(grdRows.Items.Count < 253, grdRows.Items.Count + 1, 254))
                                        args2.Value.IDONU = CInt(rwOnu.ID)
                                        args2.Value.ONU = rwOnu.ONU
                                        ' Italian uses ONUDS. Other localisations use Description,
                                        ' falling back to ONUDS when Description is null. Both are
                                        ' upper-cased.
                                        If strLocalizzazione = "IT" Then
                                            args2.Value.ONUDS = rwOnu.ONUDS.ToUpperInvariant
                                        Else
                                            args2.Value.ONUDS = If(rwOnu.IsDescriptionNull, rwOnu.ONUDS.ToUpperInvariant, rwOnu.Description.ToUpperInvariant)
                                        End If
                                        args2.Value.Classe = If(rwOnu.IsClasseNull, Nothing, rwOnu.Classe)
                                        args2.Value.GI = If(rwOnu.IsGINull, Nothing, rwOnu.GI)
                                        args2.Value.Kemler = If(rwOnu.IsKemlerNull, Nothing, rwOnu.Kemler)
                                        ' Null or empty labels are all stored as Nothing, never as
                                        ' an empty string.
                                        args2.Value.Etichetta1 = If(rwOnu.IsEtichetta1Null OrElse String.IsNullOrEmpty(rwOnu.Etichetta1), Nothing, rwOnu.Etichetta1)
                                        args2.Value.Etichetta2 = If(rwOnu.IsEtichetta2Null OrElse String.IsNullOrEmpty(rwOnu.Etichetta2), Nothing, rwOnu.Etichetta2)
                                        args2.Value.Etichetta3 = If(rwOnu.IsEtichetta3Null OrElse String.IsNullOrEmpty(rwOnu.Etichetta3), Nothing, rwOnu.Etichetta3)
                                        args2.Value.Etichetta4 = If(rwOnu.IsEtichetta4Null OrElse String.IsNullOrEmpty(rwOnu.Etichetta4), Nothing, rwOnu.Etichetta4)
                                        args2.Value.CT = CInt(If(rwOnu.IsCTNull, 0L, rwOnu.CT))
                                        ' A null or non-numeric coefficient becomes 0, which makes
                                        ' QTACalc 0 as well. For example, QTA 2.5 with coefficient
                                        ' 4 gives QTACalc 10.
                                        If Not rwOnu.IsCoefficienteNull AndAlso IsNumeric(rwOnu.Coefficiente) Then
                                            args2.Value.Coefficiente = CInt(rwOnu.Coefficiente)
                                        Else
                                            args2.Value.Coefficiente = 0
                                        End If
                                        args2.Value.QTA = decQta
                                        args2.Value.QTACalc = decQta * args2.Value.Coefficiente
                                        ' A null maximum ends up as 0 after CDec.
                                        args2.Value.QTAMax = CDec(If(rwOnu.IsQTAMaxNull, Nothing, rwOnu.QTAMax))
                                        args2.Value.Divieto = CByte(If(rwOnu.IsDivietoNull, 0L, rwOnu.Divieto))
                                        args2.Value.IDRevisione = CInt(If(rwOnu.IsIDRevisioneNull, 0L, rwOnu.IDRevisione))
                                        args2.Value.Localizzazione = strLocalizzazione

                                    End If

                                End Sub

                            ' Both handlers are attached only for this one NewRow call. The
                            ' Finally block removes them even if NewRow throws, so later
                            ' insertions are not checked or filled this way.
                            AddHandler grdRows.eBeforeNewItem, hBeforeNewItem
                            AddHandler grdRows.eAfterNewItem, hAfterNewItem

                            boNeedRefresh = True
                            Try
                                boResult = grdRows.NewRow
                            Finally
                                RemoveHandler grdRows.eBeforeNewItem, hBeforeNewItem
                                RemoveHandler grdRows.eAfterNewItem, hAfterNewItem
                            End Try
                            ' After a successful insertion, the header is recomputed with a forced
                            ' update so the outcome reflects the new row.
                            If boResult Then
                                priViewTestata(True)
                            End If

                        Else

                            ' Without an ONU row, a blank row is added with no compatibility
                            ' check.
                            boResult = grdRows.NewRow
                            boNeedRefresh = True

                        End If

                    Case "tbrRowDel"

                        boResult = grdRows.RemoveRow
                        boNeedRefresh = True

                    Case "tbrRowDefault"

                        boResult = grdRows.SetDefaultRows
                        boNeedRefresh = True

                    Case Else
                        e.Managed = False

                End Select
            Else
                e.Managed = False
            End If

            ' A failed operation cancels the command. The pending message is shown only if a grid
            ' call ran and no message was already displayed.
            If Not boResult Then
                e.Cancel = True
                If boNeedRefresh Then BaseApp.Current.EventMan.Display()
            Else
                e.Cancel = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Detaches the command handler and this handler itself, so the form holds neither subscription
    ''' after closing.
    ''' </summary>
    Private Sub frmDocEsenzione_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)

        RemoveHandler ExecuteUICommand, AddressOf frmDocEsenzione_ExecuteUICommand
        RemoveHandler FormClosed, AddressOf frmDocEsenzione_FormClosed_Commands

    End Sub

    ''' <summary>
    ''' The row toolbar stays hidden unless the context menu manager returns items for
    ''' "ESE.DOC.BAR.TABLE". If building it throws, both handlers are detached again, so no command
    ''' is handled, and the error is logged.
    ''' </summary>
    Private Sub InitializeCommands()

        barRows.Visible = False

        Try

            AddHandler ExecuteUICommand, AddressOf frmDocEsenzione_ExecuteUICommand
            AddHandler FormClosed, AddressOf frmDocEsenzione_FormClosed_Commands

            Dim args() As ToolStripItem = clContextMenuManager.CreateItems("ESE.DOC.BAR.TABLE", Nothing, Me)

            If args IsNot Nothing AndAlso args.Length > 0 Then
                ' Icon scaling follows the theme's preferred toolbar image size before the items
                ' are added.
                barRows.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Jallavik.Framework.UI.EasyRender.ApplicationUIElement.ToolBar))
                barRows.Items.AddRange(args)
                barRows.Visible = True
            End If

        Catch ex As Exception

            RemoveHandler ExecuteUICommand, AddressOf frmDocEsenzione_ExecuteUICommand
            RemoveHandler FormClosed, AddressOf frmDocEsenzione_FormClosed_Commands

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

#End Region

#Region "Structure"

    ''' <summary>
    ''' Report data cache, created on first use as an adrmanDataSet and emptied whenever the
    ''' modification state changes.
    ''' </summary>
    Private dsLocalCache As DataSet
    Private frmSelectorTool As IFormManagerToolSupport(Of OpenToolsFormEventArgs)

    ''' <summary>
    ''' Lazily creates the cache on first read, so report preparation never receives Nothing unless
    ''' a subclass assigns it.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Overloads Property LocalCache As DataSet
        Get
            If dsLocalCache Is Nothing Then
                dsLocalCache = New adrmanDataSet
            End If
            Return dsLocalCache
        End Get
        Protected Set(value As DataSet)
            dsLocalCache = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the "ONUDocEsenzione" tool on first access through FormManager.OpenTool. If opening
    ''' fails, or the result is not a tool form, the property returns Nothing and the next access
    ''' tries again.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Overloads Property SelectorTool As IFormManagerToolSupport(Of OpenToolsFormEventArgs)
        Get
            If frmSelectorTool Is Nothing Then
                Dim args As OpenToolsFormEventArgs = New OpenToolsFormEventArgs(Me, "ONUDocEsenzione") With {
                    .Description = BaseApp.GetString("Seleziona una materia ONU da inserire nel calcolo")
                }
                Dim result As Tuple(Of Boolean, Form) = Jallavik.Framework.UI.FormManager.FormManager.Current.OpenTool(Of Form)(args)
                If result.Item1 AndAlso result.Item2 IsNot Nothing AndAlso TypeOf result.Item2 Is IFormManagerToolSupport(Of OpenToolsFormEventArgs) Then
                    frmSelectorTool = CType(result.Item2, IFormManagerToolSupport(Of OpenToolsFormEventArgs))
                End If
            End If
            Return frmSelectorTool
        End Get
        Protected Set(value As IFormManagerToolSupport(Of OpenToolsFormEventArgs))
            ' The setter closes the previous tool only when it is a Form, then stores the new
            ' value.
            If frmSelectorTool IsNot Nothing AndAlso TypeOf frmSelectorTool Is Form Then
                CType(frmSelectorTool, Form).Close()
                frmSelectorTool = Nothing
            End If
            frmSelectorTool = value
        End Set
    End Property

#End Region

#Region "Report"

    ''' <summary>
    ''' cusdtDoc paints the date placeholder when the native cue banner cannot be set. uPrw keeps
    ''' the preview control so it is built only once.
    ''' </summary>
    Private cusdtDoc As ucCustomPaintTextBox
    Private uPrw As Jallavik.ADR.Reports.ucPreview

#End Region

    ''' <summary>
    ''' On the first call it picks the "ESE" report, prepares its data and builds the preview inside
    ''' tab P5. Later calls re-prepare with the stored parameters and refresh. It returns False when
    ''' there is no manager, no preview capability, no report, preparation is refused or an
    ''' exception occurs; T1_Selecting then cancels the tab switch.
    ''' </summary>
    Public Overridable Function PrintPreviewControl() As Boolean

        Dim ret As Boolean = False

        Try

            If ReportManager IsNot Nothing AndAlso ReportManager.CanPrintPreview Then

                If uPrw Is Nothing Then

                    Dim rwRep As DataRow = ReportManager.ChooseReportFromOggetto("ESE")

                    If rwRep IsNot Nothing Then

                        If ReportManager.OnPreparingDataForReport(New ReportManagerParametersCancelEventArgs(rwRep)) Then

                            uPrw = CType(ReportManager.PrintPreviewControl(P5), Jallavik.ADR.Reports.ucPreview)
                            ret = uPrw IsNot Nothing
                        End If

                    End If

                Else
                    If ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
                        uPrw.RefreshReport()
                        ret = True
                    End If
                End If

            End If

        Catch ex As Exception

            ret = False

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Always refuses to create a new record from this form.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Without ObjectParent, ObjectGUID is the exemption's own GUID, and SingleOrDefault yields
    ''' Nothing on no match and throws on several. With a parent, ObjectGUID is the parent document:
    ''' all its exemption rows are loaded into the context and the first tracked one becomes
    ''' Current. The result is True only when Current is set.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean

        Dim ret As Boolean = False

        If String.IsNullOrEmpty(Parameters.ObjectParent) Then

            Dim qry = From esenzione In Context.DocEsenzione.Include(Function(d) d.Doc)
                      Where esenzione.GUID = Parameters.ObjectGUID
                      Select esenzione

            Current = qry.SingleOrDefault

        Else

            Dim qry = From esenzione In Context.DocEsenzione.Include(Function(d) d.Doc)
                      Where esenzione.GUIDP_Doc = Parameters.ObjectGUID
                      Select esenzione
                      Order By esenzione.Localizzazione, esenzione.Selezionato

            qry.Load()

            ' If nothing is tracked locally, Current keeps its previous value.
            If Context.DocEsenzione.Local.Count > 0 Then
                Current = Context.DocEsenzione.Local.FirstOrDefault
            End If

        End If

        proSetDescription()

        If Current IsNot Nothing Then
            ret = True
        End If

        Return ret

    End Function

#Region "Grid"

    ''' <summary>
    ''' Sets up the company grid as a single-choice list with icons. A failed Init or Sync disables
    ''' the grid instead of failing, and exceptions are only logged.
    ''' </summary>
    Private Sub priViewAziende()

        Try

            grdAziende.ColumnCheckVisible = False
            grdAziende.ColumnRadioVisible = True
            grdAziende.ColumnIconVisible = True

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

    ''' <summary>
    ''' Same pattern as the company grid, applied to the consultant grid.
    ''' </summary>
    Private Sub priViewConsulenti()

        Try

            grdConsulenti.ColumnCheckVisible = False
            grdConsulenti.ColumnRadioVisible = True
            grdConsulenti.ColumnIconVisible = True

            If grdConsulenti.Init Then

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
    ''' Binds the row grid to the form's context and the current parent document on each call.
    ''' Handlers are added only while the grid is not yet initialised, so repeated syncs do not
    ''' stack subscriptions.
    ''' </summary>
    Private Sub priViewRighe()

        Try

            If grdRows.Context IsNot Context Then grdRows.Context = Context

            If grdRows.CurrentParent IsNot Current.Doc Then
                grdRows.CurrentParent = Current.Doc
            End If

            If Not grdRows.isInit Then

                ' Any change in the grid's modification state marks the form and forces the header
                ' outcome to be recalculated.
                AddHandler grdRows.eIsModiChanged, Sub(sender As Object, e As EventArgs)
                                                       OnIsModiChanged()
                                                       priViewTestata(True)
                                                   End Sub

                ' This handler also runs alongside the temporary ONU handler and marks the form
                ' modified for every insertion that is not cancelled.
                AddHandler grdRows.eAfterNewItem, Sub(sender As Object, e As CancelEventArgs(Of DocEsenzione))
                                                      If Not e.Cancel Then
                                                          OnIsModiChanged()
                                                      End If
                                                  End Sub

            End If

            If grdRows.Init Then
                grdRows.Sync()
            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Shows "Calcolo vuoto" and "N.D." unless UpdateHeader reports a positive quantity. In that
    ''' case the localised DivietoDS text and the quantity are shown; for example, Item1 = 0 keeps
    ''' both placeholders. Errors are logged and leave the labels unchanged.
    ''' </summary>
    Private Sub priViewTestata(boForceUpdate As Boolean)
        Try
            '1.1.3.6.2	calcolo e visualizzazione dell’esito
            '1.1.3.6.3	calcolo e visualizzazione del quantitativo
            Dim strEsito As String = BaseApp.GetString("Calcolo vuoto")
            Dim strQta As String = BaseApp.GetString("N.D.")

            If Current.Doc IsNot Nothing Then

                Dim qta As Tuple(Of Integer, Byte) = Current.Doc.DocEsenzione.UpdateHeader(boForceUpdate)
                If qta.Item1 > 0 Then
                    strEsito = BaseApp.GetString(Current.DivietoDS)
                    strQta = qta.Item1.ToString
                End If
            End If

            labEsenzione.Text = strEsito
            txtQTATot.Text = strQta
        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Runs only when the sync was not cancelled. It creates a report manager with the lower-cased
    ''' application localisation (default "it"), then the grids, and computes the header last so it
    ''' works on the bound rows.
    ''' </summary>
    Private Sub frmDocEsenzione_eAfterSync(sender As Object, e As CancelEventArgs(Of DocEsenzione)) Handles Me.eAfterSync

        If Not e.Cancel Then

            AddHandler eIsModiChanged, AddressOf frmDocEsenzione_eIsModiChanged
            AddHandler eBeforeUpdate, AddressOf frmDocEsenzione_eBeforeUpdate

            ReportManager = New Jallavik.ADR.Reports.clReportMan("ESE", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

            'Aggiorno la griglia delle aziende
            '=================================
            priViewAziende()

            'Aggiorno la griglia dei consulenti
            '==================================
            priViewConsulenti()

            'Aggiorno la grid delle onu
            '==========================
            priViewRighe()

            'Aggiorno la testata
            '==================
            priViewTestata(False)

        End If

    End Sub

    ''' <summary>
    ''' Emptying the cache on modification keeps the report source from retaining rows prepared
    ''' before the edit.
    ''' </summary>
    Private Sub frmDocEsenzione_eIsModiChanged(sender As Object, e As EventArgs)
        If dsLocalCache IsNot Nothing Then dsLocalCache.Clear()
    End Sub

    Private Sub frmDocEsenzione_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs)
    End Sub

#End Region

#Region "Report"

    ''' <summary>
    ''' Detaches the report and form event handlers attached in eAfterSync.
    ''' </summary>
    Private Sub frmDocEsenzione_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        If ReportManager IsNot Nothing Then RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

        RemoveHandler eIsModiChanged, AddressOf frmDocEsenzione_eIsModiChanged
        RemoveHandler eBeforeUpdate, AddressOf frmDocEsenzione_eBeforeUpdate

    End Sub

    ''' <summary>
    ''' Reacts only to this form's own manager. It supplies the local cache and the context, and for
    ''' English reports it also supplies the LocalReportESE table and the "en" localisation; other
    ''' languages clear the local data source parameter.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)

        If sender Is ReportManager Then

            ReportManager.Parameters.DataSetSource = LocalCache

            ReportManager.ReportParameter(enDefaultReportParameters.Context.ToString) = Context

            If e.ReportLocalisation = "en" Then

                ReportManager.ReportParameter(enDefaultReportParameters.PARAMID_LOCALREPORTDATASOURCE.ToString) =
                    BaseApp(Of Jallavik.ADR.App.ADRApp).Current.LocalReportDataSource.Tables("LocalReportESE")

                ReportManager.ReportParameter(Jallavik.ADR.Reports.Enums.enReportCustomParameters.LOCALISATION.ToString) = "en"

            Else
                ReportManager.ReportParameter(enDefaultReportParameters.PARAMID_LOCALREPORTDATASOURCE.ToString) = Nothing
            End If

        End If

    End Sub

#End Region

#Region "Binding"

    ''' <summary>
    ''' Field names are compared upper-cased, so "doc.ci" also matches. DOC.CI must be non-blank
    ''' (whitespace only counts as empty), and DOC.GUIDP_AZIENDA must be a non-empty Guid. Other
    ''' fields keep their existing ErrorMessage.
    ''' </summary>
    Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)

        Select Case e.Field.ToUpperInvariant

            Case "DOC.CI"

                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "DOCESENZIONE", e.Field, enFieldErrorType.NullValue)

            Case "DOC.GUIDP_AZIENDA"

                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, "DOCESENZIONE", e.Field, enFieldErrorType.NullValue)

        End Select

    End Sub

    ''' <summary>
    ''' The row toolbar and row grid follow the binder's enabled state, so locked documents also
    ''' block row edits.
    ''' </summary>
    Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)

        If sender Is Binder Then
            barRows.Enabled = e.NewValue
            grdRows.Enabled = e.NewValue
        End If

    End Sub

#End Region

#Region "UI Manager"

    ''' <summary>
    ''' Tabs P2 and P3 only send indications. Tab P5 opens the preview, and the switch is cancelled
    ''' when the preview cannot be produced.
    ''' </summary>
    Private Sub T1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles T1.Selecting

        If e.Action = TabControlAction.Selecting Then

            If e.TabPage Is P2 Then

                BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmEditScheda_P2_Selected")

            ElseIf e.TabPage Is P3 Then

                BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmEditScheda_P3_Consulente")

            ElseIf e.TabPage Is P5 Then

                'Anteprima di stampa
                If PrintPreviewControl() Then

                    BaseApp(Of Jallavik.ADR.App.ADRApp).Current.Indicate("HTML_frmEditScheda_AfterPreview")

                Else
                    e.Cancel = True
                End If

            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Attaches the validation and enabling handlers. Documents in state TER, BLO or DEL get their
    ''' bound controls disabled, and Current.Doc must be loaded before this runs.
    ''' </summary>
    Protected Overrides Sub proBindControls()

        MyBase.proBindControls()

        If Binder IsNot Nothing Then

            AddHandler Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue
            AddHandler Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl

            If Current.Doc.Stato = "TER" OrElse Current.Doc.Stato = "BLO" OrElse Current.Doc.Stato = "DEL" Then
                Binder.EnableControls = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows a localised placeholder such as "(Data documento)" in the date box, using a custom
    ''' painter when the native cue banner fails. Layout is resumed in Finally even if
    ''' initialisation throws.
    ''' </summary>
    Protected Overrides Sub proInitControls()

        Me.SuspendLayout()

        Try

            Dim strShadowText As String

            strShadowText = String.Format("({0})", BaseApp.GetString("Data documento"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtdtDoc, strShadowText) Then

                cusdtDoc = New ucCustomPaintTextBox(txtdtDoc)
                cusdtDoc.ShadowText = strShadowText
                cusdtDoc.GetDateTimeValueFromDefaultProperty = False

            End If

            MyBase.proInitControls()

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Try

    End Sub

End Class
End Namespace
