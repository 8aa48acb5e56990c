' Builds the rows behind a Crystal Reports layout embedded as docFTVR2p001.rpt. ExecuteQuery takes
' a cemfuDataSet from the helper and picks the GUID of a FascicoloTecnico row of Tipo VR2 or VX2.
' It then joins norPericolo, relVRSchedaPericolo, docFTVRScheda, docFTVRSchedaAR and
' docFTVRSchedaARCampo into flat rows, writes them into docFTVR2View and, when that table is
' empty, fills ReportHeaderViewer for the same GUID. One clReportClassHelper, built on first use,
' holds both the dataset and the named parameters, so Parameter, AutoTranslate and ExecuteQuery
' share it, and a sheet filter passed as SchedeSelezionate takes effect only if it is stored
' through Parameter before ExecuteQuery runs. The other members return fixed resource names and
' expose the layout sections by their position.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Two report ids are registered, the full one and the "sel" one, each for VR2 and VX2 and each
''' in Italian and English. Only the "sel" variants are meant to pass SchedeSelezionate.
''' </summary>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001", "docFTVR.VR2", "AR2 Report Immagini 1", "Contiene tutte le immagini allegate della valutazione dei rischi. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "AR2 Report Immagini 1", "it")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001", "docFTVR.VR2", "RA2 Report Pictures 1", "Contains all the pictures for the risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "RA2 Report Pictures 1", "en")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001", "docFTVR.VX2", "VX2 Report Immagini 1", "Contiene tutte le immagini allegate della valutazione dei rischi personalizzata. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "VX2 Report Immagini 1", "it")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001", "docFTVR.VX2", "RX2 Report Pictures 1", "Contains all the pictures for the custom risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "RX2 Report Pictures 1", "en")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001sel", "docFTVR.VR2", "AR2 Report Immagini 1 (selezione utente)", "Contiene le immagini allegate ai pericoli selezionati nell'albero ed esaminati nella valutazione dei rischi. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "AR2 Report 1 - selezione utente", "it")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001sel", "docFTVR.VR2", "RA2 Report Pictures 1 (custom selection)", "Contains the pictures of the considered hazards checked by the user for the risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "RA2 Report 1 - custom selection", "en")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001sel", "docFTVR.VX2", "VX2 Report Immagini 1 (selezione utente)", "Contiene le immagini allegate ai pericoli selezionati nell'albero ed esaminati nella valutazione dei rischi personalizzata. Le immagini sono disposte in verticale rispettando le proporzioni del formato A4.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "VX2 Report 1 - selezione utente", "it")>
<FMWReport(enFMWReportOutputs.DocFT, "docFTVR2p001sel", "docFTVR.VX2", "RX2 Report Pictures 1 (custom selection)", "Contains the pictures of the considered hazards checked by the user for the custom risk assessment. The pictures are arranged vertically respecting the A4 format sizes.", "docFTVR2p001_IT_01;docFTVR2p001_IT_02", "", "RX2 Report 1 - custom selection", "en")>
<System.ComponentModel.ToolboxItem(False)>
Public Class docFTVR2p001 : Inherits CrystalDecisions.CrystalReports.Engine.ReportClass : Implements IReportWithExtendedFunctions
    ''' <summary>
    ''' Created on first use of Helper and then reused for the life of this report.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' The first member that touches Helper builds it with this report passed to the constructor,
    ''' and every later call returns that same object, so a parameter stored before ExecuteQuery is
    ''' still there when the query reads it.
    ''' </summary>
    Public ReadOnly Property Helper As clReportClassHelper
        Get
            ' Parameters and the dataset source live in this helper, so every access has to go
            ' through the same instance.
            If cHelper Is Nothing Then
                ' cHelper is assigned only here, so the helper always belongs to this report
                ' instance.
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' The result is the helper's TranslateReport value passed through unchanged; calling this
    ''' before any other member also creates the helper.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        ' Translation is handled entirely by the helper; this class adds nothing to it.
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Returns True only when docFTVR2View has been refilled and the header step has finished; an
    ''' exception, a missing dataset or a dataset of another type gives False. Output rows are
    ''' sorted by hazard NodoSX, then AR CI, then AR GUID, then field Ordine, with null values
    ''' replaced by defaults before comparing, so rows of the same hazard and the same AR block stay
    ''' together in field order. The Tot counters other than TotAllegati are always 0 in every row.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        ' Starts False, so skipping the With block or landing in the Catch both report failure.
        Dim bResult As Boolean = False
        ' The LINQ query is deferred: it only runs when CopyToDataTable enumerates it, so its
        ' errors surface there, after docFTVR2View has already been cleared. TotAllegati runs a
        ' DataTable.Select filter on relRTFAllegato once for each field row during that same
        ' enumeration, matching GUIDP_RTFField against the field GUID written as a quoted string.
        Try

            ' The dataset is whatever the helper holds at this moment; this method does not create
            ' one, and it writes only docFTVR2View and, when empty, ReportHeaderViewer. The other
            ' tables must already be filled, since all the joins read them in memory.
            Dim myDs As System.Data.DataSet = Helper.DataSetSource
            ' Any other dataset type, or a missing one, leaves the result False without
            ' logging anything.
            If myDs IsNot Nothing AndAlso TypeOf myDs Is cemfuDataSet Then
                ' First throws when no FascicoloTecnico row has Tipo "VR2" or "VX2", and the
                ' Catch turns that into False. When several rows match, the first one supplies
                ' GUID_FT.
                With DirectCast(myDs, cemfuDataSet)

                    ' query data
                    Dim GUID_FT As Guid = (From ft In .FascicoloTecnico Where ft.Tipo = "VR2" Or ft.Tipo = "VX2").First.GUID

                    ' A missing parameter, or one that is not a sequence of docFTVRSchedaRow,
                    ' gives Nothing, and then the query includes all sheets.
                    Dim schedeSelezionate As IEnumerable(Of cemfuDataSet.docFTVRSchedaRow) = TryCast(Me.Parameter(enDefaultReportParameters.SchedeSelezionate.ToString()), IEnumerable(Of cemfuDataSet.docFTVRSchedaRow))

                    ' Only hazards whose Tipo is not "CAP" and that are linked to a sheet
                    ' through relVRSchedaPericolo take part, because both joins are inner
                    ' joins.
                    Dim docFTVR2 As Object = (From per In .norPericolo Where per.Tipo <> "CAP"
                                              Join rel In .relVRSchedaPericolo On per.GUID Equals rel.GUID_norPericolo
                                              Join scheda In .docFTVRScheda On rel.GUIDP_VRScheda Equals scheda.GUID
                                              Group Join ar In .docFTVRSchedaAR On scheda.GUID Equals If(ar Is Nothing, Guid.Empty, ar.GUIDP_VRScheda) And String.Format("{0:X2}", If(scheda.IsApplicabileNull, 0, scheda.Applicabile)) Equals If(ar IsNot Nothing AndAlso Not ar.IsRevisioneNull, BaseApp.NotNull(ar.Revisione, String.Empty), String.Empty) Into Group
                                              From ar In Group.DefaultIfEmpty
                                              Join campo In .docFTVRSchedaARCampo On If(ar Is Nothing, Guid.Empty, ar.GUID) Equals If(campo Is Nothing, Guid.Empty, campo.GUIDP_AR)
                                              Where If(scheda.IsApplicabileNull, 0, scheda.Applicabile) <> 0 And (schedeSelezionate Is Nothing OrElse schedeSelezionate.Contains(scheda))
                                              Order By If(per.IsNodoSXNull, 0, per.NodoSX), If(ar IsNot Nothing AndAlso Not ar.IsCINull, BaseApp.NotNull(ar.CI, String.Empty), String.Empty), If(ar Is Nothing, Guid.Empty, ar.GUID), If(campo IsNot Nothing AndAlso Not campo.IsOrdineNull, BaseApp.NotNull(campo.Ordine, 0), 0)
                                              Select PericoloGUID = per.GUID, PericoloTipo = per.Tipo, PericoloCI = If(per.IsCINull, String.Empty, per.CI), PericoloTitolo = If(per.IsTitoloNull, String.Empty, per.Titolo), PericoloScheda = If(per.IsSchedaNull, 0, per.Scheda), PericoloDS = If(per.IsDSNull, String.Empty, per.DS), PericoloNodoSX = If(per.IsNodoSXNull, 0, per.NodoSX), PericoloNodoDX = If(per.IsNodoDXNull, 0, per.NodoDX),
                                                     SchedaGUID = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUID)), SchedaGUIDP_DOC = If(scheda Is Nothing, GUID_FT, scheda.GUIDP_DOC), NormaGUID = Convert.DBNull, SchedaTipo = If(scheda Is Nothing, String.Empty, If(scheda.IsTipoNull, String.Empty, scheda.Tipo)), SchedaApplicabile = If(scheda Is Nothing, 0, If(Not scheda.IsApplicabileNull, scheda.Applicabile, 0)), SchedaConforme = If(scheda Is Nothing, 0, If(Not scheda.IsConformeNull, scheda.Conforme, 0)), SchedaDtScheda = If(scheda Is Nothing, Convert.DBNull, If(scheda.IsdtSchedaNull, Convert.DBNull, CObj(scheda.dtScheda))), SchedaFirma = If(scheda Is Nothing, Convert.DBNull, If(Not scheda.IsFirmaNull, scheda.Firma, String.Empty)), SchedaMansione = If(scheda Is Nothing, Convert.DBNull, If(Not scheda.IsMansioneNull, scheda.Mansione, String.Empty)),
                                                     ARGUID = If(ar Is Nothing, Convert.DBNull, CObj(ar.GUID)), ARCI = If(ar Is Nothing, String.Empty, If(ar.IsCINull, String.Empty, ar.CI)),
                                                     CampoGUID = If(campo Is Nothing, Convert.DBNull, CObj(campo.GUID)), CampoTipo = If(campo Is Nothing, String.Empty, If(campo.IsTipoNull, String.Empty, campo.Tipo)), CampoFormato = If(campo Is Nothing, String.Empty, If(campo.IsFormatoNull, String.Empty, campo.Formato)), CampoStato = If(campo Is Nothing, "ROX", If(campo.IsStatoNull, "ROX", campo.Stato)), CampoOrdine = If(campo Is Nothing, 0, If(campo.IsOrdineNull, 0, campo.Ordine)), CampoTitolo = If(campo Is Nothing, Convert.DBNull, If(campo.IsTitoloNull, Convert.DBNull, campo.Titolo)), CampoDS = If(campo Is Nothing, Convert.DBNull, If(campo.IsDSNull, Convert.DBNull, campo.DS)), CampoValore = If(campo Is Nothing, Convert.DBNull, If(campo.IsValoreNull, Convert.DBNull, campo.Valore)), CampoNote = If(campo Is Nothing, Convert.DBNull, If(campo.IsNoteNull, Convert.DBNull, campo.Note)),
                                                     TotCartelli = 0, TotNorme = 0, TotPericoli = 0, TotRequisiti = 0,
                                                     TotAllegati = If(campo Is Nothing, 0, .relRTFAllegato.Select($" GUIDP_RTFField = '{campo.GUID}' ").Count())
                                             )

                    ' The view is emptied first so rows from an earlier run on the same
                    ' dataset do not stay in the report.
                    .docFTVR2View.Clear()
                    ' The AR group join matches on two keys at once: the sheet GUID against
                    ' GUIDP_VRScheda, and the sheet's Applicabile formatted as two uppercase hex
                    ' digits against the AR Revisione. For example, an integer Applicabile of 10
                    ' gives "0A", so only an AR row with Revisione "0A" joins; sheets with null or
                    ' 0 Applicabile are dropped by the Where clause. DefaultIfEmpty keeps a sheet
                    ' with no matching AR, but the next join to docFTVRSchedaARCampo is an inner
                    ' join, so every copied row comes from exactly one field row.
                    DataSetLinqOperators.CopyToDataTable(docFTVR2, .docFTVR2View, LoadOption.PreserveChanges)

                    ' The header is loaded by GUID_FT only when the table is empty. A table
                    ' that already has rows is used as it is, whatever document it was filled
                    ' for.
                    If .ReportHeaderViewer.Rows.Count = 0 Then
                        ' The adapter is disposed right after the fill.
                        Using tbl As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter
                            ' GUID_FT is the one taken from the first matching FascicoloTecnico
                            ' row, so header and view rows refer to that same row only when the
                            ' header table was empty on entry.
                            tbl.FillByDocGUID(.ReportHeaderViewer, GUID_FT)
                        End Using
                    End If

                    ' Reached only when the GUID lookup, the copy into docFTVR2View and the header
                    ' step all finished without throwing.
                    bResult = True
                End With
            End If
        Catch ex As Exception
            ' Every failure in the query or the header fill ends here. Callers only see the
            ' False result, and the exception goes to the global log.
            bResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bResult
    End Function

