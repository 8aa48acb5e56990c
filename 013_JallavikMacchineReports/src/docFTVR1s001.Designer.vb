Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Attributes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Jallavik.Framework.UI.Reports.Classes
Imports Jallavik.Framework.UI.Reports.Enums
Imports System.Data
Imports System.ComponentModel
Imports Jallavik.Framework.Data.LINQ

<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1", "Contiene tutti i requisiti esaminati nella valutazione check list", "docFTVR1s001_IT_01", "", "CK1 Report 1", "it", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (schede applicabili)", "Contiene solo le schede dei requisiti applicabili nella valutazione check list", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "CK1 Report 1 - schede applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (schede conformi)", "Contiene solo le schede dei requisiti applicabili e conformi nella valutazione check list", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "CK1 Report 1 - schede conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (schede non applicabili)", "Contiene solo le schede dei requisiti non applicabili nella valutazione check list", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "CK1 Report 1 - schede non applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (schede non conformi)", "Contiene solo le schede dei requisiti applicabili e non conformi nella valutazione check list", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "CK1 Report 1 - schede non conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1", "Contains only the considered requirements for the check list assessment", "docFTVR1s001_IT_01", "", "CK1 Report 1", "en", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (applicable cards)", "Contains only the applicable requirements for the check list assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "CK1 Report 1 - applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (comply cards)", "Contains only the comply requirements of the check list assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "CK1 Report 1 - comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (not applicable cards)", "Contains only not applicable requirements of the check list assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "CK1 Report 1 - not applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CK1", "CK1 Report 1 (not comply cards)", "Contains only not comply requirements of the check list assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "CK1 Report 1 - not comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "CR2 Report 1", "Contiene tutti i requisiti esaminati nella conformità RESS", "docFTVR1s001_IT_01", "", "CR2 Report 1", "it", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "CR2 Report 1 (schede applicabili)", "Contiene solo le schede dei requisiti applicabili nella conformità RESS", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "CR2 Report 1 - schede applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "CR2 Report 1 (schede conformi)", "Contiene solo le schede dei requisiti applicabili e conformi nella conformità RESS", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "CR2 Report 1 - schede conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "CR2 Report 1 (schede non applicabili)", "Contiene solo le schede dei requisiti non applicabili nella conformità RESS", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "CR2 Report 1 - schede non applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "CR2 Report 1 (schede non conformi)", "Contiene solo le schede dei requisiti applicabili e non conformi nella conformità RESS", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "CR2 Report 1 - schede non conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "RC2 Report 1", "Contains only the considered requirements for the EHCR Conformity", "docFTVR1s001_IT_01", "", "RC2 Report 1", "en", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "RC2 Report 1 (applicable cards)", "Contains only the applicable requirements for the EHCR Conformity", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "RC2 Report 1 - applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "RC2 Report 1 (comply cards)", "Contains only the comply requirements of the EHCR Conformity", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "RC2 Report 1 - comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "RC2 Report 1 (not applicable cards)", "Contains only not applicable requirements of the EHCR Conformity", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "RC2 Report 1 - not applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.CR2", "RC2 Report 1 (not comply cards)", "Contains only not comply requirements of the EHCR Conformity", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "RC2 Report 1 - not comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "AR1 Report 1", "Contiene tutti i requisiti esaminati nella valutazione dei rischi", "docFTVR1s001_IT_01", "", "AR1 Report 1", "it", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "AR1 Report 1 (schede applicabili)", "Contiene solo le schede dei requisiti applicabili nella valutazione dei rischi", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "AR1 Report 1 - schede applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "AR1 Report 1 (schede conformi)", "Contiene solo le schede dei requisiti applicabili e conformi nella valutazione dei rischi", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "AR1 Report 1 - schede conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "AR1 Report 1 (schede non applicabili)", "Contiene solo le schede dei requisiti non applicabili nella valutazione dei rischi", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "AR1 Report 1 - schede non applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "AR1 Report 1 (schede non conformi)", "Contiene solo le schede dei requisiti applicabili e non conformi nella valutazione dei rischi", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "AR1 Report 1 - schede non conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "RA1 Report 1", "Contains only the considered requirements for the risk assessment", "docFTVR1s001_IT_01", "", "RA1 Report 1", "en", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "RA1 Report 1 (applicable cards)", "Contains only the applicable requirements for the risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "RA1 Report 1 - applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "RA1 Report 1 (comply cards)", "Contains only the comply requirements of the risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "RA1 Report 1 - comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "RA1 Report 1 (not applicable cards)", "Contains only not applicable requirements of the risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "RA1 Report 1 - not applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VR1", "RA1 Report 1 (not comply cards)", "Contains only not comply requirements of the risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "RA1 Report 1 - not comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "VX1 Report 1", "Contiene tutti i requisiti esaminati nella valutazione dei rischi personalizzata", "docFTVR1s001_IT_01", "", "VX1 Report 1", "it", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "VX1 Report 1 (schede applicabili)", "Contiene solo le schede dei requisiti applicabili nella valutazione dei rischi personalizzata", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "VX1 Report 1 - schede applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "VX1 Report 1 (schede conformi)", "Contiene solo le schede dei requisiti applicabili e conformi nella valutazione dei rischi personalizzata", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "VX1 Report 1 - schede conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "VX1 Report 1 (schede non applicabili)", "Contiene solo le schede dei requisiti non applicabili nella valutazione dei rischi personalizzata", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "VX1 Report 1 - schede non applicabili", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "VX1 Report 1 (schede non conformi)", "Contiene solo le schede dei requisiti applicabili e non conformi nella valutazione dei rischi personalizzata", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "VX1 Report 1 - schede non conformi", "it")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "RX1 Report 1", "Contains only the considered requirements for the custom risk assessment", "docFTVR1s001_IT_01", "", "RX1 Report 1", "en", 3)> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "RX1 Report 1 (applicable cards)", "Contains only the applicable requirements for the custom risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 ", "RX1 Report 1 - applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "RX1 Report 1 (comply cards)", "Contains only the comply requirements of the custom risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 1 ", "RX1 Report 1 - comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "RX1 Report 1 (not applicable cards)", "Contains only not applicable requirements of the custom risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 255 ", "RX1 Report 1 - not applicable cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001", "docFTVR.VX1", "RX1 Report 1 (not comply cards)", "Contains only not comply requirements of the custom risk assessment", "docFTVR1s001_IT_01", " {docFTVR2View.SchedaApplicabile} = 1 AND {docFTVR2View.SchedaConforme} = 255 ", "RX1 Report 1 - not comply cards", "en")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.CK1", "CK1 Report 1 (selezione utente)", "Contiene i requisiti selezionati nell'albero ed esaminati nella valutazione check list", "docFTVR1s001_IT_01", "", "CK1 Report 1 - selezione utente", "it")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.CK1", "CK1 Report 1 (custom selection)", "Contains the considered requirements checked by the user for the check list assessment", "docFTVR1s001_IT_01", "", "CK1 Report 1 - custom selection", "en")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.CR2", "CR2 Report 1 (selezione utente)", "Contiene i requisiti selezionati nell'albero ed esaminati nella conformità RESS", "docFTVR1s001_IT_01", "", "CR2 Report 1 - selezione utente", "it")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.CR2", "RC2 Report 1 (custom selection)", "Contains the considered requirements checked by the user for the EHCR Conformity", "docFTVR1s001_IT_01", "", "RC2 Report 1 - custom selection", "en")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.VR1", "AR1 Report 1 (selezione utente)", "Contiene i requisiti selezionati nell'albero ed esaminati nella valutazione dei rischi", "docFTVR1s001_IT_01", "", "AR1 Report 1 - selezione utente", "it")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.VR1", "RA1 Report 1 (custom selection)", "Contains the considered requirements checked by the user for the risk assessment", "docFTVR1s001_IT_01", "", "RA1 Report 1 - custom selection", "en")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.VX1", "VX1 Report 1 (selezione utente)", "Contiene i requisiti selezionati nell'albero ed esaminati nella valutazione dei rischi personalizzata", "docFTVR1s001_IT_01", "", "VX1 Report 1 - selezione utente", "it")> _
<FMWReportAttribute(35, "docFTVR1s001sel", "docFTVR.VX1", "RX1 Report 1 (custom selection)", "Contains the considered requirements checked by the user for the custom risk assessment", "docFTVR1s001_IT_01", "", "RX1 Report 1 - custom selection", "en")> _
<ToolboxItem(False)> _
Public Class docFTVR1s001
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    'Implementation for interface IReportWithExtendedfunctions
    Implements IReportWithExtendedFunctions

