' Supplies the Crystal Reports class behind the picture reports of the VR, VX, CK1 and CR2
' technical file assessments, and it builds the report's data rows in code with LINQ. The
' framework reaches the class through the IReportWithExtendedFunctions members. ExecuteQuery reads
' the dataset held by the helper and joins requirements, schede, AR rows and AR fields into
' docFTVR1View, then loads the report header if that table is still empty. Parameter,
' AutoTranslate and ExecuteQuery all go through one lazily created clReportClassHelper, so
' ExecuteQuery filters on whatever parameters were set before it runs. The section properties at
' the end map names to fixed positions in the report definition.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Sixteen registrations cover two report keys (docFTVR1p001 and docFTVR1p001sel), four document
''' types (CK1, CR2, VR1, VX1) and two languages (it, en): 2 × 4 × 2 = 16. All of them point at this
''' same class and share the first argument 35 and the same semicolon-separated string. The class
''' never reads which key it was opened under. ExecuteQuery's only filter input is whether the
''' SchedeGUIDList parameter holds a list. A new document type therefore needs entries for both keys
''' in both languages to match the existing pattern.
''' </summary>
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.CK1", "CK1 Report Immagini 1", _
                            "Contiene tutte le immagini allegate della valutazione check list. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "CK1 Report Immagini 1", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.CK1", "CK1 Report Pictures 1", _
                            "Contains all the pictures for the check list assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "CK1 Report Pictures 1", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.CR2", "CR2 Report Immagini 1", _
                            "Contiene tutte le immagini allegate della conformità RESS. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "CR2 Report Immagini 1", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.CR2", "RC2 Report Pictures 1", _
                            "Contains all the pictures for the EHCR Conformity. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "RC2 Report Pictures 1", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.VR1", "AR1 Report Immagini 1", _
                            "Contiene tutte le immagini allegate della valutazione dei rischi. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "AR1 Report Immagini 1", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.VR1", "RA1 Report Pictures 1", _
                            "Contains all the pictures for the risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "RA1 Report Pictures 1", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.VX1", "VX1 Report Immagini 1", _
                            "Contiene tutte le immagini allegate della valutazione dei rischi personalizzata. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "VX1 Report Immagini 1", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001", "docFTVR.VX1", "RX1 Report Pictures 1", _
                            "Contains all the pictures for the custom risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "RX1 Report Pictures 1", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.CK1", "CK1 Report Immagini 1 (selezione utente)", _
                            "Contiene le immagini allegate ai requisiti selezionati nell'albero ed esaminati nella valutazione check list. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "CK1 Report 1 - selezione utente", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.CK1", "CK1 Report Pictures 1 (custom selection)", _
                            "Contains the pictures of the considered requirements checked by the user for the check list assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "CK1 Report 1 - custom selection", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.CR2", "CR2 Report Immagini 1 (selezione utente)", _
                            "Contiene le immagini allegate ai requisiti selezionati nell'albero ed esaminati nella conformità RESS. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "CR2 Report 1 - selezione utente", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.CR2", "RC2 Report Pictures 1 (custom selection)", _
                            "Contains the pictures of the considered requirements checked by the user for the EHCR Conformity. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "RC2 Report 1 - custom selection", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.VR1", "AR1 Report Immagini 1 (selezione utente)", _
                            "Contiene le immagini allegate ai requisiti selezionati nell'albero ed esaminati nella valutazione dei rischi. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "AR1 Report 1 - selezione utente", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.VR1", "RA1 Report Pictures 1 (custom selection)", _
                            "Contains the pictures of the considered requirements checked by the user for the risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "RA1 Report 1 - custom selection", "en")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.VX1", "VX1 Report Immagini 1 (selezione utente)", _
                            "Contiene le immagini allegate ai requisiti selezionati nell'albero ed esaminati nella valutazione dei rischi personalizzata. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "VX1 Report 1 - selezione utente", "it")> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReport(35, "docFTVR1p001sel", "docFTVR.VX1", "RX1 Report Pictures 1 (custom selection)", _
                            "Contains the pictures of the considered requirements checked by the user for the custom risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR1p001_IT_01;docFTVR1p001_IT_02", _
                            "", "RX1 Report 1 - custom selection", "en")> _
