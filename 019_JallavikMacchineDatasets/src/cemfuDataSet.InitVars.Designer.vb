Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableAzienda = CType(MyBase.Tables("Azienda"),AziendaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAzienda) Is Nothing) Then
                Me.tableAzienda.InitVars
            End If
        End If
        Me.tableContatore = CType(MyBase.Tables("Contatore"),ContatoreDataTable)
        If (initTable = true) Then
            If (Not (Me.tableContatore) Is Nothing) Then
                Me.tableContatore.InitVars
            End If
        End If
        Me.tabledocFTAS = CType(MyBase.Tables("docFTAS"),docFTASDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTAS) Is Nothing) Then
                Me.tabledocFTAS.InitVars
            End If
        End If
        Me.tabledocFTASScheda = CType(MyBase.Tables("docFTASScheda"),docFTASSchedaDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTASScheda) Is Nothing) Then
                Me.tabledocFTASScheda.InitVars
            End If
        End If
        Me.tabledocFTASSchedaVR = CType(MyBase.Tables("docFTASSchedaVR"),docFTASSchedaVRDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTASSchedaVR) Is Nothing) Then
                Me.tabledocFTASSchedaVR.InitVars
            End If
        End If
        Me.tabledocFTEsterno = CType(MyBase.Tables("docFTEsterno"),docFTEsternoDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTEsterno) Is Nothing) Then
                Me.tabledocFTEsterno.InitVars
            End If
        End If
        Me.tableFascicoloTecnico = CType(MyBase.Tables("FascicoloTecnico"),FascicoloTecnicoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFascicoloTecnico) Is Nothing) Then
                Me.tableFascicoloTecnico.InitVars
            End If
        End If
        Me.tablefraBLOB = CType(MyBase.Tables("fraBLOB"),fraBLOBDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraBLOB) Is Nothing) Then
                Me.tablefraBLOB.InitVars
            End If
        End If
        Me.tablefraEventLog = CType(MyBase.Tables("fraEventLog"),fraEventLogDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraEventLog) Is Nothing) Then
                Me.tablefraEventLog.InitVars
            End If
        End If
        Me.tablefraImportExportLog = CType(MyBase.Tables("fraImportExportLog"),fraImportExportLogDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraImportExportLog) Is Nothing) Then
                Me.tablefraImportExportLog.InitVars
            End If
        End If
        Me.tablefraVersione = CType(MyBase.Tables("fraVersione"),fraVersioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraVersione) Is Nothing) Then
                Me.tablefraVersione.InitVars
            End If
        End If
        Me.tableMacchina = CType(MyBase.Tables("Macchina"),MacchinaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMacchina) Is Nothing) Then
                Me.tableMacchina.InitVars
            End If
        End If
        Me.tablenorCartello = CType(MyBase.Tables("norCartello"),norCartelloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablenorCartello) Is Nothing) Then
                Me.tablenorCartello.InitVars
            End If
        End If
        Me.tableNorma = CType(MyBase.Tables("Norma"),NormaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableNorma) Is Nothing) Then
                Me.tableNorma.InitVars
            End If
        End If
        Me.tablenorPericolo = CType(MyBase.Tables("norPericolo"),norPericoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablenorPericolo) Is Nothing) Then
                Me.tablenorPericolo.InitVars
            End If
        End If
        Me.tableProgetto = CType(MyBase.Tables("Progetto"),ProgettoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableProgetto) Is Nothing) Then
                Me.tableProgetto.InitVars
            End If
        End If
        Me.tablerelRequisitoPericolo = CType(MyBase.Tables("relRequisitoPericolo"),relRequisitoPericoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelRequisitoPericolo) Is Nothing) Then
                Me.tablerelRequisitoPericolo.InitVars
            End If
        End If
        Me.tablerelVRCartello = CType(MyBase.Tables("relVRCartello"),relVRCartelloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelVRCartello) Is Nothing) Then
                Me.tablerelVRCartello.InitVars
            End If
        End If
        Me.tablerelVRPericolo = CType(MyBase.Tables("relVRPericolo"),relVRPericoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelVRPericolo) Is Nothing) Then
                Me.tablerelVRPericolo.InitVars
            End If
        End If
        Me.tableRequisito = CType(MyBase.Tables("Requisito"),RequisitoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRequisito) Is Nothing) Then
                Me.tableRequisito.InitVars
            End If
        End If
        Me.tableSocieta = CType(MyBase.Tables("Societa"),SocietaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSocieta) Is Nothing) Then
                Me.tableSocieta.InitVars
            End If
        End If
        Me.tableUtente = CType(MyBase.Tables("Utente"),UtenteDataTable)
        If (initTable = true) Then
            If (Not (Me.tableUtente) Is Nothing) Then
                Me.tableUtente.InitVars
            End If
        End If
        Me.tableStatistiche = CType(MyBase.Tables("Statistiche"),StatisticheDataTable)
        If (initTable = true) Then
            If (Not (Me.tableStatistiche) Is Nothing) Then
                Me.tableStatistiche.InitVars
            End If
        End If
        Me.tabledocFTDC = CType(MyBase.Tables("docFTDC"),docFTDCDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTDC) Is Nothing) Then
                Me.tabledocFTDC.InitVars
            End If
        End If
        Me.tabledocFTDF = CType(MyBase.Tables("docFTDF"),docFTDFDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTDF) Is Nothing) Then
                Me.tabledocFTDF.InitVars
            End If
        End If
        Me.tabledocFTMC = CType(MyBase.Tables("docFTMC"),docFTMCDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTMC) Is Nothing) Then
                Me.tabledocFTMC.InitVars
            End If
        End If
        Me.tablerelMacchinaNorma = CType(MyBase.Tables("relMacchinaNorma"),relMacchinaNormaDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelMacchinaNorma) Is Nothing) Then
                Me.tablerelMacchinaNorma.InitVars
            End If
        End If
        Me.tableProgettoAziendaView = CType(MyBase.Tables("ProgettoAziendaView"),ProgettoAziendaViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableProgettoAziendaView) Is Nothing) Then
                Me.tableProgettoAziendaView.InitVars
            End If
        End If
        Me.tableMacchinaProgettoView = CType(MyBase.Tables("MacchinaProgettoView"),MacchinaProgettoViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMacchinaProgettoView) Is Nothing) Then
                Me.tableMacchinaProgettoView.InitVars
            End If
        End If
        Me.tabledocFTMCDato = CType(MyBase.Tables("docFTMCDato"),docFTMCDatoDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTMCDato) Is Nothing) Then
                Me.tabledocFTMCDato.InitVars
            End If
        End If
        Me.tableUtenteAutorizzazione = CType(MyBase.Tables("UtenteAutorizzazione"),UtenteAutorizzazioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableUtenteAutorizzazione) Is Nothing) Then
                Me.tableUtenteAutorizzazione.InitVars
            End If
        End If
        Me.tableUtenteConfigurazione = CType(MyBase.Tables("UtenteConfigurazione"),UtenteConfigurazioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableUtenteConfigurazione) Is Nothing) Then
                Me.tableUtenteConfigurazione.InitVars
            End If
        End If
        Me.tableRequisitoGruppoView = CType(MyBase.Tables("RequisitoGruppoView"),RequisitoGruppoViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRequisitoGruppoView) Is Nothing) Then
                Me.tableRequisitoGruppoView.InitVars
            End If
        End If
        Me.tableCartelloAnteprimaView = CType(MyBase.Tables("CartelloAnteprimaView"),CartelloAnteprimaViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCartelloAnteprimaView) Is Nothing) Then
                Me.tableCartelloAnteprimaView.InitVars
            End If
        End If
        Me.tableReportHeaderViewer = CType(MyBase.Tables("ReportHeaderViewer"),ReportHeaderViewerDataTable)
        If (initTable = true) Then
            If (Not (Me.tableReportHeaderViewer) Is Nothing) Then
                Me.tableReportHeaderViewer.InitVars
            End If
        End If
        Me.tableProgettoLineaView = CType(MyBase.Tables("ProgettoLineaView"),ProgettoLineaViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableProgettoLineaView) Is Nothing) Then
                Me.tableProgettoLineaView.InitVars
            End If
        End If
        Me.tableArchivioView = CType(MyBase.Tables("ArchivioView"),ArchivioViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableArchivioView) Is Nothing) Then
                Me.tableArchivioView.InitVars
            End If
        End If
        Me.tableFTRelazioniView = CType(MyBase.Tables("FTRelazioniView"),FTRelazioniViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFTRelazioniView) Is Nothing) Then
                Me.tableFTRelazioniView.InitVars
            End If
        End If
        Me.tablerelRTFAllegato = CType(MyBase.Tables("relRTFAllegato"),relRTFAllegatoDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelRTFAllegato) Is Nothing) Then
                Me.tablerelRTFAllegato.InitVars
            End If
        End If
        Me.tabledocFTASView = CType(MyBase.Tables("docFTASView"),docFTASViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTASView) Is Nothing) Then
                Me.tabledocFTASView.InitVars
            End If
        End If
        Me.tablerelVRRequisito = CType(MyBase.Tables("relVRRequisito"),relVRRequisitoDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelVRRequisito) Is Nothing) Then
                Me.tablerelVRRequisito.InitVars
            End If
        End If
        Me.tableMacchinaRequisitiConformiView = CType(MyBase.Tables("MacchinaRequisitiConformiView"),MacchinaRequisitiConformiViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableMacchinaRequisitiConformiView) Is Nothing) Then
                Me.tableMacchinaRequisitiConformiView.InitVars
            End If
        End If
        Me.tablenorCartelloGruppoView = CType(MyBase.Tables("norCartelloGruppoView"),norCartelloGruppoViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tablenorCartelloGruppoView) Is Nothing) Then
                Me.tablenorCartelloGruppoView.InitVars
            End If
        End If
        Me.tablenorPericoloGruppoView = CType(MyBase.Tables("norPericoloGruppoView"),norPericoloGruppoViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tablenorPericoloGruppoView) Is Nothing) Then
                Me.tablenorPericoloGruppoView.InitVars
            End If
        End If
        Me.tabledocFTDCDato = CType(MyBase.Tables("docFTDCDato"),docFTDCDatoDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTDCDato) Is Nothing) Then
                Me.tabledocFTDCDato.InitVars
            End If
        End If
        Me.tabledocFTVR = CType(MyBase.Tables("docFTVR"),docFTVRDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTVR) Is Nothing) Then
                Me.tabledocFTVR.InitVars
            End If
        End If
        Me.tabledocFTVRScheda = CType(MyBase.Tables("docFTVRScheda"),docFTVRSchedaDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTVRScheda) Is Nothing) Then
                Me.tabledocFTVRScheda.InitVars
            End If
        End If
        Me.tabledocFTVRSchedaAR = CType(MyBase.Tables("docFTVRSchedaAR"),docFTVRSchedaARDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTVRSchedaAR) Is Nothing) Then
                Me.tabledocFTVRSchedaAR.InitVars
            End If
        End If
        Me.tabledocFTVRSchedaARCampo = CType(MyBase.Tables("docFTVRSchedaARCampo"),docFTVRSchedaARCampoDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTVRSchedaARCampo) Is Nothing) Then
                Me.tabledocFTVRSchedaARCampo.InitVars
            End If
        End If
        Me.tablerelARCampoCartello = CType(MyBase.Tables("relARCampoCartello"),relARCampoCartelloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelARCampoCartello) Is Nothing) Then
                Me.tablerelARCampoCartello.InitVars
            End If
        End If
        Me.tablerelARCampoNorma = CType(MyBase.Tables("relARCampoNorma"),relARCampoNormaDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelARCampoNorma) Is Nothing) Then
                Me.tablerelARCampoNorma.InitVars
            End If
        End If
        Me.tablerelARCampoPericolo = CType(MyBase.Tables("relARCampoPericolo"),relARCampoPericoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelARCampoPericolo) Is Nothing) Then
                Me.tablerelARCampoPericolo.InitVars
            End If
        End If
        Me.tablerelARCampoRequisito = CType(MyBase.Tables("relARCampoRequisito"),relARCampoRequisitoDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelARCampoRequisito) Is Nothing) Then
                Me.tablerelARCampoRequisito.InitVars
            End If
        End If
        Me.tablerelVRSchedaPericolo = CType(MyBase.Tables("relVRSchedaPericolo"),relVRSchedaPericoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelVRSchedaPericolo) Is Nothing) Then
                Me.tablerelVRSchedaPericolo.InitVars
            End If
        End If
        Me.tablerelVRSchedaRequisito = CType(MyBase.Tables("relVRSchedaRequisito"),relVRSchedaRequisitoDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelVRSchedaRequisito) Is Nothing) Then
                Me.tablerelVRSchedaRequisito.InitVars
            End If
        End If
        Me.tabledocFTVR2View = CType(MyBase.Tables("docFTVR2View"),docFTVR2ViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTVR2View) Is Nothing) Then
                Me.tabledocFTVR2View.InitVars
            End If
        End If
        Me.tabledocFTVR1View = CType(MyBase.Tables("docFTVR1View"),docFTVR1ViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTVR1View) Is Nothing) Then
                Me.tabledocFTVR1View.InitVars
            End If
        End If
        Me.tableUtenteSessione = CType(MyBase.Tables("UtenteSessione"),UtenteSessioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableUtenteSessione) Is Nothing) Then
                Me.tableUtenteSessione.InitVars
            End If
        End If
        Me.tabledocFTLM = CType(MyBase.Tables("docFTLM"),docFTLMDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTLM) Is Nothing) Then
                Me.tabledocFTLM.InitVars
            End If
        End If
        Me.tableRaccolta = CType(MyBase.Tables("Raccolta"),RaccoltaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableRaccolta) Is Nothing) Then
                Me.tableRaccolta.InitVars
            End If
        End If
        Me.tableVirtualCache = CType(MyBase.Tables("VirtualCache"),VirtualCacheDataTable)
        If (initTable = true) Then
            If (Not (Me.tableVirtualCache) Is Nothing) Then
                Me.tableVirtualCache.InitVars
            End If
        End If
        Me.tabledocFTDCDatoView = CType(MyBase.Tables("docFTDCDatoView"),docFTDCDatoViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocFTDCDatoView) Is Nothing) Then
                Me.tabledocFTDCDatoView.InitVars
            End If
        End If
        Me.relationFK_Azienda_fraBLOB = Me.Relations("FK_Azienda_fraBLOB")
        Me.relationFK_Azienda_Societa = Me.Relations("FK_Azienda_Societa")
        Me.relationFK_Contatore_Societa = Me.Relations("FK_Contatore_Societa")
        Me.relationFK_docFTAS_FascicoloTecnico = Me.Relations("FK_docFTAS_FascicoloTecnico")
        Me.relationFK_docFTASScheda_docFTAS = Me.Relations("FK_docFTASScheda_docFTAS")
        Me.relationFK_docFTASScheda_Requisito = Me.Relations("FK_docFTASScheda_Requisito")
        Me.relationFK_docFTASSchedaVR_docFTASScheda = Me.Relations("FK_docFTASSchedaVR_docFTASScheda")
        Me.relationFK_docFTEsterno_FascicoloTecnico = Me.Relations("FK_docFTEsterno_FascicoloTecnico")
        Me.relationFK_docFTEsterno_fraBLOB = Me.Relations("FK_docFTEsterno_fraBLOB")
        Me.relationFK_FascicoloTecnico_Macchina = Me.Relations("FK_FascicoloTecnico_Macchina")
        Me.relationFK_Macchina_Macchina = Me.Relations("FK_Macchina_Macchina")
        Me.relationFK_Macchina_Progetto = Me.Relations("FK_Macchina_Progetto")
        Me.relationFK_Norma_Societa = Me.Relations("FK_Norma_Societa")
        Me.relationFK_norPericolo_Societa = Me.Relations("FK_norPericolo_Societa")
        Me.relationFK_Progetto_Azienda = Me.Relations("FK_Progetto_Azienda")
        Me.relationFK_relRequisitoPericolo_norPericolo = Me.Relations("FK_relRequisitoPericolo_norPericolo")
        Me.relationFK_relRequisitoPericolo_Requisito = Me.Relations("FK_relRequisitoPericolo_Requisito")
        Me.relationFK_relVRCartello_docFTASSchedaVR = Me.Relations("FK_relVRCartello_docFTASSchedaVR")
        Me.relationFK_relVRCartello_norCartello = Me.Relations("FK_relVRCartello_norCartello")
        Me.relationFK_relVRPericolo_docFTASSchedaVR = Me.Relations("FK_relVRPericolo_docFTASSchedaVR")
        Me.relationFK_relVRPericolo_norPericolo = Me.Relations("FK_relVRPericolo_norPericolo")
        Me.relationFK_Requisito_Norma = Me.Relations("FK_Requisito_Norma")
        Me.relationFK_Societa_fraBLOB = Me.Relations("FK_Societa_fraBLOB")
        Me.relationFK_Societa_Utente = Me.Relations("FK_Societa_Utente")
        Me.relationFK_Utente_Societa = Me.Relations("FK_Utente_Societa")
        Me.relationFK_Azienda_Statistiche = Me.Relations("FK_Azienda_Statistiche")
        Me.relationFK_docFTASScheda_Statistiche = Me.Relations("FK_docFTASScheda_Statistiche")
        Me.relationFK_docFTASSchedaVR_Statistiche = Me.Relations("FK_docFTASSchedaVR_Statistiche")
        Me.relationFK_FascicoloTecnico_Statistiche = Me.Relations("FK_FascicoloTecnico_Statistiche")
        Me.relationFK_fraBLOB_Statistiche = Me.Relations("FK_fraBLOB_Statistiche")
        Me.relationFK_Macchina_Statistiche = Me.Relations("FK_Macchina_Statistiche")
        Me.relationFK_norCartello_Statistiche = Me.Relations("FK_norCartello_Statistiche")
        Me.relationFK_Norma_Statistiche = Me.Relations("FK_Norma_Statistiche")
        Me.relationFK_norPericolo_Statistiche = Me.Relations("FK_norPericolo_Statistiche")
        Me.relationFK_Progetto_Statistiche = Me.Relations("FK_Progetto_Statistiche")
        Me.relationFK_Requisito_Statistiche = Me.Relations("FK_Requisito_Statistiche")
        Me.relationFK_Societa_Statistiche = Me.Relations("FK_Societa_Statistiche")
        Me.relationFK_Utente_Statistiche = Me.Relations("FK_Utente_Statistiche")
        Me.relationFK_docFTAS_Norma = Me.Relations("FK_docFTAS_Norma")
        Me.relationFK_docFTDC_FascicoloTecnico = Me.Relations("FK_docFTDC_FascicoloTecnico")
        Me.relationFK_docFTDC_Norma = Me.Relations("FK_docFTDC_Norma")
        Me.relationFK_docFTDF_FascicoloTecnico = Me.Relations("FK_docFTDF_FascicoloTecnico")
        Me.relationFK_docFTDF_Norma = Me.Relations("FK_docFTDF_Norma")
        Me.relationFK_docFTMC_FascicoloTecnico = Me.Relations("FK_docFTMC_FascicoloTecnico")
        Me.relationFK_docFTMC_Norma = Me.Relations("FK_docFTMC_Norma")
        Me.relationFK_relMacchinaNorma_Macchina = Me.Relations("FK_relMacchinaNorma_Macchina")
        Me.relationFK_relMacchinaNorma_Norma = Me.Relations("FK_relMacchinaNorma_Norma")
        Me.relationFK_norCartello_fraBLOB = Me.Relations("FK_norCartello_fraBLOB")
        Me.relationFK_norCartello_Societa = Me.Relations("FK_norCartello_Societa")
        Me.relationFK_Progetto_Azienda1 = Me.Relations("FK_Progetto_Azienda1")
        Me.relationFK_Azienda_Statistiche1 = Me.Relations("FK_Azienda_Statistiche1")
        Me.relationFK_FascicoloTecnico_Macchina1 = Me.Relations("FK_FascicoloTecnico_Macchina1")
        Me.relationFK_relMacchinaNorma_Macchina1 = Me.Relations("FK_relMacchinaNorma_Macchina1")
        Me.relationFK_Macchina_Statistiche1 = Me.Relations("FK_Macchina_Statistiche1")
        Me.relationFK_docFTMCDato_docFTMC = Me.Relations("FK_docFTMCDato_docFTMC")
        Me.relationFK_docFTMCDato_Statistiche = Me.Relations("FK_docFTMCDato_Statistiche")
        Me.relationFK_UtenteAutorizzazione_Statistiche = Me.Relations("FK_UtenteAutorizzazione_Statistiche")
        Me.relationFK_UtenteAutorizzazione_Utente = Me.Relations("FK_UtenteAutorizzazione_Utente")
        Me.relationFK_UtenteConfigurazione_Statistiche = Me.Relations("FK_UtenteConfigurazione_Statistiche")
        Me.relationFK_UtenteConfigurazione_Utente = Me.Relations("FK_UtenteConfigurazione_Utente")
        Me.relationFK_Azienda_fraBLOB1 = Me.Relations("FK_Azienda_fraBLOB1")
        Me.relationFK_docFTEsterno_fraBLOB1 = Me.Relations("FK_docFTEsterno_fraBLOB1")
        Me.relationFK_norCartello_fraBLOB1 = Me.Relations("FK_norCartello_fraBLOB1")
        Me.relationFK_Societa_fraBLOB1 = Me.Relations("FK_Societa_fraBLOB1")
        Me.relationFK_fraBLOB_Statistiche1 = Me.Relations("FK_fraBLOB_Statistiche1")
        Me.relationFK_relRTFAllegato_fraBLOB = Me.Relations("FK_relRTFAllegato_fraBLOB")
        Me.relationFK_relRTFAllegato_Statistiche = Me.Relations("FK_relRTFAllegato_Statistiche")
        Me.relationFK_relRTFAllegato_fraBLOB1 = Me.Relations("FK_relRTFAllegato_fraBLOB1")
        Me.relationFK_Requisito_Norma1 = Me.Relations("FK_Requisito_Norma1")
        Me.relationFK_Requisito_docFTASView = Me.Relations("FK_Requisito_docFTASView")
        Me.relationFK_docFTAS_docFTASView = Me.Relations("FK_docFTAS_docFTASView")
        Me.relationFK_relVRRequisito_docFTASSchedaVR = Me.Relations("FK_relVRRequisito_docFTASSchedaVR")
        Me.relationFK_relVRRequisito_Requisito = Me.Relations("FK_relVRRequisito_Requisito")
        Me.relationFK_docFTDCDato_docFTDC = Me.Relations("FK_docFTDCDato_docFTDC")
        Me.relationFK_docFTDCDato_Statistiche = Me.Relations("FK_docFTDCDato_Statistiche")
        Me.relationFK_docFTVR_FascicoloTecnico = Me.Relations("FK_docFTVR_FascicoloTecnico")
        Me.relationFK_docFTVR_Norma = Me.Relations("FK_docFTVR_Norma")
        Me.relationFK_docFTVR_norPericolo = Me.Relations("FK_docFTVR_norPericolo")
        Me.relationFK_docFTVRScheda_docFTVR = Me.Relations("FK_docFTVRScheda_docFTVR")
        Me.relationFK_docFTVRScheda_Statistiche = Me.Relations("FK_docFTVRScheda_Statistiche")
        Me.relationFK_docFTVRSchedaAR_docFTVRScheda = Me.Relations("FK_docFTVRSchedaAR_docFTVRScheda")
        Me.relationFK_docFTVRSchedaAR_Statistiche = Me.Relations("FK_docFTVRSchedaAR_Statistiche")
        Me.relationFK_docFTVRSchedaARCampo_docFTVRSchedaAR = Me.Relations("FK_docFTVRSchedaARCampo_docFTVRSchedaAR")
        Me.relationFK_docFTVRSchedaARCampo_Statistiche = Me.Relations("FK_docFTVRSchedaARCampo_Statistiche")
        Me.relationFK_relARCampoCartello_docFTVRSchedaARCampo = Me.Relations("FK_relARCampoCartello_docFTVRSchedaARCampo")
        Me.relationFK_relARCampoCartello_norCartello = Me.Relations("FK_relARCampoCartello_norCartello")
        Me.relationFK_relARCampoNorma_docFTVRSchedaARCampo = Me.Relations("FK_relARCampoNorma_docFTVRSchedaARCampo")
        Me.relationFK_relARCampoNorma_Norma = Me.Relations("FK_relARCampoNorma_Norma")
        Me.relationFK_relARCampoPericolo_docFTVRSchedaARCampo = Me.Relations("FK_relARCampoPericolo_docFTVRSchedaARCampo")
        Me.relationFK_relARCampoPericolo_norPericolo = Me.Relations("FK_relARCampoPericolo_norPericolo")
        Me.relationFK_relARCampoRequisito_docFTVRSchedaARCampo = Me.Relations("FK_relARCampoRequisito_docFTVRSchedaARCampo")
        Me.relationFK_relARCampoRequisito_Requisito = Me.Relations("FK_relARCampoRequisito_Requisito")
        Me.relationFK_relVRSchedaPericolo_docFTVRScheda = Me.Relations("FK_relVRSchedaPericolo_docFTVRScheda")
        Me.relationFK_relVRSchedaPericolo_norPericolo = Me.Relations("FK_relVRSchedaPericolo_norPericolo")
        Me.relationFK_relVRSchedaRequisito_docFTVRScheda = Me.Relations("FK_relVRSchedaRequisito_docFTVRScheda")
        Me.relationFK_relVRSchedaRequisito_Requisito = Me.Relations("FK_relVRSchedaRequisito_Requisito")
        Me.relationFK_UtenteSessione_Statistiche = Me.Relations("FK_UtenteSessione_Statistiche")
        Me.relationFK_UtenteSessione_Utente = Me.Relations("FK_UtenteSessione_Utente")
        Me.relationFK_Macchina_Progetto1 = Me.Relations("FK_Macchina_Progetto1")
        Me.relationFK_docFTLM_FascicoloTecnico = Me.Relations("FK_docFTLM_FascicoloTecnico")
        Me.relationFK_docFTLM_Norma = Me.Relations("FK_docFTLM_Norma")
        Me.relationFK_FascicoloTecnico_Raccolta = Me.Relations("FK_FascicoloTecnico_Raccolta")
        Me.relationFK_norCartello_Raccolta = Me.Relations("FK_norCartello_Raccolta")
        Me.relationFK_norPericolo_Raccolta = Me.Relations("FK_norPericolo_Raccolta")
        Me.relationFK_Raccolta_Societa = Me.Relations("FK_Raccolta_Societa")
        Me.relationFK_Raccolta_Statistiche = Me.Relations("FK_Raccolta_Statistiche")
    End Sub
    
End Class
