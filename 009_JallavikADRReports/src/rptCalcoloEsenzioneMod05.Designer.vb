Imports System.ComponentModel
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces

<FMWReportAttribute("rptCalcoloEsenzioneMod05", _
                    "ESE", "Calcolo esenzione modello 2 (senza CALVIVAN)",
                    "Caratteristiche del modello:" & vbCrLf & " - Report dei calcoli esenzione" & vbCrLf & " - Contatti di emergenza in fondo al report" & vbCrLf & " - Nessuna colonna dedicata ai rifiuti" & vbCrLf & " - Lingua italiana" & vbCrLf & " - Aggiornamento ADR 2027", _
                    "rptCalcoloEsenzioneMod05_IT", _
                    "", _
                    "Calcolo esenzione modello 2 (senza CALVIVAN)", _
                    "it")>
<FMWReportAttribute("rptCalcoloEsenzioneMod05.en", _
                    "ESE", "Computing exemption layout 2 (no EWC)",
                    "Report details:" & vbCrLf & " - Computing exemption" & vbCrLf & " - Emergency contacts in the bottom" & vbCrLf & " - No columns dedicated to wastes" & vbCrLf & " - English Language" & vbCrLf & " - Updated ADR 2027", _
                    "rptCalcoloEsenzioneMod05_IT", _
                    "", _
                    "Computing exemption layout 2 (no EWC)", _
                    "en")>
<ToolboxItem(False)>
Public Class rptCalcoloEsenzioneMod05
  Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
  Implements IReportWithExtendedFunctions

#Region "ReportHelper Implementation"
  Private cHelper As clReportClassHelper = Nothing

  Public Overrides Property ResourceName As String
    Get
      Return "rptCalcoloEsenzioneMod05.rpt"
    End Get
    Set(ByVal Value As String)

    End Set
  End Property

  Public Overrides Property NewGenerator As Boolean
    Get
      Return True
    End Get
    Set(ByVal value As Boolean)

    End Set
  End Property

  Public Overrides Property FullResourceName() As String
    Get
      Return "Jallavik.ADR.Reports.rptCalcoloEsenzioneMod05.rpt"
    End Get
    Set(ByVal value As String)

    End Set
  End Property


#Region "Reportsections"
  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(0)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(1)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(2)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(3)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(4)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property GroupFooterSection4() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(5)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property GroupFooterSection5() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(6)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ReportFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(7)
    End Get
  End Property

  <Browsable(False),
  DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
    Get
      Return Me.ReportDefinition.Sections(8)
    End Get
  End Property