<Global.System.ComponentModel.ToolboxItem(False)> _
Public Class docFTVR1p001
    Inherits ReportClass
    Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions

    ''' <summary>
    ''' Backing field for Helper. It stays Nothing until the first Helper access creates it.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            ' The helper is created on first use and then reused. The parameters stored through
            ' Parameter and the dataset read as DataSetSource therefore come from the same helper
            ' instance for the life of this report object.
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Delegates translation to the helper and returns its result unchanged. It is advertised in
    ''' SupportedFunctions as AutoTranslate.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Returns True only when the helper's dataset is a cemfuDataSet and both the view copy and the
    ''' header step finish. A missing or differently typed dataset returns False without touching
    ''' anything. Any exception returns False after it is logged.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Dim bReturn As Boolean = False
        Try
            Dim ds As DataSet = Helper.DataSetSource
            ' The TypeOf test guards the CType below, so a dataset of another type is skipped
            ' instead of raising an InvalidCastException.
            If ds IsNot Nothing AndAlso TypeOf (ds) Is cemfuDataSet Then
                'Con questo report eseguo manualmente le query (così posso usare le funzioni LINQ sul dataset)
                With CType(ds, cemfuDataSet)
                    ' First throws when no technical file row has a Tipo starting with VR or
                    ' VX or equal to CK1 or CR2. The catch below then logs it, and the method returns
                    ' False before the view is touched. The GUID chosen here is used as the
                    ' fallback SchedaGUIDP_DOC and as the key for loading the header.
                    Dim GUIDP_Doc As Guid = (From ft In .FascicoloTecnico Where ft.Tipo.StartsWith("VR") Or ft.Tipo.StartsWith("VX") Or ft.Tipo = "CK1" Or ft.Tipo = "CR2").First.GUID
                    ' TryCast gives Nothing when the parameter is unset or holds another type, and
                    ' Nothing turns off the scheda filter in the query, so the full report is
                    ' produced. When a list is given, Contains compares row objects. The list must
                    ' therefore hold docFTVRScheda rows of this same dataset; rows taken from
                    ' another dataset instance never match and leave the view empty.
                    Dim Schede_List As IEnumerable(Of cemfuDataSet.docFTVRSchedaRow) = TryCast(Parameter(Framework.UI.Reports.Enums.enDefaultReportParameters.SchedeGUIDList.ToString), IEnumerable(Of cemfuDataSet.docFTVRSchedaRow))

                    ' Inner joins keep only non-CAP requirements that are linked through
                    ' relVRSchedaRequisito to an existing scheda. The Group Join pairs each scheda
                    ' with its AR rows whose Revisione equals Applicabile written as two uppercase
                    ' hex digits. Applicabile 10 gives "0A" and a null Applicabile gives "00", so
                    ' an AR with Revisione "0a" or "10" is not matched. DefaultIfEmpty turns an
                    ' unmatched AR into Nothing with key Guid.Empty, and the field join then
                    ' matches only fields whose GUIDP_AR is Guid.Empty. Rows are ordered by
                    ' requirement NodoSX, AR CI, AR GUID and field Ordine.
                    Dim FilteredQuery = _
                        From req In .Requisito _
                               Where req.Tipo <> "CAP" _
                               Join rel In .relVRSchedaRequisito _
                                  On req.GUID Equals rel.GUID_Requisito _
                        Join scheda In .docFTVRScheda _
                          On rel.GUIDP_VRScheda Equals scheda.GUID _
                              Group Join ar In .docFTVRSchedaAR _
                                  On scheda.GUID Equals If(ar Is Nothing, Guid.Empty, ar.GUIDP_VRScheda) _
                                  And String.Format("{0:X2}", If(scheda.IsApplicabileNull, 0, scheda.Applicabile)) Equals If(ar IsNot Nothing AndAlso Not ar.IsRevisioneNull, NotNull(ar.Revisione, String.Empty), String.Empty) _
                                  Into Group _
                              From ar In Group.DefaultIfEmpty() _
                          Join campo In .docFTVRSchedaARCampo _
                            On If(ar Is Nothing, Guid.Empty, ar.GUID) Equals If(campo Is Nothing, Guid.Empty, campo.GUIDP_AR) _
                              Where If(scheda.IsApplicabileNull, 0, scheda.Applicabile) <> enCEMFUCheckListApplicabile.NONAPPLICABILE And (Schede_List Is Nothing OrElse Schede_List.Contains(scheda)) _
                              Order By If(req.IsNodoSXNull, 0, req.NodoSX), If(ar IsNot Nothing AndAlso Not ar.IsCINull, NotNull(ar.CI, String.Empty), String.Empty), If(ar Is Nothing, Guid.Empty, ar.GUID), If(campo IsNot Nothing AndAlso Not campo.IsOrdineNull, NotNull(campo.Ordine, 0), 0) _
                        Select RequisitoGUID = req.GUID, RequisitoTipo = req.Tipo, RequisitoCI = If(req.IsCINull, String.Empty, req.CI), RequisitoTitolo = If(req.IsTitoloNull, String.Empty, req.Titolo), RequisitoScheda = If(Not req.IsSchedaNull, req.Scheda, 0), RequisitoDS = If(req.IsDSNull, String.Empty, req.DS), RequisitoNodoSX = If(req.IsNodoSXNull, 0, req.NodoSX), RequisitoNodoDX = If(req.IsNodoDXNull, 0, req.NodoDX), _
                      SchedaGUID = If(scheda Is Nothing, System.Convert.DBNull, scheda.GUID), SchedaGUIDP_DOC = If(scheda Is Nothing, GUIDP_Doc, scheda.GUIDP_DOC), NormaGUID = req.GUIDP_Norma, SchedaTipo = If(scheda Is Nothing, String.Empty, If(scheda.IsTipoNull, String.Empty, scheda.Tipo)), SchedaApplicabile = If(scheda IsNot Nothing AndAlso Not scheda.IsApplicabileNull, scheda.Applicabile, 0), SchedaConforme = If(scheda IsNot Nothing AndAlso Not scheda.IsConformeNull, scheda.Conforme, 0), _
                      SchedaDtScheda = If(scheda Is Nothing, System.Convert.DBNull, If(scheda.IsdtSchedaNull, System.Convert.DBNull, scheda.dtScheda)), SchedaFirma = If(scheda IsNot Nothing, If(Not scheda.IsFirmaNull, scheda.Firma, String.Empty), System.Convert.DBNull), SchedaMansione = If(scheda IsNot Nothing, If(Not scheda.IsMansioneNull, scheda.Mansione, String.Empty), System.Convert.DBNull), _
                      ARGUID = If(ar Is Nothing, System.Convert.DBNull, ar.GUID), ARCI = If(ar Is Nothing, String.Empty, If(ar.IsCINull, String.Empty, ar.CI)), _
                      CampoGUID = If(campo Is Nothing, System.Convert.DBNull, campo.GUID), CampoTipo = If(campo Is Nothing, String.Empty, If(campo.IsTipoNull, String.Empty, campo.Tipo)), CampoFormato = If(campo Is Nothing, String.Empty, If(campo.IsFormatoNull, String.Empty, campo.Formato)), CampoStato = If(campo Is Nothing, "ROX", If(campo.IsStatoNull, "ROX", campo.Stato)), CampoOrdine = If(campo Is Nothing, 0, If(campo.IsOrdineNull, 0, campo.Ordine)), _
                      CampoTitolo = If(campo Is Nothing, System.Convert.DBNull, If(campo.IsTitoloNull, System.Convert.DBNull, campo.Titolo)), CampoDS = If(campo Is Nothing, System.Convert.DBNull, If(campo.IsDSNull, System.Convert.DBNull, campo.DS)), CampoValore = If(campo Is Nothing, System.Convert.DBNull, If(campo.IsValoreNull, System.Convert.DBNull, campo.Valore)), CampoNote = If(campo Is Nothing, System.Convert.DBNull, If(campo.IsNoteNull, System.Convert.DBNull, campo.Note)), TotCartelli = 0, TotNorme = 0, TotPericoli = 0, TotRequisiti = 0, TotAllegati = If(campo Is Nothing, 0, .relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", campo.GUID)).Count)

                    ' Cleared first so that each call replaces the previous rows instead of
                    ' appending to them. If the copy below then fails, the view stays empty.
                    .docFTVR1View.Clear()
                    ' The query is deferred, so the joins, the NONAPPLICABILE and scheda-list
                    ' filters and the attachment counts all run here, inside the Try. Each output
                    ' row pairs a requirement with one AR field. Null strings become empty, and a
                    ' missing AR gives a DBNull ARGUID. Null dates and the field's Titolo, DS,
                    ' Valore and Note become DBNull, and a null Stato becomes "ROX". TotCartelli,
                    ' TotNorme, TotPericoli and TotRequisiti are fixed at 0. TotAllegati counts
                    ' the relRTFAllegato rows whose GUIDP_RTFField equals the field GUID, using a
                    ' DataTable.Select filter; a field with three such rows gets 3.
                    DataSetLinqOperators.CopyToDataTable(FilteredQuery, .docFTVR1View, LoadOption.PreserveChanges)

                    ' The header is filled only when it is empty, so a header already loaded by
                    ' the caller or by an earlier run is kept. It is keyed by GUIDP_Doc, the first
                    ' matching technical file row, not by the schede that passed the filter.
                    If .ReportHeaderViewer.Rows.Count = 0 Then
                        ' The Using block disposes the table adapter once the fill has run, even
                        ' if the fill throws.
                        Using adp As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
                            adp.FillByDocGUID(.ReportHeaderViewer, GUIDP_Doc)
                        End Using
                    End If

                End With
                ' Reached only when the view copy and the header step both finished without an
                ' exception.
                bReturn = True
            End If
        Catch ex As Exception
            bReturn = False
            ' The exception is logged and not rethrown, so callers see only the False result. By
            ' this point docFTVR1View may already have been cleared.
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Reads and writes go straight to the helper's parameter store, keyed by name. ExecuteQuery
    ''' reads the SchedeGUIDList entry through this property, so that entry must be set before
    ''' ExecuteQuery runs if the report is to be restricted.
    ''' </summary>
    Public Property Parameter(sName As String) As Object Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    Public ReadOnly Property SupportedFunctions() As Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' Advertises AutoTranslate and QueryGenerator, the two extended functions that do work
            ' here. EvokeCustomMethod is not among them.
            Return Framework.UI.Reports.Enums.enReportExtendedFunctionType.AutoTranslate + Framework.UI.Reports.Enums.enReportExtendedFunctionType.QueryGenerator
        End Get
    End Property

    Public Function EvokeCustomMethod(sMethodName As String) As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        ' Returns False for any method name, since this report defines no custom methods.
        Return False
    End Function

    Public Overrides Property ResourceName() As String
        Get
            ' Fixed to the report file name. The setter discards any assigned value, so the name
            ' cannot be changed from outside.
            Return "docFTVR1p001.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always reports True. As with the other overridden properties, assignments are
            ' ignored.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' Built from the namespace prefix and the same file name that ResourceName returns. If
            ' the .rpt file is renamed or moved, both getters must change together.
            Return "Jallavik.Macchine.Reports.docFTVR1p001.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#Region "Sezioni del report"

    ''' <summary>
    ''' Sezione 1 del report Header: Testate dei report RTF
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property reportH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Every section property returns the section at a fixed position in
            ' ReportDefinition.Sections. The positions follow the section order of the .rpt, so
            ' adding, removing or reordering sections in the designer shifts every later index. An
            ' index past the last section throws when the property is read.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 2 del report Header: Testate del documento da cui deriva il report
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property reportH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Position 1, directly after reportH1. The three report header sections occupy
            ' positions 0 to 2.
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 3 del report Header: Titolo del report
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property reportH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Page Header: Testate RTF (se previste)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The page header sections start at position 3, right after the three report header
            ' sections, and run through position 6.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 2 del report Page Header: Testate dei report derivati dal documento originale (SOLO per i Quaderni/Istruzioni)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 3 del report Page Header: Titolo del Report/Reprot RTF trascurato (SOLO per i Quaderni/Istruzioni)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 4 del report Page Header: Titolo del Report/Reprot RTF trascurato (SOLO per i Quaderni/Istruzioni)
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Group Header: Testate della Scheda in detail
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The group header sections start at position 7. grpSchedaH1, grpSchedaH2 and
            ' grpSchedaH4 take positions 7, 8 and 9, with no grpSchedaH3 between them.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 2 del report Group Header: Testate dell'AR della Scheda in detail
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 4 del report Group Header: Testate della Scheda in detail
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Group Header: Testate dell'AR in detail
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpARH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Position 10 is the last group header. The detail sections follow from position 11.
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Titolo della proprietà o del campo della scheda da riportare
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoTitolo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The detail sections take positions 11 to 14, from campoTitolo through EmptyDetail,
            ' in the order the properties are declared.
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Titolo della descrizione della foto del campo della scheda da riportare
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoAllegati() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    ''' <summary>
    ''' Sezione dell'oggetto immagine formattato
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoAllegatiDescription() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    ''' <summary>
    ''' Sezione Detail senza campi
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property EmptyDetail() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Group Footer: Gesione di proprietà dell'AR 
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpARF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The group footers take positions 15 and 16, with the AR footer placed before the
            ' Scheda footer.
            Return Me.ReportDefinition.Sections(15)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Group Footer: Gestione della Scheda in uso
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(16)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Footers: Footers RTF e generico
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportF() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The report footer sits at position 17, before the page footers at positions 18 to
            ' 20.
            Return Me.ReportDefinition.Sections(17)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 1 del report Page Footers: Footers RTF
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(18)
        End Get
    End Property

    ''' <summary>
    ''' Sezione 2 del report Page Footers: Footers RTF e generico
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(19)
        End Get
    End Property

    ''' <summary>
    ''' Last mapped section, at position 20, after pageF1 and pageF2. Unlike the others it has no
    ''' summary. Its return type Section resolves to CrystalDecisions.CrystalReports.Engine.Section
    ''' through the imports.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As Section
        Get
            Return Me.ReportDefinition.Sections(20)
        End Get
    End Property

#End Region

End Class
