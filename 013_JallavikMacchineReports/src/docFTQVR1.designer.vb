Imports Jallavik.Macchine.Datasets

<Global.System.ComponentModel.ToolboxItem(False)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.CK1", "CK1 complete summary", "Full status summary for the check list assessment", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "CK1 complete summary", "en", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.CK1", "Quadro complessivo stato CK1", "Stato complessivo per la Valutazione Check List", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "Quadro complessivo stato CK1", "it", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.CR2", "Quadro complessivo stato CR2", "Stato complessivo per la Conformità RESS", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "Quadro complessivo stato CR2", "it", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.CR2", "RC2 complete summary", "Full status summary for the ECHR Conformity document", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "RC2 complete summary", "en", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.VR1", "Quadro complessivo stato AR1", "Stato complessivo per la Conformità dei Requisiti", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "Quadro complessivo stato AR1", "it", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.VR1", "RA1 complete summary", "Full status summary for the risk assessment", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "RA1 complete summary", "en", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.VX1", "Quadro complessivo stato VX1", "Stato complessivo per la Conformità dei Requisiti", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "Quadro complessivo stato VX1", "it", 1)> _
<Jallavik.Framework.UI.Reports.Attributes.FMWReportAttribute(35, "docFTQVR1", "docFTVR.VX1", "RX1 complete summary", "Full status summary for the custom risk assessment", "docFTQVR1_VX_IT_01;docFTQVR1_IT_02;docFTQVR1_IT_03;docFTQVR1_IT_04", "", "RX1 complete summary", "en", 1)> _
Public Class docFTQVR1
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions

    Private cHelper As clReportClassHelper = Nothing

    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property


    Public Function AutoTranslate() As Boolean Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport()
    End Function

    Public Function ExecuteQuery() As Boolean Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Dim bRet As Boolean = False
        Try
            Dim GUIDP_Norma As Guid
            Dim GUIDP_Documento As Guid
            Dim ds = Helper.DataSetSource
            If Not ds Is Nothing AndAlso TypeOf (ds) Is cemfuDataSet Then
                Dim tmpDS = DirectCast(ds, cemfuDataSet)


                GUIDP_Documento = (From ft In tmpDS.FascicoloTecnico Where ft.Tipo.StartsWith("VR") Or ft.Tipo.StartsWith("VX") Or ft.Tipo = "CK1" Or ft.Tipo = "CR2").First.GUID


                GUIDP_Norma = tmpDS.docFTVR.FindByGUID(GUIDP_Documento).GUID_Norma

                Dim result As Object = From req As cemfuDataSet.RequisitoRow In tmpDS.Requisito _
                             Where req.GUIDP_Norma = GUIDP_Norma _
                             Group Join rel As cemfuDataSet.relVRSchedaRequisitoRow In tmpDS.relVRSchedaRequisito _
                                    On req.GUID Equals (If(rel Is Nothing, Guid.Empty, rel.GUID_Requisito)) Into e = Group _
                             From tmpRel In e.DefaultIfEmpty _
                             Group Join scheda As cemfuDataSet.docFTVRSchedaRow In tmpDS.docFTVRScheda _
                                    On If(tmpRel Is Nothing, Guid.Empty, tmpRel.GUIDP_VRScheda) Equals If(scheda Is Nothing, Guid.Empty, scheda.GUID) Into o = Group _
                             From tmpScheda In o.DefaultIfEmpty _
                             Order By If(req.IsNodoSXNull, 0, req.NodoSX) _
                             Select New With {.RequisitoGUID = req.GUID, _
                                              .RequisitoTipo = req.Tipo, _
                                              .RequisitoCI = If(req.IsCINull, String.Empty, req.CI), _
                                              .RequisitoTitolo = If(req.IsTitoloNull, String.Empty, req.Titolo), _
                                              .RequisitoScheda = If(req.IsSchedaNull, 0, req.Scheda), _
                                              .RequisitoDS = If(req.IsDSNull, String.Empty, req.DS), _
                                              .RequisitoNodoSX = If(req.IsNodoSXNull, 0, req.NodoSX), _
                                              .RequisitoNodoDX = If(req.IsNodoDXNull, 0, req.NodoDX), _
                                              .SchedaGUID = If(tmpScheda Is Nothing, DBNull.Value, DirectCast(tmpScheda.GUID, Object)), _
                                              .SchedaGUIDP_DOC = If(tmpScheda Is Nothing, GUIDP_Documento, tmpScheda.GUIDP_DOC), _
                                              .NormaGUID = req.GUIDP_Norma, _
                                              .SchedaTipo = If(tmpScheda Is Nothing, String.Empty, If(tmpScheda.IsTipoNull, String.Empty, tmpScheda.Tipo)), _
                                              .SchedaApplicabile = If(tmpScheda Is Nothing, 0, If(tmpScheda.IsApplicabileNull, 0, tmpScheda.Applicabile)), _
                                              .SchedaConforme = If(tmpScheda Is Nothing, 0, If(tmpScheda.IsConformeNull, 0, tmpScheda.Conforme)), _
                                              .SchedaDtScheda = If(tmpScheda Is Nothing, DBNull.Value, If(tmpScheda.IsdtSchedaNull, DBNull.Value, DirectCast(tmpScheda.dtScheda, Object))), _
                                              .SchedaFirma = If(tmpScheda Is Nothing, DBNull.Value, DirectCast(If(tmpScheda.IsFirmaNull, String.Empty, tmpScheda.Firma), Object)), _
                                              .SchedaMansione = If(tmpScheda Is Nothing, DBNull.Value, DirectCast(If(tmpScheda.IsMansioneNull, String.Empty, tmpScheda.Mansione), Object)), _
                                              .ARGUID = Guid.Empty, _
                                              .ARCI = String.Empty, _
                                              .CampoGUID = Guid.Empty, _
                                              .CampoTipo = String.Empty, _
                                              .CampoFormato = String.Empty, _
                                              .CampoStato = String.Empty, _
                                              .CampoOrdine = 0, _
                                              .CampoTitolo = String.Empty, _
                                              .CampoDS = String.Empty, _
                                              .CampoValore = Convert.DBNull, _
                                              .CampoNote = Convert.DBNull, _
                                              .TotCartelli = 0, _
                                              .TotNorme = 0, _
                                              .TotPericoli = 0, _
                                              .TotRequisiti = 0, _
                                              .TotAllegati = 0}

                tmpDS.docFTVR1View.Clear()
                Global.Jallavik.Framework.Data.LINQ.DataSetLinqOperators.CopyToDataTable(result, tmpDS.docFTVR1View, LoadOption.PreserveChanges)


                If tmpDS.ReportHeaderViewer.Rows.Count = 0 Then
                    Using ta As New cemfuDataSetTableAdapters.ReportHeaderViewerTableAdapter()
                        ta.FillByDocGUID(tmpDS.ReportHeaderViewer, GUIDP_Documento)
                    End Using
                End If

                bRet = True
            End If
        Catch ex As Exception
            bRet = False
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bRet
    End Function

    Public Property Parameter(ByVal sName As String) As Object Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ReadOnly Property SupportedFunctions As Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return 13
        End Get
    End Property

    Public Function EvokeCustomMethod(sMethodName As String) As Boolean Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function
    Sub New()
    End Sub
    Public Overrides Property ResourceName() As String
        Get
            Return "docFTQVR1.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set(ByVal value As Boolean)
            'Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docFTQVR1.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property groupDocH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property groupDocF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(false)> _
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

End Class