#End Region

  Public ReadOnly Property Helper() As clReportClassHelper
    Get
      If (cHelper Is Nothing) Then
        cHelper = New clReportClassHelper(Me)
      End If
      Return cHelper
    End Get
  End Property

  Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
    Return Helper.TranslateReport
  End Function

  Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
    Dim bRet As Boolean = False

    Try
      Dim oDS As DataSet

      oDS = Helper.DataSetSource

      Dim oO = Helper.ReportParameter(Enums.enDefaultReportParameters.Context.ToString)

      If (oO IsNot Nothing) Then
        If (TypeOf oO Is adrman) Then
          If (oDS IsNot Nothing) Then
            If (TypeOf oDS Is adrmanDataSet) Then
              Dim oM = DirectCast(oO, adrman)
              Dim oDsr = DirectCast(oDS, adrmanDataSet)

              If (oDsr.Doc.Rows.Count = 0) Then
                Dim oQuery As Object = oM.Doc.Local.Select(Function(doc) New With {
                                                .GUID = doc.GUID,
                                                .GUIDP_Azienda = doc.GUIDP_Azienda,
                                                .GUIDP_Consulente = doc.GUIDP_Consulente,
                                                .Stato = If(doc.Stato Is Nothing, String.Empty, doc.Stato),
                                                .dtDoc = doc.dtDoc,
                                                .Tipo = If(doc.Tipo Is Nothing, String.Empty, doc.Tipo),
                                                .CI = If(doc.CI Is Nothing, String.Empty, doc.CI),
                                                .Revisione = If(doc.Revisione Is Nothing, String.Empty, doc.Revisione),
                                                .DS = If(doc.DS Is Nothing, String.Empty, doc.DS)
                                              })
                DataSetLinqOperators.CopyToDataTable(oQuery, oDsr.Doc, LoadOption.PreserveChanges)
                oQuery = oM.Azienda.Local.Select(Function(azienda) New With {
                                                    .GUID = azienda.GUID,
                                                    .Stato = If(azienda.Stato Is Nothing, "ABI", azienda.Stato),
                                                    .NomeImpresa = If(azienda.NomeImpresa Is Nothing, String.Empty, azienda.NomeImpresa),
                                                    .CapoImpresa = If(azienda.CapoImpresa Is Nothing, String.Empty, azienda.CapoImpresa),
                                                    .PIVA = If(azienda.PIVA Is Nothing, String.Empty, azienda.PIVA),
                                                    .MTCT = If(azienda.MTCT Is Nothing, String.Empty, azienda.MTCT),
                                                    .Tel = If(azienda.Tel Is Nothing, String.Empty, azienda.Tel),
                                                    .Fax = If(azienda.Fax Is Nothing, String.Empty, azienda.Fax),
                                                    .Sito = If(azienda.Sito Is Nothing, String.Empty, azienda.Sito),
                                                    .Email = If(azienda.Email Is Nothing, String.Empty, azienda.Email),
                                                    .GUID_Logo = azienda.GUID_Logo
                                                  })
                DataSetLinqOperators.CopyToDataTable(oQuery, oDsr.Azienda, LoadOption.PreserveChanges)
                oQuery = oM.fraBLOB.Where(Function(blob) blob.Tipo = "LOG").
                                     Select(Function(blob) New With {
                                              .GUID = blob.GUID,
                                              .Tipo = blob.Tipo,
                                              .CI = If(blob.CI Is Nothing, String.Empty, blob.CI),
                                              .DS = If(blob.DS Is Nothing, String.Empty, blob.DS),
                                              .SYS = If(blob.SYS Is Nothing, False, blob.SYS),
                                              .Note = If(blob.Note Is Nothing, String.Empty, blob.Note),
                                              .Anteprima = blob.Anteprima,
                                              .Oggetto = blob.Oggetto
                                           })
                DataSetLinqOperators.CopyToDataTable(oQuery, oDsr.fraBLOB, LoadOption.PreserveChanges)
                oQuery = oM.DocEsenzione.Local.Where(Function(esenzione) If(esenzione.Selezionato, True)).
                                    OrderBy(Function(esenzione) If(esenzione.Ordine, CByte(0))).
                                    Select(Function(esenzione) New With {
                                             .GUID = esenzione.GUID,
                                             .GUIDP_Doc = esenzione.GUIDP_Doc,
                                             .IDCER = esenzione.IDCER, _
                                             .IDONU = esenzione.IDONU, _
                                    .StatoFisico = If(esenzione.StatoFisico Is Nothing, String.Empty, esenzione.StatoFisico), _
                        .UltInformazioni = If(esenzione.UltInformazioni Is Nothing, String.Empty, esenzione.UltInformazioni), _
                                             .CALVIVAN = esenzione.CALVIVAN, _
                                             .CERDS = esenzione.CERDS, _
                                             .ONU = esenzione.ONU, _
                                             .ONUDS = esenzione.ONUDS, _
                                             .Classe = esenzione.Classe, _
                                             .GI = esenzione.GI, _
                                             .Kemler = esenzione.Kemler, _
                                  .Etichetta1 = esenzione.ETichetta1, _
                                  .Etichetta2 = esenzione.ETichetta2, _
                                  .Etichetta3 = esenzione.ETichetta3, _
                                  .Etichetta4 = esenzione.ETichetta4, _
                                             .CT = esenzione.CT, _
                                             .Coefficiente = esenzione.Coefficiente, _
                                             .UMCI = esenzione.UMCI, _
                                             .UMDS = esenzione.UMDS, _
                                             .QTA = esenzione.QTA, _
                                             .QTAMax = esenzione.QTAMax, _
                                             .QTACalc = esenzione.QTACalc, _
                                             .Divieto = esenzione.Divieto, _
                                             .Ordine = esenzione.Ordine, _
                          .Trasportatore = If(esenzione.Trasportatore Is Nothing, String.Empty, esenzione.Trasportatore), _
                                             .Esenzione = esenzione.Divieto, _
                                             .Selezionato = esenzione.Selezionato, _
                                             .IDRevisione = esenzione.IDRevisione,
                                             .Localizzazione = esenzione.Localizzazione
                                           })
                DataSetLinqOperators.CopyToDataTable(oQuery, oDsr.DocEsenzione, LoadOption.PreserveChanges)
                bRet = True

              End If
            End If
          End If
        End If
      End If

    Catch ex As Exception
      bRet = False
      Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
    End Try

    Return bRet
  End Function

  ''' <summary>
  ''' Permette l'accesso ai parametri del report come proprietà
  ''' </summary>
  Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
    Get
      Return Helper.ReportParameter(sName)
    End Get
    Set(ByVal value As Object)
      Helper.ReportParameter(sName) = value
    End Set
  End Property

  ''' <summary>
  ''' Permette di esporre funzionalità aggiuntive nel report e renderle disponibili all'helper
  ''' </summary>
  Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
    Get
      Return Enums.enReportExtendedFunctionType.AutoTranslate Or Enums.enReportExtendedFunctionType.QueryGenerator Or Enums.enReportExtendedFunctionType.JallavikCustomMethods
    End Get
  End Property

  Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
    Return False
  End Function
#End Region

End Class