#Region " Private variables "

    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Implementation of the ReportClass class empty functions "

    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

#End Region

#Region " IReportWithExtendedFunctions "

    ''' <summary>
    ''' provides a flag if traslation of the report is available
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' provides a flag if execute query is available
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Data Are retrieved From the Parent Window</remarks>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
        Dim bRes As Boolean = False
        Try
            Dim ds As DataSet = Helper.DataSetSource
            If (ds IsNot Nothing AndAlso TypeOf (ds) Is Jallavik.Macchine.Datasets.cemfuDataSet) Then
                Dim cDS As Jallavik.Macchine.Datasets.cemfuDataSet = CType(ds, Jallavik.Macchine.Datasets.cemfuDataSet)

                Dim GUIDDoc As Guid = cDS.FascicoloTecnico.First(Function(ft As Datasets.cemfuDataSet.FascicoloTecnicoRow) ft.Tipo.StartsWith("VR") Or ft.Tipo.StartsWith("VX") Or ft.Tipo = "CK1" Or ft.Tipo = "CR2").GUID
                Dim renderAll As Boolean = True
                Dim oSelected As Object = Parameter(enDefaultReportParameters.SelectedCards.ToString())
                Dim SelectedScede As IEnumerable(Of Datasets.cemfuDataSet.docFTVRSchedaRow) = If(oSelected IsNot Nothing AndAlso TypeOf oSelected Is IEnumerable(Of Datasets.cemfuDataSet.docFTVRSchedaRow), CType(oSelected, IEnumerable(Of Datasets.cemfuDataSet.docFTVRSchedaRow)), Nothing)

                Dim Requisiti As Object = From req As Datasets.cemfuDataSet.RequisitoRow In cDS.Requisito _
                            Where req.Tipo <> "CAP" _
                            Join rel As Datasets.cemfuDataSet.relVRSchedaRequisitoRow In cDS.relVRSchedaRequisito On req.GUID Equals rel.GUID_Requisito _
                            Join scheda As Datasets.cemfuDataSet.docFTVRSchedaRow In cDS.docFTVRScheda On rel.GUIDP_VRScheda Equals scheda.GUID _
                            Group Join ar As Datasets.cemfuDataSet.docFTVRSchedaARRow In cDS.docFTVRSchedaAR _
                                On scheda.GUID Equals If(ar Is Nothing, Guid.Empty, ar.GUIDP_VRScheda) _
                                And String.Format("{0:X2}", If(scheda.IsApplicabileNull(), 0, CInt(scheda.Applicabile))) Equals If(ar IsNot Nothing AndAlso Not ar.IsRevisioneNull(), App.BaseApp.NotNull(Of String)(ar.Revisione, String.Empty), String.Empty) _
                                Into arGroup = Group _
                            From ar In arGroup.DefaultIfEmpty() _
                            Group Join campo As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow In cDS.docFTVRSchedaARCampo _
                                On If(ar Is Nothing, Guid.Empty, ar.GUID) Equals If(campo Is Nothing, Guid.Empty, campo.GUIDP_AR) _
                                Into campoGroup = Group _
                            From campo In campoGroup.DefaultIfEmpty() _
                            Where If(scheda.IsApplicabileNull(), 0, scheda.Applicabile) <> 0 And (SelectedScede Is Nothing OrElse SelectedScede.Contains(scheda)) _
                            Order By If(req.IsNodoSXNull(), 0, req.NodoSX), _
                                     If(ar IsNot Nothing AndAlso Not ar.IsCINull(), App.BaseApp.NotNull(Of String)(ar.CI, String.Empty), String.Empty), _
                                     If(ar Is Nothing, Guid.Empty, ar.GUID), _
                                     If(campo IsNot Nothing AndAlso Not campo.IsOrdineNull(), App.BaseApp.NotNull(Of Integer)(campo.Ordine, 0), 0) _
                            Select RequisitoGUID = req.GUID, _
                                   RequisitoTipo = req.Tipo, _
                                   RequisitoCI = If(req.IsCINull(), String.Empty, req.CI), _
                                   RequisitoTitolo = If(req.IsTitoloNull(), String.Empty, req.Titolo), _
                                   RequisitoScheda = If(Not req.IsSchedaNull(), req.Scheda, 0), _
                                   RequisitoDS = If(req.IsDSNull(), String.Empty, req.DS), _
                                   RequisitoNodoSX = If(req.IsNodoSXNull(), 0, req.NodoSX), _
                                   RequisitoNodoDX = If(req.IsNodoDXNull(), 0, req.NodoDX), _
                                   SchedaGUID = If(scheda Is Nothing, Convert.DBNull, CObj(scheda.GUID)), _
                                   SchedaGUIDP_DOC = If(scheda Is Nothing, GUIDDoc, scheda.GUIDP_DOC), _
                                   NormaGUID = req.GUIDP_Norma, _
                                   SchedaTipo = If(scheda Is Nothing, String.Empty, If(scheda.IsTipoNull(), String.Empty, scheda.Tipo)), _
                                   SchedaApplicabile = If(scheda Is Nothing, 0, If(Not scheda.IsApplicabileNull(), CInt(scheda.Applicabile), 0)), _
                                   SchedaConforme = If(scheda Is Nothing, 0, If(Not scheda.IsConformeNull(), CInt(scheda.Conforme), 0)), _
                                   SchedaDtScheda = If(scheda Is Nothing, Convert.DBNull, If(scheda.IsdtSchedaNull(), Convert.DBNull, CObj(scheda.dtScheda))), _
                                   SchedaFirma = If(scheda Is Nothing, Convert.DBNull, CObj(If(Not scheda.IsFirmaNull(), scheda.Firma, String.Empty))), _
                                   SchedaMansione = If(scheda Is Nothing, Convert.DBNull, CObj(If(Not scheda.IsMansioneNull(), scheda.Mansione, String.Empty))), _
                                   ARGUID = If(ar Is Nothing, Convert.DBNull, CObj(ar.GUID)), _
                                   ARCI = If(ar Is Nothing, String.Empty, If(ar.IsCINull(), String.Empty, ar.CI)), _
                                   CampoGUID = If(campo Is Nothing, Convert.DBNull, CObj(campo.GUID)), _
                                   CampoTipo = If(campo Is Nothing, String.Empty, If(campo.IsTipoNull(), String.Empty, campo.Tipo)), _
                                   CampoFormato = If(campo Is Nothing, String.Empty, If(campo.IsFormatoNull(), String.Empty, campo.Formato)), _
                                   CampoStato = If(campo Is Nothing, "ROX", If(campo.IsStatoNull(), "ROX", campo.Stato)), _
                                   CampoOrdine = If(campo Is Nothing, 0, If(campo.IsOrdineNull(), 0, campo.Ordine)), _
                                   CampoTitolo = If(campo Is Nothing, Convert.DBNull, If(campo.IsTitoloNull(), Convert.DBNull, CObj(campo.Titolo))), _
                                   CampoDS = If(campo Is Nothing, Convert.DBNull, If(campo.IsDSNull(), Convert.DBNull, CObj(campo.DS))), _
                                   CampoValore = If(campo Is Nothing, Convert.DBNull, If(campo.IsValoreNull(), Convert.DBNull, CObj(campo.Valore.TrimStart(New Char() {Convert.ToChar(13), Convert.ToChar(10), Convert.ToChar(9), Convert.ToChar(32)})))), _
                                   CampoNote = If(campo Is Nothing, Convert.DBNull, If(campo.IsNoteNull(), Convert.DBNull, CObj(campo.Note))), _
                                   TotCartelli = If(campo Is Nothing, 0, campo.GetrelARCampoCartelloRows().Count()), _
                                   TotNorme = If(campo Is Nothing, 0, campo.GetrelARCampoNormaRows().Count()), _
                                   TotPericoli = If(campo Is Nothing, 0, campo.GetrelARCampoPericoloRows().Count()), _
                                   TotRequisiti = If(campo Is Nothing, 0, campo.GetrelARCampoRequisitoRows().Count()), _
                                   TotAllegati = If(renderAll, If(campo Is Nothing, 0, cDS.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", CObj(campo.GUID))).Count()), 0)

                cDS.docFTVR1View.Clear()
                DataSetLinqOperators.CopyToDataTable(Requisiti, cDS.docFTVR1View, LoadOption.PreserveChanges)

                If cDS.ReportHeaderViewer.Rows.Count = 0 Then
                    Using taReportHeaders As New Datasets.cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter()
                        taReportHeaders.FillByDocGUID(cDS.ReportHeaderViewer, GUIDDoc)
                    End Using
                End If

                bRes = True
            End If
        Catch ex As Exception
            bRes = False
            App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' provides a method for passing a generic parameter to the report
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' provides a flag for know the function supported
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SupportedFunctions() As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator Or enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' provides a generic method for request custom method by the parent window
    ''' </summary>
    ''' <param name="sMethodName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

#End Region

    Public Overrides Property ResourceName() As String
        Get
            Return "docFTVR1s001.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docFTVR1s001.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Private _reportH As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportH() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _reportH Is Nothing Then
                _reportH = Me.ReportDefinition.Sections(0)
            End If
            Return _reportH
        End Get
    End Property

    Private _pageH1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _pageH1 Is Nothing Then
                _pageH1 = Me.ReportDefinition.Sections(1)
            End If
            Return _pageH1
        End Get
    End Property

    Private _pageH2 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _pageH2 Is Nothing Then
                _pageH2 = Me.ReportDefinition.Sections(2)
            End If
            Return _pageH2
        End Get
    End Property

    Private _pageH3 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _pageH3 Is Nothing Then
                _pageH3 = Me.ReportDefinition.Sections(3)
            End If
            Return _pageH3
        End Get
    End Property

    Private _pageH4 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _pageH4 Is Nothing Then
                _pageH4 = Me.ReportDefinition.Sections(4)
            End If
            Return _pageH4
        End Get
    End Property

    Private _grpSchedaH1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpSchedaH1 Is Nothing Then
                _grpSchedaH1 = Me.ReportDefinition.Sections(5)
            End If
            Return _grpSchedaH1
        End Get
    End Property

    Private _grpSchedaH2 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpSchedaH2 Is Nothing Then
                _grpSchedaH2 = Me.ReportDefinition.Sections(6)
            End If
            Return _grpSchedaH2
        End Get
    End Property

    Private _grpSchedaH3 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpSchedaH3 Is Nothing Then
                _grpSchedaH3 = Me.ReportDefinition.Sections(7)
            End If
            Return _grpSchedaH3
        End Get
    End Property

    Private _grpSchedaH4 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaH4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpSchedaH4 Is Nothing Then
                _grpSchedaH4 = Me.ReportDefinition.Sections(8)
            End If
            Return _grpSchedaH4
        End Get
    End Property

    Private _grpARH1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpARH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpARH1 Is Nothing Then
                _grpARH1 = Me.ReportDefinition.Sections(9)
            End If
            Return _grpARH1
        End Get
    End Property

    Private _campoTitolo As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoTitolo() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoTitolo Is Nothing Then
                _campoTitolo = Me.ReportDefinition.Sections(10)
            End If
            Return _campoTitolo
        End Get
    End Property

    Private _campoCAR As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoCAR() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoCAR Is Nothing Then
                _campoCAR = Me.ReportDefinition.Sections(11)
            End If
            Return _campoCAR
        End Get
    End Property

    Private _campoNOR As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoNOR() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoNOR Is Nothing Then
                _campoNOR = Me.ReportDefinition.Sections(12)
            End If
            Return _campoNOR
        End Get
    End Property

    Private _campoPER As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoPER() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoPER Is Nothing Then
                _campoPER = Me.ReportDefinition.Sections(13)
            End If
            Return _campoPER
        End Get
    End Property

    Private _campoREQ As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoREQ() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoREQ Is Nothing Then
                _campoREQ = Me.ReportDefinition.Sections(14)
            End If
            Return _campoREQ
        End Get
    End Property

    Private _campoSTIIBX As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoSTIIBX() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoSTIIBX Is Nothing Then
                _campoSTIIBX = Me.ReportDefinition.Sections(15)
            End If
            Return _campoSTIIBX
        End Get
    End Property

    Private _campoValore As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoValore() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoValore Is Nothing Then
                _campoValore = Me.ReportDefinition.Sections(16)
            End If
            Return _campoValore
        End Get
    End Property

    Private _campoAllegati As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property campoAllegati() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _campoAllegati Is Nothing Then
                _campoAllegati = Me.ReportDefinition.Sections(17)
            End If
            Return _campoAllegati
        End Get
    End Property

    Private _EmptyDetail As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property EmptyDetail() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _EmptyDetail Is Nothing Then
                _EmptyDetail = Me.ReportDefinition.Sections(18)
            End If
            Return _EmptyDetail
        End Get
    End Property

    Private _grpARF1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpARF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpARF1 Is Nothing Then
                _grpARF1 = Me.ReportDefinition.Sections(19)
            End If
            Return _grpARF1
        End Get
    End Property

    Private _grpSchedaF1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property grpSchedaF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _grpSchedaF1 Is Nothing Then
                _grpSchedaF1 = Me.ReportDefinition.Sections(20)
            End If
            Return _grpSchedaF1
        End Get
    End Property

    Private _reportF As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportF() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _reportF Is Nothing Then
                _reportF = Me.ReportDefinition.Sections(21)
            End If
            Return _reportF
        End Get
    End Property

    Private _pageF1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _pageF1 Is Nothing Then
                _pageF1 = Me.ReportDefinition.Sections(22)
            End If
            Return _pageF1
        End Get
    End Property

    Private _pageF2 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _pageF2 Is Nothing Then
                _pageF2 = Me.ReportDefinition.Sections(23)
            End If
            Return _pageF2
        End Get
    End Property

    Private _PageFooterSection1 As CrystalDecisions.CrystalReports.Engine.Section
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            If _PageFooterSection1 Is Nothing Then
                _PageFooterSection1 = Me.ReportDefinition.Sections(24)
            End If
            Return _PageFooterSection1
        End Get
    End Property

    Private _Parameter_subASRischioISOrpt_Localizzazione As CrystalDecisions.Shared.IParameterField
    <Browsable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_subASRischioISOrpt_Localizzazione() As CrystalDecisions.Shared.IParameterField
        Get
            If _Parameter_subASRischioISOrpt_Localizzazione Is Nothing Then
                _Parameter_subASRischioISOrpt_Localizzazione = Me.DataDefinition.ParameterFields(6)
            End If
            Return _Parameter_subASRischioISOrpt_Localizzazione
        End Get
    End Property

End Class
