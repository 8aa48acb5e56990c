' Shows and edits one DocRicerca record, with its parent Doc, which OnSync loads through the
' entity Context. After a sync that is not cancelled, eAfterSync creates the report manager, fills
' the company and consultant grids, loads label images into the shared DataSource dataset and
' initialises the classification control uClassAva. Selections in uClassAva rebuild the info panel
' uInfo. Only while the Binder enables editing do they also write IDs and hazard fields back into
' Current. The Binder's enabling event chooses read-only or read-write, which sets the help key
' that Indicate shows on load, on activation and on tab changes, and Closed detaches the handlers
' added along the way.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Reports
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports System.Data.Entity
Imports System.Linq

Namespace Documents
<CALVIVANWindow("DocRicerca.doc", False)> _
<CALVIVANWindow("Doc.CLA.doc", False)> _
<CALVIVANWindowDescription("DocRicerca.doc", "  Tutti;Documenti", "Classificazione rifiuto", 14)> _
Partial Public Class frmDocRicerca
    Inherits Helpers.frmDocRicerca

#Region "Private member vars"
    ''' <summary>
    ''' Created once in proInitControls and docked in panAva; it stays hidden until Init(Current)
    ''' succeeds after a sync.
    ''' </summary>
    Private uClassAva As ucClassAva
    ''' <summary>
    ''' Stays Nothing until the first preview is built; after that, PrintPreviewControl only
    ''' refreshes this control.
    ''' </summary>
    Private uPrw As ucPreview
    ''' <summary>
    ''' Copied into the report parameters as ExportDefaultFileName each time report data is
    ''' prepared.
    ''' </summary>
    Private sDefaultFileName As String
    Private dsDataSource As adrdataDataSet
    ''' <summary>
    ''' Holds the report data set; frmDocRicerca_eIsModiChanged clears it whenever the modified
    ''' state changes.
    ''' </summary>
    Private dsLocalCache As DataSet
    Private cBlobManager As clBLOBMan

#End Region

#Region "Public properties"
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property DataSource As adrdataDataSet
        Get
            ' Created on first read, so callers never get Nothing; assigning Nothing makes the
            ' next read create a fresh, empty dataset.
            If dsDataSource Is Nothing Then
                dsDataSource = New adrdataDataSet
            End If
            Return dsDataSource
        End Get
        Set(value As adrdataDataSet)
            dsDataSource = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property LocalCache As DataSet
        Get
            If dsLocalCache Is Nothing Then
                ' Typed as DataSet but defaults to an adrmanDataSet; this is the object handed to
                ' reports as DataSetSource.
                dsLocalCache = New adrmanDataSet
            End If
            Return dsLocalCache
        End Get
        Protected Set(value As DataSet)
            dsLocalCache = value
        End Set
    End Property

#End Region

