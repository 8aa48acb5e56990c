Option Strict Off
Option Explicit On

' Typed DataSet members of cemfuDataSet that the other cemfuDataSet files use and hold nowhere, in the
' form the generated files beside them use for the other tables.

<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("cemfuDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableAzienda As AziendaDataTable
    
    Private tableContatore As ContatoreDataTable
    
    Private tabledocFTAS As docFTASDataTable
    
    Private tabledocFTASScheda As docFTASSchedaDataTable
    
    Private tabledocFTASSchedaVR As docFTASSchedaVRDataTable
    
    Private tabledocFTEsterno As docFTEsternoDataTable
    
    Private tableFascicoloTecnico As FascicoloTecnicoDataTable
    
    Private tablefraBLOB As fraBLOBDataTable
    
    Private tablefraEventLog As fraEventLogDataTable
    
    Private tablefraImportExportLog As fraImportExportLogDataTable
    
    Private tablefraVersione As fraVersioneDataTable
    
    Private tableMacchina As MacchinaDataTable
    
    Private tablenorCartello As norCartelloDataTable
    
    Private tableNorma As NormaDataTable
    
    Private tablenorPericolo As norPericoloDataTable
    
    Private tableProgetto As ProgettoDataTable
    
    Private tablerelRequisitoPericolo As relRequisitoPericoloDataTable
    
    Private tablerelVRCartello As relVRCartelloDataTable
    
    Private tablerelVRPericolo As relVRPericoloDataTable
    
    Private tableRequisito As RequisitoDataTable
    
    Private tableSocieta As SocietaDataTable
    
    Private tableUtente As UtenteDataTable
    
    Private tableStatistiche As StatisticheDataTable
    
    Private tabledocFTDC As docFTDCDataTable
    
    Private tabledocFTDF As docFTDFDataTable
    
    Private tabledocFTMC As docFTMCDataTable
    
    Private tablerelMacchinaNorma As relMacchinaNormaDataTable
    
    Private tableProgettoAziendaView As ProgettoAziendaViewDataTable
    
    Private tableMacchinaProgettoView As MacchinaProgettoViewDataTable
    
    Private tabledocFTMCDato As docFTMCDatoDataTable
    
    Private tableUtenteAutorizzazione As UtenteAutorizzazioneDataTable
    
    Private tableUtenteConfigurazione As UtenteConfigurazioneDataTable
    
    Private tableRequisitoGruppoView As RequisitoGruppoViewDataTable
    
    Private tableCartelloAnteprimaView As CartelloAnteprimaViewDataTable
    
    Private tableReportHeaderViewer As ReportHeaderViewerDataTable
    
    Private tableProgettoLineaView As ProgettoLineaViewDataTable
    
    Private tableArchivioView As ArchivioViewDataTable
    
    Private tableFTRelazioniView As FTRelazioniViewDataTable
    
    Private tablerelRTFAllegato As relRTFAllegatoDataTable
    
    Private tabledocFTASView As docFTASViewDataTable
    
    Private tablerelVRRequisito As relVRRequisitoDataTable
    
    Private tableMacchinaRequisitiConformiView As MacchinaRequisitiConformiViewDataTable
    
    Private tablenorCartelloGruppoView As norCartelloGruppoViewDataTable
    
    Private tablenorPericoloGruppoView As norPericoloGruppoViewDataTable
    
    Private tabledocFTDCDato As docFTDCDatoDataTable
    
    Private tabledocFTVR As docFTVRDataTable
    
    Private tabledocFTVRScheda As docFTVRSchedaDataTable
    
    Private tabledocFTVRSchedaAR As docFTVRSchedaARDataTable
    
    Private tabledocFTVRSchedaARCampo As docFTVRSchedaARCampoDataTable
    
    Private tablerelARCampoCartello As relARCampoCartelloDataTable
    
    Private tablerelARCampoNorma As relARCampoNormaDataTable
    
    Private tablerelARCampoPericolo As relARCampoPericoloDataTable
    
    Private tablerelARCampoRequisito As relARCampoRequisitoDataTable
    
    Private tablerelVRSchedaPericolo As relVRSchedaPericoloDataTable
    
    Private tablerelVRSchedaRequisito As relVRSchedaRequisitoDataTable
    
    Private tabledocFTVR2View As docFTVR2ViewDataTable
    
    Private tabledocFTVR1View As docFTVR1ViewDataTable
    
    Private tableUtenteSessione As UtenteSessioneDataTable
    
    Private tabledocFTLM As docFTLMDataTable
    
    Private tableRaccolta As RaccoltaDataTable
    
    Private tableVirtualCache As VirtualCacheDataTable
    
    Private tabledocFTDCDatoView As docFTDCDatoViewDataTable
    
    Private relationFK_Azienda_fraBLOB As Global.System.Data.DataRelation
    
    Private relationFK_Azienda_Societa As Global.System.Data.DataRelation
    
    Private relationFK_Contatore_Societa As Global.System.Data.DataRelation
    
    Private relationFK_docFTAS_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTASScheda_docFTAS As Global.System.Data.DataRelation
    
    Private relationFK_docFTASScheda_Requisito As Global.System.Data.DataRelation
    
    Private relationFK_docFTASSchedaVR_docFTASScheda As Global.System.Data.DataRelation
    
    Private relationFK_docFTEsterno_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTEsterno_fraBLOB As Global.System.Data.DataRelation
    
    Private relationFK_FascicoloTecnico_Macchina As Global.System.Data.DataRelation
    
    Private relationFK_Macchina_Macchina As Global.System.Data.DataRelation
    
    Private relationFK_Macchina_Progetto As Global.System.Data.DataRelation
    
    Private relationFK_Norma_Societa As Global.System.Data.DataRelation
    
    Private relationFK_norPericolo_Societa As Global.System.Data.DataRelation
    
    Private relationFK_Progetto_Azienda As Global.System.Data.DataRelation
    
    Private relationFK_relRequisitoPericolo_norPericolo As Global.System.Data.DataRelation
    
    Private relationFK_relRequisitoPericolo_Requisito As Global.System.Data.DataRelation
    
    Private relationFK_relVRCartello_docFTASSchedaVR As Global.System.Data.DataRelation
    
    Private relationFK_relVRCartello_norCartello As Global.System.Data.DataRelation
    
    Private relationFK_relVRPericolo_docFTASSchedaVR As Global.System.Data.DataRelation
    
    Private relationFK_relVRPericolo_norPericolo As Global.System.Data.DataRelation
    
    Private relationFK_Requisito_Norma As Global.System.Data.DataRelation
    
    Private relationFK_Societa_fraBLOB As Global.System.Data.DataRelation
    
    Private relationFK_Societa_Utente As Global.System.Data.DataRelation
    
    Private relationFK_Utente_Societa As Global.System.Data.DataRelation
    
    Private relationFK_Azienda_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_docFTASScheda_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_docFTASSchedaVR_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_FascicoloTecnico_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_fraBLOB_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_Macchina_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_norCartello_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_Norma_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_norPericolo_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_Progetto_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_Requisito_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_Societa_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_Utente_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_docFTAS_Norma As Global.System.Data.DataRelation
    
    Private relationFK_docFTDC_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTDC_Norma As Global.System.Data.DataRelation
    
    Private relationFK_docFTDF_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTDF_Norma As Global.System.Data.DataRelation
    
    Private relationFK_docFTMC_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTMC_Norma As Global.System.Data.DataRelation
    
    Private relationFK_relMacchinaNorma_Macchina As Global.System.Data.DataRelation
    
    Private relationFK_relMacchinaNorma_Norma As Global.System.Data.DataRelation
    
    Private relationFK_norCartello_fraBLOB As Global.System.Data.DataRelation
    
    Private relationFK_norCartello_Societa As Global.System.Data.DataRelation
    
    Private relationFK_Progetto_Azienda1 As Global.System.Data.DataRelation
    
    Private relationFK_Azienda_Statistiche1 As Global.System.Data.DataRelation
    
    Private relationFK_FascicoloTecnico_Macchina1 As Global.System.Data.DataRelation
    
    Private relationFK_relMacchinaNorma_Macchina1 As Global.System.Data.DataRelation
    
    Private relationFK_Macchina_Statistiche1 As Global.System.Data.DataRelation
    
    Private relationFK_docFTMCDato_docFTMC As Global.System.Data.DataRelation
    
    Private relationFK_docFTMCDato_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_UtenteAutorizzazione_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_UtenteAutorizzazione_Utente As Global.System.Data.DataRelation
    
    Private relationFK_UtenteConfigurazione_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_UtenteConfigurazione_Utente As Global.System.Data.DataRelation
    
    Private relationFK_Azienda_fraBLOB1 As Global.System.Data.DataRelation
    
    Private relationFK_docFTEsterno_fraBLOB1 As Global.System.Data.DataRelation
    
    Private relationFK_norCartello_fraBLOB1 As Global.System.Data.DataRelation
    
    Private relationFK_Societa_fraBLOB1 As Global.System.Data.DataRelation
    
    Private relationFK_fraBLOB_Statistiche1 As Global.System.Data.DataRelation
    
    Private relationFK_relRTFAllegato_fraBLOB As Global.System.Data.DataRelation
    
    Private relationFK_relRTFAllegato_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_relRTFAllegato_fraBLOB1 As Global.System.Data.DataRelation
    
    Private relationFK_Requisito_Norma1 As Global.System.Data.DataRelation
    
    Private relationFK_Requisito_docFTASView As Global.System.Data.DataRelation
    
    Private relationFK_docFTAS_docFTASView As Global.System.Data.DataRelation
    
    Private relationFK_relVRRequisito_docFTASSchedaVR As Global.System.Data.DataRelation
    
    Private relationFK_relVRRequisito_Requisito As Global.System.Data.DataRelation
    
    Private relationFK_docFTDCDato_docFTDC As Global.System.Data.DataRelation
    
    Private relationFK_docFTDCDato_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_docFTVR_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTVR_Norma As Global.System.Data.DataRelation
    
    Private relationFK_docFTVR_norPericolo As Global.System.Data.DataRelation
    
    Private relationFK_docFTVRScheda_docFTVR As Global.System.Data.DataRelation
    
    Private relationFK_docFTVRScheda_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_docFTVRSchedaAR_docFTVRScheda As Global.System.Data.DataRelation
    
    Private relationFK_docFTVRSchedaAR_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_docFTVRSchedaARCampo_docFTVRSchedaAR As Global.System.Data.DataRelation
    
    Private relationFK_docFTVRSchedaARCampo_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoCartello_docFTVRSchedaARCampo As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoCartello_norCartello As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoNorma_docFTVRSchedaARCampo As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoNorma_Norma As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoPericolo_docFTVRSchedaARCampo As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoPericolo_norPericolo As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoRequisito_docFTVRSchedaARCampo As Global.System.Data.DataRelation
    
    Private relationFK_relARCampoRequisito_Requisito As Global.System.Data.DataRelation
    
    Private relationFK_relVRSchedaPericolo_docFTVRScheda As Global.System.Data.DataRelation
    
    Private relationFK_relVRSchedaPericolo_norPericolo As Global.System.Data.DataRelation
    
    Private relationFK_relVRSchedaRequisito_docFTVRScheda As Global.System.Data.DataRelation
    
    Private relationFK_relVRSchedaRequisito_Requisito As Global.System.Data.DataRelation
    
    Private relationFK_UtenteSessione_Statistiche As Global.System.Data.DataRelation
    
    Private relationFK_UtenteSessione_Utente As Global.System.Data.DataRelation
    
    Private relationFK_Macchina_Progetto1 As Global.System.Data.DataRelation
    
    Private relationFK_docFTLM_FascicoloTecnico As Global.System.Data.DataRelation
    
    Private relationFK_docFTLM_Norma As Global.System.Data.DataRelation
    
    Private relationFK_FascicoloTecnico_Raccolta As Global.System.Data.DataRelation
    
    Private relationFK_norCartello_Raccolta As Global.System.Data.DataRelation
    
    Private relationFK_norPericolo_Raccolta As Global.System.Data.DataRelation
    
    Private relationFK_Raccolta_Societa As Global.System.Data.DataRelation
    
    Private relationFK_Raccolta_Statistiche As Global.System.Data.DataRelation
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Azienda")) Is Nothing) Then
                MyBase.Tables.Add(New AziendaDataTable(ds.Tables("Azienda")))
            End If
            If (Not (ds.Tables("Contatore")) Is Nothing) Then
                MyBase.Tables.Add(New ContatoreDataTable(ds.Tables("Contatore")))
            End If
            If (Not (ds.Tables("docFTAS")) Is Nothing) Then
                MyBase.Tables.Add(New docFTASDataTable(ds.Tables("docFTAS")))
            End If
            If (Not (ds.Tables("docFTASScheda")) Is Nothing) Then
                MyBase.Tables.Add(New docFTASSchedaDataTable(ds.Tables("docFTASScheda")))
            End If
            If (Not (ds.Tables("docFTASSchedaVR")) Is Nothing) Then
                MyBase.Tables.Add(New docFTASSchedaVRDataTable(ds.Tables("docFTASSchedaVR")))
            End If
            If (Not (ds.Tables("docFTEsterno")) Is Nothing) Then
                MyBase.Tables.Add(New docFTEsternoDataTable(ds.Tables("docFTEsterno")))
            End If
            If (Not (ds.Tables("FascicoloTecnico")) Is Nothing) Then
                MyBase.Tables.Add(New FascicoloTecnicoDataTable(ds.Tables("FascicoloTecnico")))
            End If
            If (Not (ds.Tables("fraBLOB")) Is Nothing) Then
                MyBase.Tables.Add(New fraBLOBDataTable(ds.Tables("fraBLOB")))
            End If
            If (Not (ds.Tables("fraEventLog")) Is Nothing) Then
                MyBase.Tables.Add(New fraEventLogDataTable(ds.Tables("fraEventLog")))
            End If
            If (Not (ds.Tables("fraImportExportLog")) Is Nothing) Then
                MyBase.Tables.Add(New fraImportExportLogDataTable(ds.Tables("fraImportExportLog")))
            End If
            If (Not (ds.Tables("fraVersione")) Is Nothing) Then
                MyBase.Tables.Add(New fraVersioneDataTable(ds.Tables("fraVersione")))
            End If
            If (Not (ds.Tables("Macchina")) Is Nothing) Then
                MyBase.Tables.Add(New MacchinaDataTable(ds.Tables("Macchina")))
            End If
            If (Not (ds.Tables("norCartello")) Is Nothing) Then
                MyBase.Tables.Add(New norCartelloDataTable(ds.Tables("norCartello")))
            End If
            If (Not (ds.Tables("Norma")) Is Nothing) Then
                MyBase.Tables.Add(New NormaDataTable(ds.Tables("Norma")))
            End If
            If (Not (ds.Tables("norPericolo")) Is Nothing) Then
                MyBase.Tables.Add(New norPericoloDataTable(ds.Tables("norPericolo")))
            End If
            If (Not (ds.Tables("Progetto")) Is Nothing) Then
                MyBase.Tables.Add(New ProgettoDataTable(ds.Tables("Progetto")))
            End If
            If (Not (ds.Tables("relRequisitoPericolo")) Is Nothing) Then
                MyBase.Tables.Add(New relRequisitoPericoloDataTable(ds.Tables("relRequisitoPericolo")))
            End If
            If (Not (ds.Tables("relVRCartello")) Is Nothing) Then
                MyBase.Tables.Add(New relVRCartelloDataTable(ds.Tables("relVRCartello")))
            End If
            If (Not (ds.Tables("relVRPericolo")) Is Nothing) Then
                MyBase.Tables.Add(New relVRPericoloDataTable(ds.Tables("relVRPericolo")))
            End If
            If (Not (ds.Tables("Requisito")) Is Nothing) Then
                MyBase.Tables.Add(New RequisitoDataTable(ds.Tables("Requisito")))
            End If
            If (Not (ds.Tables("Societa")) Is Nothing) Then
                MyBase.Tables.Add(New SocietaDataTable(ds.Tables("Societa")))
            End If
            If (Not (ds.Tables("Utente")) Is Nothing) Then
                MyBase.Tables.Add(New UtenteDataTable(ds.Tables("Utente")))
            End If
            If (Not (ds.Tables("Statistiche")) Is Nothing) Then
                MyBase.Tables.Add(New StatisticheDataTable(ds.Tables("Statistiche")))
            End If
            If (Not (ds.Tables("docFTDC")) Is Nothing) Then
                MyBase.Tables.Add(New docFTDCDataTable(ds.Tables("docFTDC")))
            End If
            If (Not (ds.Tables("docFTDF")) Is Nothing) Then
                MyBase.Tables.Add(New docFTDFDataTable(ds.Tables("docFTDF")))
            End If
            If (Not (ds.Tables("docFTMC")) Is Nothing) Then
                MyBase.Tables.Add(New docFTMCDataTable(ds.Tables("docFTMC")))
            End If
            If (Not (ds.Tables("relMacchinaNorma")) Is Nothing) Then
                MyBase.Tables.Add(New relMacchinaNormaDataTable(ds.Tables("relMacchinaNorma")))
            End If
            If (Not (ds.Tables("ProgettoAziendaView")) Is Nothing) Then
                MyBase.Tables.Add(New ProgettoAziendaViewDataTable(ds.Tables("ProgettoAziendaView")))
            End If
            If (Not (ds.Tables("MacchinaProgettoView")) Is Nothing) Then
                MyBase.Tables.Add(New MacchinaProgettoViewDataTable(ds.Tables("MacchinaProgettoView")))
            End If
            If (Not (ds.Tables("docFTMCDato")) Is Nothing) Then
                MyBase.Tables.Add(New docFTMCDatoDataTable(ds.Tables("docFTMCDato")))
            End If
            If (Not (ds.Tables("UtenteAutorizzazione")) Is Nothing) Then
                MyBase.Tables.Add(New UtenteAutorizzazioneDataTable(ds.Tables("UtenteAutorizzazione")))
            End If
            If (Not (ds.Tables("UtenteConfigurazione")) Is Nothing) Then
                MyBase.Tables.Add(New UtenteConfigurazioneDataTable(ds.Tables("UtenteConfigurazione")))
            End If
            If (Not (ds.Tables("RequisitoGruppoView")) Is Nothing) Then
                MyBase.Tables.Add(New RequisitoGruppoViewDataTable(ds.Tables("RequisitoGruppoView")))
            End If
            If (Not (ds.Tables("CartelloAnteprimaView")) Is Nothing) Then
                MyBase.Tables.Add(New CartelloAnteprimaViewDataTable(ds.Tables("CartelloAnteprimaView")))
            End If
            If (Not (ds.Tables("ReportHeaderViewer")) Is Nothing) Then
                MyBase.Tables.Add(New ReportHeaderViewerDataTable(ds.Tables("ReportHeaderViewer")))
            End If
            If (Not (ds.Tables("ProgettoLineaView")) Is Nothing) Then
                MyBase.Tables.Add(New ProgettoLineaViewDataTable(ds.Tables("ProgettoLineaView")))
            End If
            If (Not (ds.Tables("ArchivioView")) Is Nothing) Then
                MyBase.Tables.Add(New ArchivioViewDataTable(ds.Tables("ArchivioView")))
            End If
            If (Not (ds.Tables("FTRelazioniView")) Is Nothing) Then
                MyBase.Tables.Add(New FTRelazioniViewDataTable(ds.Tables("FTRelazioniView")))
            End If
            If (Not (ds.Tables("relRTFAllegato")) Is Nothing) Then
                MyBase.Tables.Add(New relRTFAllegatoDataTable(ds.Tables("relRTFAllegato")))
            End If
            If (Not (ds.Tables("docFTASView")) Is Nothing) Then
                MyBase.Tables.Add(New docFTASViewDataTable(ds.Tables("docFTASView")))
            End If
            If (Not (ds.Tables("relVRRequisito")) Is Nothing) Then
                MyBase.Tables.Add(New relVRRequisitoDataTable(ds.Tables("relVRRequisito")))
            End If
            If (Not (ds.Tables("MacchinaRequisitiConformiView")) Is Nothing) Then
                MyBase.Tables.Add(New MacchinaRequisitiConformiViewDataTable(ds.Tables("MacchinaRequisitiConformiView")))
            End If
            If (Not (ds.Tables("norCartelloGruppoView")) Is Nothing) Then
                MyBase.Tables.Add(New norCartelloGruppoViewDataTable(ds.Tables("norCartelloGruppoView")))
            End If
            If (Not (ds.Tables("norPericoloGruppoView")) Is Nothing) Then
                MyBase.Tables.Add(New norPericoloGruppoViewDataTable(ds.Tables("norPericoloGruppoView")))
            End If
            If (Not (ds.Tables("docFTDCDato")) Is Nothing) Then
                MyBase.Tables.Add(New docFTDCDatoDataTable(ds.Tables("docFTDCDato")))
            End If
            If (Not (ds.Tables("docFTVR")) Is Nothing) Then
                MyBase.Tables.Add(New docFTVRDataTable(ds.Tables("docFTVR")))
            End If
            If (Not (ds.Tables("docFTVRScheda")) Is Nothing) Then
                MyBase.Tables.Add(New docFTVRSchedaDataTable(ds.Tables("docFTVRScheda")))
            End If
            If (Not (ds.Tables("docFTVRSchedaAR")) Is Nothing) Then
                MyBase.Tables.Add(New docFTVRSchedaARDataTable(ds.Tables("docFTVRSchedaAR")))
            End If
            If (Not (ds.Tables("docFTVRSchedaARCampo")) Is Nothing) Then
                MyBase.Tables.Add(New docFTVRSchedaARCampoDataTable(ds.Tables("docFTVRSchedaARCampo")))
            End If
            If (Not (ds.Tables("relARCampoCartello")) Is Nothing) Then
                MyBase.Tables.Add(New relARCampoCartelloDataTable(ds.Tables("relARCampoCartello")))
            End If
            If (Not (ds.Tables("relARCampoNorma")) Is Nothing) Then
                MyBase.Tables.Add(New relARCampoNormaDataTable(ds.Tables("relARCampoNorma")))
            End If
            If (Not (ds.Tables("relARCampoPericolo")) Is Nothing) Then
                MyBase.Tables.Add(New relARCampoPericoloDataTable(ds.Tables("relARCampoPericolo")))
            End If
            If (Not (ds.Tables("relARCampoRequisito")) Is Nothing) Then
                MyBase.Tables.Add(New relARCampoRequisitoDataTable(ds.Tables("relARCampoRequisito")))
            End If
            If (Not (ds.Tables("relVRSchedaPericolo")) Is Nothing) Then
                MyBase.Tables.Add(New relVRSchedaPericoloDataTable(ds.Tables("relVRSchedaPericolo")))
            End If
            If (Not (ds.Tables("relVRSchedaRequisito")) Is Nothing) Then
                MyBase.Tables.Add(New relVRSchedaRequisitoDataTable(ds.Tables("relVRSchedaRequisito")))
            End If
            If (Not (ds.Tables("docFTVR2View")) Is Nothing) Then
                MyBase.Tables.Add(New docFTVR2ViewDataTable(ds.Tables("docFTVR2View")))
            End If
            If (Not (ds.Tables("docFTVR1View")) Is Nothing) Then
                MyBase.Tables.Add(New docFTVR1ViewDataTable(ds.Tables("docFTVR1View")))
            End If
            If (Not (ds.Tables("UtenteSessione")) Is Nothing) Then
                MyBase.Tables.Add(New UtenteSessioneDataTable(ds.Tables("UtenteSessione")))
            End If
            If (Not (ds.Tables("docFTLM")) Is Nothing) Then
                MyBase.Tables.Add(New docFTLMDataTable(ds.Tables("docFTLM")))
            End If
            If (Not (ds.Tables("Raccolta")) Is Nothing) Then
                MyBase.Tables.Add(New RaccoltaDataTable(ds.Tables("Raccolta")))
            End If
            If (Not (ds.Tables("VirtualCache")) Is Nothing) Then
                MyBase.Tables.Add(New VirtualCacheDataTable(ds.Tables("VirtualCache")))
            End If
            If (Not (ds.Tables("docFTDCDatoView")) Is Nothing) Then
                MyBase.Tables.Add(New docFTDCDatoViewDataTable(ds.Tables("docFTDCDatoView")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Azienda() As AziendaDataTable
        Get
            Return Me.tableAzienda
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Contatore() As ContatoreDataTable
        Get
            Return Me.tableContatore
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTAS() As docFTASDataTable
        Get
            Return Me.tabledocFTAS
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTASScheda() As docFTASSchedaDataTable
        Get
            Return Me.tabledocFTASScheda
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTASSchedaVR() As docFTASSchedaVRDataTable
        Get
            Return Me.tabledocFTASSchedaVR
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTEsterno() As docFTEsternoDataTable
        Get
            Return Me.tabledocFTEsterno
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property FascicoloTecnico() As FascicoloTecnicoDataTable
        Get
            Return Me.tableFascicoloTecnico
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraBLOB() As fraBLOBDataTable
        Get
            Return Me.tablefraBLOB
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraEventLog() As fraEventLogDataTable
        Get
            Return Me.tablefraEventLog
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraImportExportLog() As fraImportExportLogDataTable
        Get
            Return Me.tablefraImportExportLog
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraVersione() As fraVersioneDataTable
        Get
            Return Me.tablefraVersione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Macchina() As MacchinaDataTable
        Get
            Return Me.tableMacchina
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property norCartello() As norCartelloDataTable
        Get
            Return Me.tablenorCartello
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Norma() As NormaDataTable
        Get
            Return Me.tableNorma
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property norPericolo() As norPericoloDataTable
        Get
            Return Me.tablenorPericolo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Progetto() As ProgettoDataTable
        Get
            Return Me.tableProgetto
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relRequisitoPericolo() As relRequisitoPericoloDataTable
        Get
            Return Me.tablerelRequisitoPericolo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relVRCartello() As relVRCartelloDataTable
        Get
            Return Me.tablerelVRCartello
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relVRPericolo() As relVRPericoloDataTable
        Get
            Return Me.tablerelVRPericolo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Requisito() As RequisitoDataTable
        Get
            Return Me.tableRequisito
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Societa() As SocietaDataTable
        Get
            Return Me.tableSocieta
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Utente() As UtenteDataTable
        Get
            Return Me.tableUtente
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Statistiche() As StatisticheDataTable
        Get
            Return Me.tableStatistiche
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTDC() As docFTDCDataTable
        Get
            Return Me.tabledocFTDC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTDF() As docFTDFDataTable
        Get
            Return Me.tabledocFTDF
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTMC() As docFTMCDataTable
        Get
            Return Me.tabledocFTMC
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relMacchinaNorma() As relMacchinaNormaDataTable
        Get
            Return Me.tablerelMacchinaNorma
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProgettoAziendaView() As ProgettoAziendaViewDataTable
        Get
            Return Me.tableProgettoAziendaView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MacchinaProgettoView() As MacchinaProgettoViewDataTable
        Get
            Return Me.tableMacchinaProgettoView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTMCDato() As docFTMCDatoDataTable
        Get
            Return Me.tabledocFTMCDato
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property UtenteAutorizzazione() As UtenteAutorizzazioneDataTable
        Get
            Return Me.tableUtenteAutorizzazione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property UtenteConfigurazione() As UtenteConfigurazioneDataTable
        Get
            Return Me.tableUtenteConfigurazione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property RequisitoGruppoView() As RequisitoGruppoViewDataTable
        Get
            Return Me.tableRequisitoGruppoView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CartelloAnteprimaView() As CartelloAnteprimaViewDataTable
        Get
            Return Me.tableCartelloAnteprimaView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ReportHeaderViewer() As ReportHeaderViewerDataTable
        Get
            Return Me.tableReportHeaderViewer
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ProgettoLineaView() As ProgettoLineaViewDataTable
        Get
            Return Me.tableProgettoLineaView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ArchivioView() As ArchivioViewDataTable
        Get
            Return Me.tableArchivioView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property FTRelazioniView() As FTRelazioniViewDataTable
        Get
            Return Me.tableFTRelazioniView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relRTFAllegato() As relRTFAllegatoDataTable
        Get
            Return Me.tablerelRTFAllegato
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTASView() As docFTASViewDataTable
        Get
            Return Me.tabledocFTASView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relVRRequisito() As relVRRequisitoDataTable
        Get
            Return Me.tablerelVRRequisito
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property MacchinaRequisitiConformiView() As MacchinaRequisitiConformiViewDataTable
        Get
            Return Me.tableMacchinaRequisitiConformiView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property norCartelloGruppoView() As norCartelloGruppoViewDataTable
        Get
            Return Me.tablenorCartelloGruppoView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property norPericoloGruppoView() As norPericoloGruppoViewDataTable
        Get
            Return Me.tablenorPericoloGruppoView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTDCDato() As docFTDCDatoDataTable
        Get
            Return Me.tabledocFTDCDato
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTVR() As docFTVRDataTable
        Get
            Return Me.tabledocFTVR
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTVRScheda() As docFTVRSchedaDataTable
        Get
            Return Me.tabledocFTVRScheda
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTVRSchedaAR() As docFTVRSchedaARDataTable
        Get
            Return Me.tabledocFTVRSchedaAR
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTVRSchedaARCampo() As docFTVRSchedaARCampoDataTable
        Get
            Return Me.tabledocFTVRSchedaARCampo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relARCampoCartello() As relARCampoCartelloDataTable
        Get
            Return Me.tablerelARCampoCartello
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relARCampoNorma() As relARCampoNormaDataTable
        Get
            Return Me.tablerelARCampoNorma
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relARCampoPericolo() As relARCampoPericoloDataTable
        Get
            Return Me.tablerelARCampoPericolo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relARCampoRequisito() As relARCampoRequisitoDataTable
        Get
            Return Me.tablerelARCampoRequisito
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relVRSchedaPericolo() As relVRSchedaPericoloDataTable
        Get
            Return Me.tablerelVRSchedaPericolo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property relVRSchedaRequisito() As relVRSchedaRequisitoDataTable
        Get
            Return Me.tablerelVRSchedaRequisito
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTVR2View() As docFTVR2ViewDataTable
        Get
            Return Me.tabledocFTVR2View
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTVR1View() As docFTVR1ViewDataTable
        Get
            Return Me.tabledocFTVR1View
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property UtenteSessione() As UtenteSessioneDataTable
        Get
            Return Me.tableUtenteSessione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTLM() As docFTLMDataTable
        Get
            Return Me.tabledocFTLM
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Raccolta() As RaccoltaDataTable
        Get
            Return Me.tableRaccolta
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property VirtualCache() As VirtualCacheDataTable
        Get
            Return Me.tableVirtualCache
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docFTDCDatoView() As docFTDCDatoViewDataTable
        Get
            Return Me.tabledocFTDCDatoView
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As cemfuDataSet = CType(MyBase.Clone,cemfuDataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeAzienda() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeContatore() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTAS() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTASScheda() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTASSchedaVR() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTEsterno() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeFascicoloTecnico() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializefraBLOB() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializefraEventLog() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializefraImportExportLog() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializefraVersione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeMacchina() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializenorCartello() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeNorma() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializenorPericolo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeProgetto() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelRequisitoPericolo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelVRCartello() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelVRPericolo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeRequisito() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeSocieta() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeUtente() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeStatistiche() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTDC() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTDF() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTMC() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelMacchinaNorma() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeProgettoAziendaView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeMacchinaProgettoView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTMCDato() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeUtenteAutorizzazione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeUtenteConfigurazione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeRequisitoGruppoView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeCartelloAnteprimaView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeReportHeaderViewer() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeProgettoLineaView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeArchivioView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeFTRelazioniView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelRTFAllegato() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTASView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelVRRequisito() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeMacchinaRequisitiConformiView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializenorCartelloGruppoView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializenorPericoloGruppoView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTDCDato() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTVR() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTVRScheda() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTVRSchedaAR() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTVRSchedaARCampo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelARCampoCartello() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelARCampoNorma() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelARCampoPericolo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelARCampoRequisito() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelVRSchedaPericolo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelVRSchedaRequisito() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTVR2View() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTVR1View() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeUtenteSessione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTLM() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeRaccolta() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeVirtualCache() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializedocFTDCDatoView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As cemfuDataSet = New cemfuDataSet()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
        Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Try 
            Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
            dsSchema.Write(s1)
            Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
            Do While schemas.MoveNext
                schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                s2.SetLength(0)
                schema.Write(s2)
                If (s1.Length = s2.Length) Then
                    s1.Position = 0
                    s2.Position = 0
                    
                    Do While ((s1.Position <> s1.Length)  _
                                AndAlso (s1.ReadByte = s2.ReadByte))
                        
                        
                    Loop
                    If (s1.Position = s1.Length) Then
                        Return type
                    End If
                End If
                
            Loop
        Finally
            If (Not (s1) Is Nothing) Then
                s1.Close
            End If
            If (Not (s2) Is Nothing) Then
                s2.Close
            End If
        End Try
    End If
    xs.Add(dsSchema)
    Return type
    End Function
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub AziendaRowChangeEventHandler(ByVal sender As Object, ByVal e As AziendaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub ContatoreRowChangeEventHandler(ByVal sender As Object, ByVal e As ContatoreRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTASRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTASRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTASSchedaRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTASSchedaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTASSchedaVRRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTASSchedaVRRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTEsternoRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTEsternoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub FascicoloTecnicoRowChangeEventHandler(ByVal sender As Object, ByVal e As FascicoloTecnicoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub fraBLOBRowChangeEventHandler(ByVal sender As Object, ByVal e As fraBLOBRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub fraEventLogRowChangeEventHandler(ByVal sender As Object, ByVal e As fraEventLogRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub fraImportExportLogRowChangeEventHandler(ByVal sender As Object, ByVal e As fraImportExportLogRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub fraVersioneRowChangeEventHandler(ByVal sender As Object, ByVal e As fraVersioneRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub MacchinaRowChangeEventHandler(ByVal sender As Object, ByVal e As MacchinaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub norCartelloRowChangeEventHandler(ByVal sender As Object, ByVal e As norCartelloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub NormaRowChangeEventHandler(ByVal sender As Object, ByVal e As NormaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub norPericoloRowChangeEventHandler(ByVal sender As Object, ByVal e As norPericoloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub ProgettoRowChangeEventHandler(ByVal sender As Object, ByVal e As ProgettoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relRequisitoPericoloRowChangeEventHandler(ByVal sender As Object, ByVal e As relRequisitoPericoloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relVRCartelloRowChangeEventHandler(ByVal sender As Object, ByVal e As relVRCartelloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relVRPericoloRowChangeEventHandler(ByVal sender As Object, ByVal e As relVRPericoloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub RequisitoRowChangeEventHandler(ByVal sender As Object, ByVal e As RequisitoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub SocietaRowChangeEventHandler(ByVal sender As Object, ByVal e As SocietaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub UtenteRowChangeEventHandler(ByVal sender As Object, ByVal e As UtenteRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub StatisticheRowChangeEventHandler(ByVal sender As Object, ByVal e As StatisticheRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTDCRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTDCRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTDFRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTDFRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTMCRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTMCRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relMacchinaNormaRowChangeEventHandler(ByVal sender As Object, ByVal e As relMacchinaNormaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub ProgettoAziendaViewRowChangeEventHandler(ByVal sender As Object, ByVal e As ProgettoAziendaViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub MacchinaProgettoViewRowChangeEventHandler(ByVal sender As Object, ByVal e As MacchinaProgettoViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTMCDatoRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTMCDatoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub UtenteAutorizzazioneRowChangeEventHandler(ByVal sender As Object, ByVal e As UtenteAutorizzazioneRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub UtenteConfigurazioneRowChangeEventHandler(ByVal sender As Object, ByVal e As UtenteConfigurazioneRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub RequisitoGruppoViewRowChangeEventHandler(ByVal sender As Object, ByVal e As RequisitoGruppoViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub CartelloAnteprimaViewRowChangeEventHandler(ByVal sender As Object, ByVal e As CartelloAnteprimaViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub ReportHeaderViewerRowChangeEventHandler(ByVal sender As Object, ByVal e As ReportHeaderViewerRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub ProgettoLineaViewRowChangeEventHandler(ByVal sender As Object, ByVal e As ProgettoLineaViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub ArchivioViewRowChangeEventHandler(ByVal sender As Object, ByVal e As ArchivioViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub FTRelazioniViewRowChangeEventHandler(ByVal sender As Object, ByVal e As FTRelazioniViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relRTFAllegatoRowChangeEventHandler(ByVal sender As Object, ByVal e As relRTFAllegatoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTASViewRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTASViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relVRRequisitoRowChangeEventHandler(ByVal sender As Object, ByVal e As relVRRequisitoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub MacchinaRequisitiConformiViewRowChangeEventHandler(ByVal sender As Object, ByVal e As MacchinaRequisitiConformiViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub norCartelloGruppoViewRowChangeEventHandler(ByVal sender As Object, ByVal e As norCartelloGruppoViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub norPericoloGruppoViewRowChangeEventHandler(ByVal sender As Object, ByVal e As norPericoloGruppoViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTDCDatoRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTDCDatoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTVRRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTVRRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTVRSchedaRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTVRSchedaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTVRSchedaARRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTVRSchedaARRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTVRSchedaARCampoRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTVRSchedaARCampoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relARCampoCartelloRowChangeEventHandler(ByVal sender As Object, ByVal e As relARCampoCartelloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relARCampoNormaRowChangeEventHandler(ByVal sender As Object, ByVal e As relARCampoNormaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relARCampoPericoloRowChangeEventHandler(ByVal sender As Object, ByVal e As relARCampoPericoloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relARCampoRequisitoRowChangeEventHandler(ByVal sender As Object, ByVal e As relARCampoRequisitoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relVRSchedaPericoloRowChangeEventHandler(ByVal sender As Object, ByVal e As relVRSchedaPericoloRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub relVRSchedaRequisitoRowChangeEventHandler(ByVal sender As Object, ByVal e As relVRSchedaRequisitoRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTVR2ViewRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTVR2ViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTVR1ViewRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTVR1ViewRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub UtenteSessioneRowChangeEventHandler(ByVal sender As Object, ByVal e As UtenteSessioneRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTLMRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTLMRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub RaccoltaRowChangeEventHandler(ByVal sender As Object, ByVal e As RaccoltaRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub VirtualCacheRowChangeEventHandler(ByVal sender As Object, ByVal e As VirtualCacheRowChangeEvent)
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Public Delegate Sub docFTDCDatoViewRowChangeEventHandler(ByVal sender As Object, ByVal e As docFTDCDatoViewRowChangeEvent)
    
End Class
