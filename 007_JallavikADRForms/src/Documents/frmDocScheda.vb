' Shows and edits one DocScheda record, with its parent Doc, in a tabbed form, and prints it
' through two report managers. OnSync finds the record in the shared Context. When the sync
' succeeds, eAfterSync builds the "DOC" and "ETI" report managers and fills the company,
' consultant, label and transport grids. It then hands Current to uDocMain and picks the matching
' DocRicerca. sLoadIndicate, set by priViewOnu, takes priority over the read-write or read-only
' indication shown on load, on activation and on tab changes. Handlers added in eAfterSync and
' proBindControls are removed in Closed, which expects each of them to be added once.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Datasets.adrdataDataSet
Imports Jallavik.ADR.Datasets.adrmanDataSet
Imports Jallavik.ADR.Datasets.adrdataDataSetTableAdapters
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.List
Imports Jallavik.ADR.Reports

Namespace Documents
''' <summary>
''' All seven window attributes pass False. The two description attributes give the wizard keys
''' their captions, groups and the numeric values 9 and 19.
''' </summary>
<CALVIVANWindowAttribute("docScheda.doc", False)> _
<CALVIVANWindowAttribute("docScheda.CALVIVAN.doc", False)> _
<CALVIVANWindowAttribute("docScheda.ONU.doc", False)> _
<CALVIVANWindowAttribute("docScheda.Wizard.CALVIVAN.doc", False)> _
<CALVIVANWindowAttribute("docScheda.Wizard.ONU.doc", False)> _
<CALVIVANWindowAttribute("Doc.CALVIVAN.doc", False)> _
<CALVIVANWindowAttribute("Doc.ONU.doc", False)> _
<CALVIVANWindowDescription("docScheda.Wizard.CALVIVAN.doc", "  Tutti; In evidenza;Documenti", "Scheda rifiuto", 9, enTabSummaryItemType.Document)> _
<CALVIVANWindowDescription("docScheda.Wizard.ONU.doc", "  Tutti; In evidenza;Documenti", "Scheda materia", 19, enTabSummaryItemType.Document)> _
Public Class frmDocScheda

    ''' <summary>
    ''' Built on the first successful selection of tab P5 and reused afterwards. Whether it exists
    ''' decides whether PrintPreviewControl builds a new preview or refreshes this one.
    ''' </summary>
    Private uPrw As Reports.ucPreview
    ''' <summary>
    ''' Holds Nothing until priViewOnu reaches its revision check. Both Nothing and empty let the
    ''' RW/RO indication through, because every reader tests it with String.IsNullOrEmpty.
    ''' </summary>
    Private sLoadIndicate As String
    Private dsDataSource As adrdataDataSet

    ''' <summary>
    ''' The same instance goes to uDocMain in eSyncExternal, to the "adrdata" report parameter, and
    ''' to the label report's data source. Its ONU and Etichetta tables are filled on first use.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Overloads Property DataSource() As adrdataDataSet
        Get
            ' The getter never returns Nothing: assigning Nothing only causes a fresh empty
            ' dataset to be created on the next read.
            If dsDataSource Is Nothing Then
                dsDataSource = New adrdataDataSet
            End If
            Return dsDataSource
        End Get
        Set(ByVal value As adrdataDataSet)
            dsDataSource = value
        End Set
    End Property

    Private dsLocalCache As DataSet
    ''' <summary>
    ''' Typed as DataSet but created as an adrmanDataSet. It is the data source of the "DOC" report.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Overridable Overloads Property LocalCache() As DataSet
        Get
            ' Created only on first read. frmDocScheda_eIsModiChanged tests the field rather than
            ' this property, so a cache that was never created stays uncreated.
            If dsLocalCache Is Nothing Then
                dsLocalCache = New adrmanDataSet
            End If
            Return dsLocalCache
        End Get
        Protected Set(ByVal value As DataSet)
            dsLocalCache = value
        End Set
    End Property


    ''' <summary>
    ''' Assigned in eAfterSync with the "ETI" key. It stays Nothing until a successful sync, and
    ''' every user of it checks for that.
    ''' </summary>
    Private rptReportManagerEtichette As absReportMan
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Property ReportManagerEtichette() As absReportMan
        Get
            Return rptReportManagerEtichette
        End Get
        Protected Set(ByVal value As absReportMan)
            rptReportManagerEtichette = value
        End Set
    End Property


    ''' <summary>
    ''' Trova il Form di stampa per l'Oggetto corrente da sovrascrivere nelle specifiche ereditate per la stampa
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overridable Function PrintPreviewControl() As Boolean
        ' On the first call it picks the "DOC" report, runs the preparing step and creates the
        ' preview inside tab P5. Later calls repeat the preparing step with the stored Parameters
        ' and refresh the existing preview. A False result, whether from a missing manager, no
        ' chosen report, a failed preparation or any exception, makes T1_Selecting cancel the
        ' switch to P5.
        Dim bRes As Boolean = False
        Try
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrintPreview() Then
                If uPrw Is Nothing Then
                    Dim drReport As DataRow = Me.ReportManager.ChooseReportFromOggetto("DOC")
                    ' When no report is chosen, uPrw stays Nothing, so the next selection of P5
                    ' tries to build the preview again.
                    If drReport IsNot Nothing Then
                        If Me.ReportManager.OnPreparingDataForReport(New ReportManagerParametersCancelEventArgs(drReport)) Then
                            uPrw = DirectCast(Me.ReportManager.PrintPreviewControl(P5), Reports.ucPreview)
                            bRes = uPrw IsNot Nothing
                        End If
                    End If
                Else
                    If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
                        uPrw.RefreshReport()
                        bRes = True
                    End If
                End If
            End If
        Catch ex As Exception
            bRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Stampa la scheda delle Etichette sul rifiuto o materia corrente
    ''' </summary>
    ''' <returns></returns>
    Overridable Function PrintPreviewEtichette() As Boolean
        ' There is no exception handling here. Both callers ignore the result.
        Dim bRes As Boolean = False
        If ReportManagerEtichette IsNot Nothing AndAlso ReportManagerEtichette.CanPrintPreview() Then
            Dim drReport As DataRow = ReportManagerEtichette.ChooseReportExtended(Me)
            If drReport IsNot Nothing Then
                If ReportManagerEtichette.OnPreparingDataForReport(New ReportManagerParametersCancelEventArgs(drReport)) Then
                    bRes = ReportManagerEtichette.PrintPreview(Me)
                End If
            Else
                ' When no label report is chosen, the method still returns True: having nothing to
                ' print counts as success.
                bRes = True
            End If
        End If
        Return bRes
    End Function

    Private blBLOBMan As clBLOBMan
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Protected Overridable ReadOnly Property BlobManager() As clBLOBMan
        Get
            If blBLOBMan Is Nothing Then
                blBLOBMan = New clBLOBMan
            End If
            Return blBLOBMan
        End Get
    End Property

    ''' <summary>
    ''' Not Permit Creation new Doc 
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Return False
    End Function


    ''' <summary>
    ''' Uses one of two lookup modes. With no ObjectParent, ObjectGUID is the sheet's own GUID.
    ''' Otherwise ObjectGUID is the parent Doc's GUID, and every sheet of that Doc is loaded. The
    ''' Doc navigation is included in both modes because proBindControls reads Current.Doc.Stato.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bRes As Boolean = False
        If String.IsNullOrEmpty(Parameters.ObjectParent) Then
            ' SingleOrDefault throws when more than one sheet shares the GUID. When none matches,
            ' it sets Current to Nothing.
            Current = Context.DocScheda.Include(Function(d) d.Doc).Where(Function(scheda) scheda.GUID = Parameters.ObjectGUID).Select(Function(scheda) scheda).SingleOrDefault
        Else
            Context.DocScheda.Include(Function(d) d.Doc).Where(Function(scheda) scheda.GUIDP_Doc = Parameters.ObjectGUID).Select(Function(scheda) scheda).OrderBy(Function(scheda) scheda.Localizzazione).Load()
            ' Local also holds sheets this context was already tracking. If it is empty, Current
            ' keeps whatever value it had before, and the result depends on that value.
            If Context.DocScheda.Local.Count > 0 Then
                Current = Context.DocScheda.Local.FirstOrDefault
            End If
        End If
        ' Runs whether or not a sheet was found.
        proSetDescription()
        If Current IsNot Nothing Then
            bRes = True
        End If

        ' Returning False leaves Current Nothing on the first lookup path. eAfterSync acts only
        ' when its event is not cancelled.
        Return bRes
    End Function

    ''' <summary>
    ''' Carica la lista delle Aziende per la scheda corrente
    ''' </summary>
    Private Sub priViewAziende()
        ' Showing only the radio column keeps the grid to a single choice. If Init or Sync fails,
        ' the grid is disabled rather than left half-loaded. An exception is logged and leaves the
        ' grid as it was.
        Try
            grdAziende.ColumnCheckVisible = False
            grdAziende.ColumnRadioVisible = True
            grdAziende.ColumnIconVisible = True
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
    ''' Carica la lista dei Consulenti per la scheda corrente
    ''' </summary>
    Private Sub priViewConsulenti()
        ' Works the same way as priViewAziende, on the consultant grid.
        Try
            grdConsulenti.ColumnCheckVisible = False
            grdConsulenti.ColumnRadioVisible = True
            grdConsulenti.ColumnIconVisible = True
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


    Private Sub priViewOnu()
        Try
            ' Runs the check only when the sheet has both a positive ONU id and a positive
            ' revision. In every other case sLoadIndicate keeps its earlier value.
            If Me.Current.IDONU.HasValue AndAlso Me.Current.IDONU > 0 AndAlso Me.Current.IDRevisione.HasValue AndAlso Me.Current.IDRevisione > 0 Then
                ' Fetches the ONU table only while it is empty. If it already holds other rows,
                ' FindByID may return Nothing and the check is skipped.
                If DataSource.ONU.Rows.Count = 0 Then
                    Using tlb As New ONUTableAdapter
                        tlb.ClearBeforeFill = True
                        tlb.FillByID(DataSource.ONU, Me.Current.IDONU.Value)
                    End Using
                End If
                If DataSource.ONU.Rows.Count > 0 Then
                    Dim rONU As adrdataDataSet.ONURow = DataSource.ONU.FindByID(Me.Current.IDONU.Value)
                    If rONU IsNot Nothing Then
                        ' A missing row revision is replaced by the sheet's own, so the comparison
                        ' comes out equal. Example: sheet revision 3 and ONU revision 5 give the
                        ' KO key; ONU revision 3 or null gives an empty value.
                        If CInt(If(rONU.IsIDRevisioneNull(), Me.Current.IDRevisione, rONU.IDRevisione)) > Me.Current.IDRevisione Then
                            sLoadIndicate = "HTML_frmEditScheda_Load_KO"
                        Else
                            sLoadIndicate = String.Empty
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Carica le Etichette per la scheda corrente
    ''' </summary>
    Private Sub priViewEtichette()
        Try
            ' The label catalogue is loaded once and kept in DataSource for later calls and for
            ' the label report.
            If DataSource.Etichetta.Rows.Count = 0 Then
                Using tlb As New EtichettaTableAdapter
                    tlb.ClearBeforeFill = True
                    tlb.Fill(DataSource.Etichetta)
                End Using
            End If
            If DataSource.Etichetta.Rows.Count > 0 Then
                For Each r As adrdataDataSet.EtichettaRow In DataSource.Etichetta.Rows
                    ' Caches the image bytes only for rows that have a name but no stored image,
                    ' so rows already holding an image are left untouched.
                    If r.IsImmagineNull AndAlso Not r.IsNomeNull Then
                        Dim img As Drawing.Image = BaseApp(Of ADRApp).Current.GetLabel(r.Nome, enLabelSize.Row)
                        If img IsNot Nothing Then
                            r.Immagine = BlobManager.ConvertToByte(img)
                        End If
                    End If
                Next
            End If
            picMarino.Image = BaseApp(Of ADRApp).Current.GetLabel("acquatico", enLabelSize.Row)
            colImmagine.DefaultCellStyle.NullValue = Nothing
            ' Needed because cheMarino_Click calls this method again; without clearing, every
            ' rebuild would duplicate the rows.
            grdEtichetta.Rows.Clear()
            If Current IsNot Nothing Then
                Dim al As List(Of String) = Current.Etichette
                ' cheMarino_Click writes "AA" into Etichetta4. When Etichetta4 already holds
                ' another value, the checkbox is disabled so that it cannot overwrite that value.
                If al.Contains("AA") Then
                    cheMarino.Enabled = True
                    cheMarino.Checked = True
                Else
                    If Current.Etichetta4 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Current.Etichetta4) Then
                        cheMarino.Enabled = False
                        cheMarino.Checked = False
                    Else
                        cheMarino.Enabled = True
                        cheMarino.Checked = False
                    End If
                End If

                If al.Count > 0 Then
                    For Each s As String In al

                        ' Each code is matched on the CI column, and matches come back ordered by
                        ' ID. Example: codes {"A","B"} with two catalogue rows for "A" and none
                        ' for "B" give two image rows plus a placeholder row showing "B".
                        Dim sfilter As String = String.Format(" CI = '{0}' ", s)
                        Dim ra As adrdataDataSet.EtichettaRow() = DirectCast(DataSource.Etichetta.Select(sfilter, " ID ASC "), adrdataDataSet.EtichettaRow())
                        If ra IsNot Nothing AndAlso ra.Length > 0 Then
                            For Each r As adrdataDataSet.EtichettaRow In ra
                                Dim img As Drawing.Image = Nothing
                                If Not r.IsNomeNull Then
                                    img = BaseApp(Of ADRApp).Current.GetLabel(r.Nome, enLabelSize.Row)
                                End If
                                ' "IT" selects the DS text column. Any other localization selects
                                ' Description.
                                If Current.Localizzazione.ToUpperInvariant() = "IT" Then
                                    grdEtichetta.Rows.Add(New Object() {r.CI, img, r.DS})
                                Else
                                    grdEtichetta.Rows.Add(New Object() {r.CI, img, r.Description})
                                End If
                            Next
                        Else
                            ' A code with no catalogue row still gets a line showing the raw code,
                            ' with an empty CI and no image.
                            grdEtichetta.Rows.Add(New Object() {String.Empty, Nothing, s})
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Carica le Modalità di Trasporto per la scheda corrente
    ''' </summary>
    Private Sub priViewTrasporto()
        Try

            ' 255 stands for no value. Row 0 carries 255, and row i carries value i-1;
            ' grdTrasporto_CellClick relies on this same mapping.
            Dim iSelected As Integer = If(Not Current.ModTrasporto.HasValue, 255, Current.ModTrasporto.Value)

            ' Rows are appended without clearing, so this method expects an empty grid. eAfterSync
            ' is its only caller.
            grdTrasporto.Rows.Add(New Object() {If(iSelected = 255, "Selected", String.Empty), Nothing, BaseApp.GetString("Non specificata")})
            grdTrasporto.Rows.Add(New Object() {If(iSelected = 0, "Selected", String.Empty), 1, BaseApp.GetString("Colli")})
            grdTrasporto.Rows.Add(New Object() {If(iSelected = 1, "Selected", String.Empty), 2, BaseApp.GetString("Cisterna")})
            grdTrasporto.Rows.Add(New Object() {If(iSelected = 2, "Selected", String.Empty), 2, BaseApp.GetString("Alla rinfusa")})
            grdTrasporto.Rows.Add(New Object() {If(iSelected = 3, "Selected", String.Empty), 2, BaseApp.GetString("Container (vedi ADR 5.3.2.1.4)")})
            grdTrasporto.Rows.Add(New Object() {If(iSelected = 4, "Selected", String.Empty), 1, BaseApp.GetString("Container (vedi ADR 5.3.2.1.4)")})

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Carica le Informazioni riportate sul frontespizio per la scheda corrente
    ''' </summary>
    Private Sub priViewDocRicerca()
        Try
            ' Loads every DocRicerca of the parent Doc, sorted by descending localization. Local
            ' may also contain entries the context was already tracking.
            Context.DocRicerca.Where(Function(ricerca) ricerca.GUIDP_Doc = Me.Current.GUIDP_Doc).Select(Function(ricerca) ricerca).OrderByDescending(Function(ricerca) ricerca.Localizzazione).Load()
            If Context.DocRicerca.Local.Count > 0 Then
                For Each dr As DocRicerca In Context.DocRicerca.Local
                    ' An empty localization on the DocRicerca counts as a match. Exit For keeps
                    ' the first match found in Local.
                    If (If(String.IsNullOrEmpty(dr.Localizzazione), Me.Current.Localizzazione, dr.Localizzazione) = Me.Current.Localizzazione) Then
                        uDocMain.CurrentDocRicerca = dr
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the ONU warning when priViewOnu set one. Otherwise it shows the editable or read-only
    ''' indication, depending on whether the binder allows editing.
    ''' </summary>
    Private Sub frmDocScheda_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not String.IsNullOrEmpty(sLoadIndicate) Then
            BaseApp(Of ADRApp).Current.Indicate(sLoadIndicate)
        Else
            If Binder.EnableControls Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_Load_RW")
            Else
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_Load_RO")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Repeats the Load logic so that the indication is restored each time the form regains focus.
    ''' </summary>
    Private Sub frmDocScheda_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not String.IsNullOrEmpty(sLoadIndicate) Then
            BaseApp(Of ADRApp).Current.Indicate(sLoadIndicate)
        Else
            If Binder.EnableControls Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_Load_RW")
            Else
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_Load_RO")
            End If
        End If
    End Sub


    Private Sub frmDocScheda_eSyncExternal(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eSyncExternal
        ' Gives uDocMain the same dataset and context, so both work on the same tables and tracked
        ' entities.
        uDocMain.DataSource = DataSource
        uDocMain.Context = Context
    End Sub

    Private Sub frmDocScheda_eAfterSync(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of DocScheda)) Handles Me.eAfterSync
        ' Everything below needs Current, so it runs only when the sync was not cancelled.
        If Not e.Cancel Then
            AddHandler Me.eIsModiChanged, AddressOf frmDocScheda_eIsModiChanged
            AddHandler Me.eBeforeUpdate, AddressOf frmDocScheda_eBeforeUpdate
            ' An empty application localisation falls back to "it". Any other value is lowercased
            ' before the report managers receive it.
            MyBase.ReportManager = New Reports.clReportMan("DOC", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
            Me.ReportManagerEtichette = New Reports.clReportMan("ETI", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
            ' Both managers share one handler, which tells them apart by sender.
            AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            AddHandler Me.ReportManagerEtichette.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            priViewAziende()
            priViewConsulenti()
            ' Must run before the form shows its first indication, because it sets the
            ' sLoadIndicate value that Load and Activated read.
            priViewOnu()
            priViewEtichette()
            priViewTrasporto()
            ' uDocMain and this form now share the same DocScheda object, so edits made through
            ' either one are visible to the other.
            uDocMain.Current = Current
            uDocMain.Sync(DirectCast(Me, IDataCRUDEvents))
            ' Runs after uDocMain.Sync, so the DocRicerca assigned here is the last value uDocMain
            ' receives.
            priViewDocRicerca()
        End If
    End Sub

    Private Sub frmDocScheda_eIsModiChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If dsLocalCache IsNot Nothing Then
            ' Any change to the sheet drops the cached report data, so the next preview
            ' preparation works from fresh content.
            dsLocalCache.Clear()
        End If
    End Sub

    Private Sub frmDocScheda_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub frmDocScheda_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The managers may be Nothing if eAfterSync never ran, hence the checks.
        If ReportManager IsNot Nothing Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
        If Me.ReportManagerEtichette IsNot Nothing Then
            RemoveHandler Me.ReportManagerEtichette.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
        RemoveHandler Me.eIsModiChanged, AddressOf frmDocScheda_eIsModiChanged
        RemoveHandler Me.eBeforeUpdate, AddressOf frmDocScheda_eBeforeUpdate
    End Sub

    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As PrepareDataForReportCancelEventArgs)
        ' The "DOC" report receives the cache, the context, the application's local report source
        ' and the shared dataset.
        If sender Is ReportManager Then
            Me.ReportManager.Parameters.DataSetSource = LocalCache
            Me.ReportManager.ReportParameter(enDefaultReportParameters.Context.ToString()) = Context
            Me.ReportManager.ReportParameter("LocalReportDataSource") = BaseApp(Of ADRApp).Current.LocalReportDataSource
            Me.ReportManager.ReportParameter("adrdata") = DataSource
        ElseIf sender Is ReportManagerEtichette Then
            ' Builds a record selection formula that ORs one CI test per label code. Example:
            ' {"A","B"} gives " {etichetta.CI} = 'A'  OR {etichetta.CI} = 'B' ". An empty list
            ' falls back to the 'AA' test.
            Dim al As List(Of String) = Current.Etichette
            Dim sFormula As System.Text.StringBuilder = Nothing
            If al.Count > 0 Then
                Dim sCI As String = "{etichetta.CI}"
                For Each ci As String In al
                    If sFormula Is Nothing Then
                        sFormula = New System.Text.StringBuilder(String.Format(" {0} = '{1}' ", sCI, ci))
                    Else
                        sFormula.AppendFormat(" OR {0} = '{1}' ", sCI, ci)
                    End If
                Next
            Else
                sFormula = New System.Text.StringBuilder(" {etichetta.CI} = 'AA' ")
            End If
            ReportManagerEtichette.Parameters.DataSetSource = DataSource
            ReportManagerEtichette.RecordSelectionFormula = sFormula.ToString()
        End If
    End Sub

    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
        ' Each check passes an "is missing" flag to ValidateField, and the message it returns
        ' becomes the field's error. DOC.CI must not be blank after trimming. DOC.GUIDP_AZIENDA
        ' must be a non-empty Guid, and DirectCast throws when the value is not a Guid.
        Select Case e.Field.ToUpperInvariant()
            Case "DOC.CI"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString().Trim), "DOCSCHEDA", e.Field, enFieldErrorType.NullValue)
            Case "DOC.GUIDP_AZIENDA"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse DirectCast(e.Value, Guid) = Guid.Empty, "DOCSCHEDA", e.Field, enFieldErrorType.NullValue)
        End Select
    End Sub

    Private Sub binder_eEnablingControl(ByVal sender As Object, ByVal e As EnablingControlEventArgs)
        ' Sets the enabled state by hand on the controls listed here, matching the binder's new
        ' state.
        If sender Is Binder Then
            cheMarino.Enabled = e.NewValue
            grdTrasporto.Enabled = e.NewValue
            uDocMain.buDDTDefault.Enabled = e.NewValue
            uDocMain.buDDTCustom.Enabled = e.NewValue
        End If
    End Sub

    Private Sub T1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles T1.Selecting
        If e.Action = System.Windows.Forms.TabControlAction.Selecting Then

            If e.TabPage Is P2 Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_P2_Selected")
            ElseIf e.TabPage Is P3 Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_P3_Consulente")
            ElseIf e.TabPage Is P4 Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_P3_Selected")
                grdEtichetta.Refresh()
                ' Copies ONU and Kemler into the panel column, turning Nothing into an empty
                ' string.
                colPannello.ONU = If(String.IsNullOrEmpty(uDocMain.Current.ONU), String.Empty, uDocMain.Current.ONU)
                colPannello.Kemler = If(String.IsNullOrEmpty(uDocMain.Current.Kemler), String.Empty, uDocMain.Current.Kemler)
            ElseIf e.TabPage Is P5 Then
                ' If the preview cannot be built, the tab switch is cancelled and the user stays
                ' on the current page.
                If PrintPreviewControl() Then
                    BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_AfterPreview")
                Else
                    e.Cancel = True
                End If
            Else
                ' Every other tab shows the same indication that Load shows.
                If Not String.IsNullOrEmpty(sLoadIndicate) Then
                    BaseApp(Of ADRApp).Current.Indicate(sLoadIndicate)
                Else
                    If Binder.EnableControls Then
                        BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_Load_RW")
                    Else
                        BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_Load_RO")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cheMarino_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheMarino.CheckedChanged
        picMarino.Visible = cheMarino.Checked
    End Sub

    Private Sub picMarino_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMarino.Click
        PrintPreviewEtichette()
    End Sub

    ''' <summary>
    ''' Click fires after Checked has already toggled, so Checked holds the new state. The call to
    ''' priViewEtichette then rebuilds from the same object through Current, and setting Checked
    ''' there in code does not raise Click again.
    ''' </summary>
    Private Sub cheMarino_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheMarino.Click
        Try
            BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_P3_cheMarino")
            If Me.uDocMain.Current IsNot Nothing Then
                If cheMarino.Checked Then
                    uDocMain.Current.Etichetta4 = "AA"
                Else
                    uDocMain.Current.Etichetta4 = Nothing
                End If
            End If
            ' Marks the form as modified, which also clears LocalCache through
            ' frmDocScheda_eIsModiChanged.
            Me.OnIsModiChanged()
            priViewEtichette()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub grdEtichetta_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdEtichetta.CellContentDoubleClick
        PrintPreviewEtichette()
    End Sub

    Private Sub grdTrasporto_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTrasporto.CellClick
        ' Only clicks on the marker column count. The first marked row from index 1 onward gives
        ' its index minus one, and none gives 255. Example: a marker on row 3 stores 2, and a
        ' marker only on row 0 stores 255.
        If e.ColumnIndex = 0 Then
            Dim iTrasp As Integer = 255
            For i As Integer = 1 To grdTrasporto.Rows.Count - 1
                If Not String.IsNullOrEmpty(grdTrasporto.Rows(i).Cells(0).Value.ToString()) Then
                    iTrasp = i - 1
                    Exit For
                End If
            Next
            uDocMain.Current.ModTrasporto = CByte(iTrasp)
            Me.OnIsModiChanged()
        End If
    End Sub

    Private Sub grdTrasporto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTrasporto.GotFocus
        BaseApp(Of ADRApp).Current.Indicate("HTML_frmEditScheda_P3_Selected")
    End Sub

    Protected Overrides Sub proBindControls()
        ' The base call runs first so that Binder exists before the handlers are attached.
        MyBase.proBindControls()
        If Binder IsNot Nothing Then
            AddHandler Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue
            AddHandler Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl
            ' Editing is turned off for a Doc in any of these three states. The flag also drives
            ' the read-only indication.
            If Current.Doc.Stato = "TER" OrElse Current.Doc.Stato = "BLO" OrElse Current.Doc.Stato = "DEL" Then
                Binder.EnableControls = False
            End If
        End If
    End Sub

    Protected Overrides Sub proInitControls()
        Try
            ' Logging the exception from base initialisation lets the form still open.
            MyBase.proInitControls()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

End Class
End Namespace