#Region "Public methods"
    ''' <summary>
    ''' Builds the preview on tab P5 the first time and refreshes it on later calls. Returns True
    ''' only when a preview exists and data preparation returned True. Any exception is logged and
    ''' yields False, and T1_Selecting then cancels the switch to P5.
    ''' </summary>
    Public Overridable Function PrintPreviewControl() As Boolean
        Dim bOk As Boolean = False
        Try
            If Not ReportManager Is Nothing AndAlso ReportManager.CanPrintPreview Then
                If uPrw Is Nothing Then
                    ' On the first call the report is chosen for class CLA; if no row comes back,
                    ' bOk stays False and no preview is built.
                    Dim frow As DataRow = ReportManager.ChooseReportFromOggetto(enADRClass.CLA.ToString)
                    If Not frow Is Nothing Then
                        Dim rpmgr As absReportMan = ReportManager
                        Dim rparms As ReportManagerParametersCancelEventArgs
                        rparms = New ReportManagerParametersCancelEventArgs(frow)
                        If rpmgr.OnPreparingDataForReport(rparms) Then
                            ' The preview is hosted in tab page P5; storing it in uPrw sends every
                            ' later call down the refresh branch.
                            Dim rprws As ucPreview = ReportManager.PrintPreviewControl(P5)
                            uPrw = rprws
                            bOk = Not uPrw Is Nothing
                        End If
                    End If
                Else
                    Dim rpmgr As absReportMan = ReportManager
                    ' Later calls reuse the parameters the report manager already holds instead of
                    ' choosing a report again.
                    If rpmgr.OnPreparingDataForReport(ReportManager.Parameters) Then
                        uPrw.RefreshReport()
                        bOk = True
                    End If
                End If
            End If
        Catch ex As Exception
            bOk = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bOk
    End Function

#End Region

#Region "Overrides"
    Protected Overrides Function OnNewItem() As Boolean
        ' New items cannot be started from this form.
        Return False
    End Function

    ''' <summary>
    ''' Without an ObjectParent, ObjectGUID is the DocRicerca's own GUID, and SingleOrDefault gives
    ''' the match or Nothing, throwing if two rows share it. With a parent, ObjectGUID is the parent
    ''' Doc's GUID: all its DocRicerca rows are loaded and the first entity in the context's local
    ''' set becomes Current. Returns True only when Current is set.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bOk As Boolean = False
        If String.IsNullOrEmpty(Parameters.ObjectParent) Then
            Dim ricerche = From ricerca In Context.DocRicerca.Include(Function(d) d.Doc) _
           Where ricerca.GUID = CType(Parameters, OpenDocFormEventArgs).ObjectGUID _
           Select ricerca
            Current = ricerche.SingleOrDefault
        Else
            Dim qRicercaDoc = From ricerca In Context.DocRicerca.Include(Function(d) d.Doc) _
                               Where ricerca.GUIDP_Doc = CType(Parameters, OpenDocFormEventArgs).ObjectGUID _
                               Select ricerca
            ' Load fills Context.DocRicerca.Local instead of returning a list, so the result is
            ' read from Local below. Include(Doc) brings the parent Doc along, which
            ' proBindControls and binder_eEnablingControl read through Current.Doc.
            qRicercaDoc.OrderBy(Function(ricerca) ricerca.Localizzazione).Load()
            ' When nothing is loaded, Current keeps whatever value it already had.
            If Context.DocRicerca.Local.Count > 0 Then
                Current = Context.DocRicerca.Local.FirstOrDefault
            End If
        End If
        ' The description is set whether or not a record was found.
        proSetDescription()
        If Not Current Is Nothing Then bOk = True
        Return bOk
    End Function

#End Region

