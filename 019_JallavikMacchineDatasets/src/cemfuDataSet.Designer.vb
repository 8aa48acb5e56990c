Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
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
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
End Class