#Region "IReportWithExtendedFunctions"

    ''' <summary>
    ''' Values are kept by the helper under sName. ExecuteQuery reads SchedeSelezionate through
    ''' this property.
    ''' </summary>
    Public Property Parameter(sName As String) As Object Implements Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Me.Helper.ReportParameter(sName)
        End Get
        Set(value As Object)
            ' For SchedeSelezionate the stored value must be an IEnumerable(Of docFTVRSchedaRow)
            ' whose rows come from the same dataset instance ExecuteQuery reads, because Contains
            ' compares DataRow objects by reference; equal rows copied from another dataset match
            ' nothing and leave the view empty.
            Me.Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' The two flags are joined with a bitwise Or, so the single returned value carries both at
    ''' once.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions As Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' Only AutoTranslate and QueryGenerator are declared. EvokeCustomMethod is not
            ' listed and always returns False.
            Return Enums.enReportExtendedFunctionType.AutoTranslate Or Enums.enReportExtendedFunctionType.QueryGenerator
        End Get
    End Property

    Public Function EvokeCustomMethod(sMethodName As String) As Boolean Implements Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

#End Region

    ''' <summary>
    ''' The setter ignores the value, so the layout file cannot be swapped at runtime.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            ' Only the file name is returned here; FullResourceName adds the namespace, and both
            ' must name the same .rpt.
            Return "docFTVR2p001.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always True whatever a caller assigns, because the setter discards the value.
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' This must match the embedded resource name, namespace included, or the layout is not
    ''' found.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docFTVR2p001.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Each of these properties reads a section by its position in the layout. When sections
    ''' are added, removed or reordered in the .rpt, the indexes must be updated to match.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property reportH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' reportH1, reportH2 and reportH3 take indexes 0 to 2 and the page headers follow at 3
            ' to 6, so inserting one more report header section in the layout shifts every later
            ' index here by one.
            Return MyBase.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property reportH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property reportH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The sheet group headers sit at 7 and 8, but the next one is named grpSchedaH4 at
            ' index 9; the property names need not follow the indexes, and only the position in
            ' the layout decides which section is returned.
            Return MyBase.ReportDefinition.Sections(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpARH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The AR group header at 10 opens inside the sheet group, and its footer grpARF1 at 15
            ' comes before grpSchedaF1 at 16, so the footers close in the reverse order of the
            ' headers.
            Return MyBase.ReportDefinition.Sections(10)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoTitolo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Indexes 11 to 14 lie between the AR group header at 10 and its footer at 15, so
            ' these four sections fall inside each AR group of the report.
            Return MyBase.ReportDefinition.Sections(11)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoAllegati() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoAllegatiDescription() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(13)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property EmptyDetail() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(14)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpARF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(15)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(16)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportF() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The report footer at 17 precedes the three page footers at 18, 19 and 20 in this
            ' list.
            Return MyBase.ReportDefinition.Sections(17)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(18)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return MyBase.ReportDefinition.Sections(19)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' This is the highest index read here, so the layout must hold at least 21 sections
            ' for every property of this class to resolve.
            Return MyBase.ReportDefinition.Sections(20)
        End Get
    End Property

End Class