#Region "Private Methods"

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overridable ReadOnly Property BlobManager As clBLOBMan
        Get
            ' Created on first use; priViewEtichette uses it to turn label images into bytes.
            If cBlobManager Is Nothing Then
                cBlobManager = New clBLOBMan
            End If
            Return cBlobManager
        End Get
    End Property

    ''' <summary>
    ''' Empty until binder_eEnablingControl assigns a key.
    ''' </summary>
    Private sIndicateKey As String
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overridable Property IndicateKey As String
        Get
            ' While no key has been assigned, the key follows Binder.EnableControls. Without a
            ' Binder, the stored, possibly empty, value is returned.
            If String.IsNullOrEmpty(sIndicateKey) AndAlso Not Binder Is Nothing Then
                Return If(Binder.EnableControls, "HTML_frmDocRicerca_Load_RW", "HTML_frmDocRicerca_Load_RO")
            Else
                Return sIndicateKey
            End If
        End Get
        Set(value As String)
            sIndicateKey = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the company grid to single selection with radio and icon columns. The grid is disabled
    ''' when Init or Sync against Context returns False. Exceptions are logged and do not stop the
    ''' form.
    ''' </summary>
    Private Sub priViewAziende()
        Try
            With grdAziende
                .ColumnCheckVisible = False
                .ColumnRadioVisible = True
                .ColumnIconVisible = True
                If .Init Then
                    If Not .Sync(Context) Then .Enabled = False
                Else
                    .Enabled = False
                End If
            End With
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as priViewAziende, applied to the consultant grid.
    ''' </summary>
    Private Sub priViewConsulenti()
        Try
            With grdConsulenti
                .ColumnCheckVisible = False
                .ColumnRadioVisible = True
                .ColumnIconVisible = True
                If .Init Then
                    If Not .Sync(Context) Then .Enabled = False
                Else
                    .Enabled = False
                End If
            End With
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Etichetta table only while it is empty, so a dataset shared across syncs is filled
    ''' once. A fill that returns no rows is retried on the next call. Then, for each row that has a
    ''' name but no image, it asks the application for the normal-size label image and stores it as
    ''' bytes.
    ''' </summary>
    Private Sub priViewEtichette()
        Try
            If DataSource.Etichetta.Rows.Count = 0 Then
                Using tbl As New adrdataDataSetTableAdapters.EtichettaTableAdapter
                    ' Clears the table before filling so rows cannot be duplicated.
                    tbl.ClearBeforeFill = True
                    tbl.Fill(DataSource.Etichetta)
                End Using
                If DataSource.Etichetta.Rows.Count > 0 Then
                    For Each e As adrdataDataSet.EtichettaRow In DataSource.Etichetta.Rows
                        ' Rows that already carry an image, or that have no name to look one up
                        ' by, are left untouched.
                        If e.IsImmagineNull AndAlso Not e.IsNomeNull Then
                            Dim img As Image = BaseApp(Of App.ADRApp).Current.GetLabel(e.Nome, App.enLabelSize.Normal)
                            If Not img Is Nothing Then
                                e.Immagine = BlobManager.ConvertToByte(img)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Load and Activated both push the current help key, so the help follows whichever form is
    ''' active.
    ''' </summary>
    Private Sub frmDocRicerca_Load(sender As Object, e As EventArgs) Handles Me.Load
        BaseApp(Of App.ADRApp).Current.Indicate(Me.IndicateKey)
    End Sub
    Private Sub frmDocRicerca_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        BaseApp(Of App.ADRApp).Current.Indicate(Me.IndicateKey)
    End Sub
    ''' <summary>
    ''' Runs only when the sync was not cancelled. The report manager is created first, for class
    ''' CLA and the lower-cased localisation. Then the grids and labels are filled. Finally the
    ''' classification control is shown only if Init(Current) succeeds.
    ''' </summary>
    Private Sub frmDocRicerca_eAfterSync(sender As Object, e As CancelEventArgs(Of DocRicerca)) Handles Me.eAfterSync
        If Not e.Cancel Then
            AddHandler eBeforeUpdate, AddressOf frmDocRicerca_eBeforeUpdate
            ' Example: Localisation "IT" gives "it", and an empty localisation falls back to "it".
            Me.ReportManager = New clReportMan(enADRClass.CLA.ToString, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            priViewAziende()
            priViewConsulenti()
            priViewEtichette()
            If uClassAva.Init(Current) Then
                uClassAva.Visible = True
            Else
                uClassAva.Visible = False
            End If
        End If
    End Sub
    Private Sub frmDocRicerca_eIsModiChanged(sender As Object, e As EventArgs) Handles Me.eIsModiChanged
        ' Discards cached report data so the next preview rebuilds it from current values.
        If Not Me.dsLocalCache Is Nothing Then Me.dsLocalCache.Clear()
    End Sub
    Private Sub frmDocRicerca_eBeforeUpdate(sender As Object, e As CancelEventArgs)
    End Sub
    ''' <summary>
    ''' RemoveHandler on a delegate that was never attached does nothing, so detaching the edit
    ''' handlers is harmless when editing was never enabled.
    ''' </summary>
    Private Sub frmDocRicerca_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        If Not Me.ReportManager Is Nothing Then
            RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
        RemoveHandler eBeforeUpdate, AddressOf frmDocRicerca_eBeforeUpdate
        RemoveHandler uClassAva.eCALVIVANSelectionDetails, AddressOf uClassAva_eCALVIVANSelectionDetails_View
        RemoveHandler uClassAva.eONUSelectionDetails, AddressOf uClassAva_eONUSelectionDetails_View
        RemoveHandler uClassAva.eCALVIVANSelectionDetails, AddressOf uClassAva_eCALVIVANSelectionDetails_Edit
        RemoveHandler uClassAva.eONUSelectionDetails, AddressOf uClassAva_eONUSelectionDetails_Edit
        RemoveHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
        RemoveHandler Binder.eEnablingControl, AddressOf binder_eEnablingControl
    End Sub
    ''' <summary>
    ''' Reacts only to this form's own report manager. It supplies the local cache, the entity
    ''' Context, the adrdata dataset and the default export file name as report inputs.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        If sender Is ReportManager Then
            ReportManager.Parameters.DataSetSource = LocalCache
            ReportManager.ReportParameter(enDefaultReportParameters.Context.ToString) = Context
            ReportManager.ReportParameter("adrdata") = DataSource
            ReportManager.Parameters.ExportDefaultFileName = sDefaultFileName
        End If
    End Sub
    ''' <summary>
    ''' Attached only while editing is enabled. When a CALVIVAN row is selected, only IDCER is set
    ''' from its ID column; CInt throws if that value is not numeric. Either way the record is then
    ''' marked as modified.
    ''' </summary>
    Private Sub uClassAva_eCALVIVANSelectionDetails_Edit(sender As Object, e As EventArgs(Of System.Collections.Generic.Dictionary(Of enCALVIVANColIndex, Object)))
        If Not e.Value Is Nothing Then
            Current.IDCER = CInt(e.Value.Item(enCALVIVANColIndex.ID))
        Else
            ' With no CALVIVAN row selected, only physical state and hazard characteristics are copied
            ' back. An empty secondary characteristic is stored as Nothing, not as an empty
            ' string.
            Me.Current.StatoFisico = uClassAva.StatoFisico
            Me.Current.CaraPericolo = uClassAva.CaraPericolo
            Dim sCPSEC As String = uClassAva.CaraPericoloSec
            Me.Current.CaraPericoloSec = If(String.IsNullOrEmpty(sCPSEC), Nothing, sCPSEC)
        End If
        OnIsModiChanged()
    End Sub
    Private Sub uClassAva_eCALVIVANSelectionDetails_View(sender As Object, e As EventArgs(Of System.Collections.Generic.Dictionary(Of enCALVIVANColIndex, Object)))
        ' Divieto is read before Clear wipes uInfo; it keeps the panel's current value, or "1"
        ' when that is empty.
        Dim DVD As String = If(String.IsNullOrEmpty(uInfo.Divieto), "1", uInfo.Divieto)
        ' Updates are suspended while the panel is refilled. Afterwards they stay suspended
        ' whenever conMain's second panel is collapsed.
        uInfo.SuspendUpdate = True
        uInfo.Clear()
        uInfo.Divieto = DVD
        uInfo.StatoFisico = uClassAva.StatoFisico
        uInfo.CP = uClassAva.CaraPericolo
        uInfo.CPSec = uClassAva.CaraPericoloSec
        ' A selected row supplies the CALVIVAN code and the Rifiuto text; otherwise both come from
        ' the control's current values.
        If Not e.Value Is Nothing Then
            uInfo.CALVIVAN = e.Value.Item(enCALVIVANColIndex.CALVIVAN)
            uInfo.CERDS = e.Value.Item(enCALVIVANColIndex.Rifiuto)
        Else
            uInfo.CALVIVAN = uClassAva.CALVIVAN
            uInfo.CERDS = uClassAva.CERDS
        End If
        uInfo.ONU = uClassAva.ONU
        uInfo.Classe = uClassAva.Classe
        uInfo.ONUDS = uClassAva.ONUDS
        uInfo.Kemler = uClassAva.Kemler
        uInfo.GI = uClassAva.GI
        uInfo.CodiceRestrizioneGalleria = uClassAva.CodiceRestrizioneGalleria
        uInfo.CodiceClassificazione = uClassAva.CodiceClassificazione
        uInfo.DisposizioniSpeciali = uClassAva.DisposizioniSpeciali
        uInfo.QtaEsenti = uClassAva.QtaEsenti
        uInfo.QtaLimitate = uClassAva.QtaLimitate
        uInfo.SuspendUpdate = conMain.Panel2Collapsed
    End Sub
    ''' <summary>
    ''' Only IDONU is changed from the selected row, but even a Nothing selection marks the record
    ''' as modified.
    ''' </summary>
    Private Sub uClassAva_eONUSelectionDetails_Edit(sender As Object, e As EventArgs(Of System.Collections.Generic.Dictionary(Of enONUColIndex, Object)))
        If Not e.Value Is Nothing Then
            Current.IDONU = CInt(e.Value.Item(enONUColIndex.ID))
        End If
        OnIsModiChanged()
    End Sub
    Private Sub uClassAva_eONUSelectionDetails_View(sender As Object, e As EventArgs(Of System.Collections.Generic.Dictionary(Of enONUColIndex, Object)))
        ' Divieto comes from the selected ONU row's DIVIETO column, or "1" when there is no row or
        ' the value is empty.
        Dim DVD As String = If(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.Item(enONUColIndex.DIVIETO)), "1", e.Value.Item(enONUColIndex.DIVIETO).ToString)
        uInfo.SuspendUpdate = True
        uInfo.Clear()
        uInfo.Divieto = DVD
        uInfo.StatoFisico = uClassAva.StatoFisico
        uInfo.CP = uClassAva.CaraPericolo
        uInfo.CPSec = uClassAva.CaraPericoloSec
        uInfo.CALVIVAN = uClassAva.CALVIVAN
        uInfo.CERDS = uClassAva.CERDS
        ' With no row, every ONU field comes from the control. With a row, each column is used and
        ' empty values become String.Empty; for example, an empty KEMLER gives "".
        If e.Value Is Nothing Then
            uInfo.ONU = uClassAva.ONU
            uInfo.Classe = uClassAva.Classe
            uInfo.ONUDS = uClassAva.ONUDS
            uInfo.Kemler = uClassAva.Kemler
            uInfo.GI = uClassAva.GI
            uInfo.CodiceRestrizioneGalleria = uClassAva.CodiceRestrizioneGalleria
            uInfo.CodiceClassificazione = uClassAva.CodiceClassificazione
            uInfo.DisposizioniSpeciali = uClassAva.DisposizioniSpeciali
            uInfo.QtaEsenti = uClassAva.QtaEsenti
            uInfo.QtaLimitate = uClassAva.QtaLimitate
        Else
            uInfo.ONU = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.ONU)), String.Empty, e.Value.Item(enONUColIndex.ONU))
            uInfo.Classe = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.CLASSE)), String.Empty, e.Value.Item(enONUColIndex.CLASSE))
            uInfo.ONUDS = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.ONUDS)), String.Empty, e.Value.Item(enONUColIndex.ONUDS))
            uInfo.Kemler = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.KEMLER)), String.Empty, e.Value.Item(enONUColIndex.KEMLER))
            uInfo.GI = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.GI)), String.Empty, e.Value.Item(enONUColIndex.GI))
            uInfo.CodiceRestrizioneGalleria = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.CodiceRestrizioneGalleria)), String.Empty, e.Value.Item(enONUColIndex.CodiceRestrizioneGalleria))
            uInfo.CodiceClassificazione = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.CodiceClassificazione)), String.Empty, e.Value.Item(enONUColIndex.CodiceClassificazione))
            uInfo.DisposizioniSpeciali = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.DisposizioniSpeciali)), String.Empty, e.Value.Item(enONUColIndex.DisposizioniSpeciali))
            uInfo.QtaEsenti = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.QTAESENTI)), String.Empty, e.Value.Item(enONUColIndex.QTAESENTI))
            uInfo.QtaLimitate = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.QTALIMITATE)), String.Empty, e.Value.Item(enONUColIndex.QTALIMITATE))
        End If
        uInfo.SuspendUpdate = conMain.Panel2Collapsed
    End Sub
    ''' <summary>
    ''' Field names are compared upper-cased, so "Doc.CI" and "DOC.CI" match. CI fails when it is
    ''' missing or only whitespace; GUIDP_AZIENDA fails when it is missing or Guid.Empty. Other
    ''' fields are not touched.
    ''' </summary>
    Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)
        Select Case e.Field.ToUpperInvariant
            Case "DOC.CI"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "DOCRICERCA", e.Field, enFieldErrorType.NullValue)
            Case "DOC.GUIDP_AZIENDA"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, "DOCRICERCA", e.Field, enFieldErrorType.NullValue)
        End Select
    End Sub
    ''' <summary>
    ''' For documents of type "CALVIVAN" every bound control except the notes box is forced read-only.
    ''' When the sender is the Binder itself, the narrowed value only drives the classification
    ''' control (read-only state, edit handlers, help key). Enable is then reset to e.NewValue so
    ''' the Binder keeps the state it asked for.
    ''' </summary>
    Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)
        ' Example: with Doc.Tipo "CALVIVAN", a text box other than txtUltInformazioni asking for
        ' True gets False.
        Dim Enable As Boolean = e.NewValue
        '' Alcuni campi non possono esssere modificati o vista la tipologia di documento
        If Current.Doc.Tipo = "CALVIVAN" AndAlso sender IsNot txtUltInformazioni Then
            Enable = False
        End If
        If sender Is Binder Then
            ' The edit handlers are removed first and re-added only when editing is enabled, so
            ' repeated events never attach them twice.
            RemoveHandler uClassAva.eCALVIVANSelectionDetails, AddressOf uClassAva_eCALVIVANSelectionDetails_Edit
            RemoveHandler uClassAva.eONUSelectionDetails, AddressOf uClassAva_eONUSelectionDetails_Edit
            If Not uClassAva Is Nothing Then uClassAva.ReadOnlyTXT = Not Enable
            If Enable Then
                AddHandler uClassAva.eCALVIVANSelectionDetails, AddressOf uClassAva_eCALVIVANSelectionDetails_Edit
                AddHandler uClassAva.eONUSelectionDetails, AddressOf uClassAva_eONUSelectionDetails_Edit
                ' Setting the key here overrides the Binder-derived default in IndicateKey from
                ' now on.
                IndicateKey = "HTML_frmDocRicerca_Load_RW"
            Else
                IndicateKey = "HTML_frmDocRicerca_Load_RO"
            End If
            Enable = e.NewValue
        End If
        e.NewValue = Enable
    End Sub
    ''' <summary>
    ''' Chooses the help key for the tab being selected. P5 needs a working preview, so a failed
    ''' preview cancels the selection. Tabs without their own key use IndicateKey.
    ''' </summary>
    Private Sub T1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles T1.Selecting
        If e.Action = TabControlAction.Selecting Then
            Dim frmApp As App.ADRApp = BaseApp(Of App.ADRApp).Current
            If e.TabPage Is P2 Then
                frmApp.Indicate("HTML_frmEditScheda_P2_Selected")
            ElseIf e.TabPage Is P3 Then
                frmApp.Indicate("HTML_frmEditScheda_P3_Consulente")
            ElseIf e.TabPage Is P5 Then
                If PrintPreviewControl() Then
                    frmApp.Indicate("HTML_frmEditScheda_AfterPreview")
                Else
                    e.Cancel = True
                End If
            Else
                frmApp.Indicate(IndicateKey)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' After the base binding, this attaches the validation and enabling handlers. It then turns
    ''' editing off when the Doc's state is TER, BLO or DEL. It needs Current and Current.Doc to be
    ''' set.
    ''' </summary>
    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()
        If Not Me.Binder Is Nothing Then
            AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
            AddHandler Binder.eEnablingControl, AddressOf binder_eEnablingControl

            If Current.Doc.Stato = "TER" OrElse Current.Doc.Stato = "BLO" OrElse Current.Doc.Stato = "DEL" Then
                Me.Binder.EnableControls = False
            Else
                Me.Binder.EnableControls = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' uClassAva is created only once, hidden and docked in panAva. Its view handlers are attached
    ''' here for the whole life of the form, while the edit handlers come and go with
    ''' binder_eEnablingControl. Base initialisation runs afterwards, and exceptions are logged.
    ''' </summary>
    Protected Overrides Sub proInitControls()
        Try
            uInfo.BoxDisclaimer = True
            If uClassAva Is Nothing Then
                uClassAva = New ucClassAva
                Me.uClassAva.Name = "uClassAva"
                Me.uClassAva.Visible = False
                Me.panAva.Controls.Add(uClassAva)
                uClassAva.Dock = System.Windows.Forms.DockStyle.Fill
                AddHandler uClassAva.eCALVIVANSelectionDetails, AddressOf uClassAva_eCALVIVANSelectionDetails_View
                AddHandler uClassAva.eONUSelectionDetails, AddressOf uClassAva_eONUSelectionDetails_View
            End If
            MyBase.proInitControls()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

End Class
End Namespace
