Partial Public Class adrmanDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableDocRelazione As DocRelazioneDataTable
    
    Private tableDocRelazioneControlloInterno As DocRelazioneControlloInternoDataTable
    
    Private tableDocRelazioneDipendente As DocRelazioneDipendenteDataTable
    
    Private tableDocRelazioneDipendenteFormazione As DocRelazioneDipendenteFormazioneDataTable
    
    Private tableDocRelazioneDisposizione As DocRelazioneDisposizioneDataTable
    
    Private tableDocRelazioneEventoParticolare As DocRelazioneEventoParticolareDataTable
    
    Private tableDocRelazioneMisuraSicurezza As DocRelazioneMisuraSicurezzaDataTable
    
    Private tableDocRelazioneOnuPerClasse As DocRelazioneOnuPerClasseDataTable
    
    Private tableDocRelazioneOnuPerTipoContenitore As DocRelazioneOnuPerTipoContenitoreDataTable
    
    Private tableDocRelazioneRaccomandazione As DocRelazioneRaccomandazioneDataTable
    
    Private tableDoc As DocDataTable
    
    Private tableDocRelazioneDipendenteView As DocRelazioneDipendenteViewDataTable
    
    Private tableDocRelazioneIncidente As DocRelazioneIncidenteDataTable
    
    Private tableDocRelazioneIncidenteRiga As DocRelazioneIncidenteRigaDataTable
    
    Private tableTipoContenitore As TipoContenitoreDataTable
    
    Private tableTipoContenitoreDifetto As TipoContenitoreDifettoDataTable
    
    Private tableadrLocaleReport As adrLocaleReportDataTable
    
    Private tableadrLocaleReport2009 As adrLocaleReport2009DataTable
    
    Private tableDocScheda As DocSchedaDataTable
    
    Private tableAzienda As AziendaDataTable
    
    Private tablefraBLOB As fraBLOBDataTable
    
    Private tableDocRicerca As DocRicercaDataTable
    
    Private tableDocEsenzione As DocEsenzioneDataTable
    
    Private tableDocRelazioneVeicolo As DocRelazioneVeicoloDataTable
    
    Private tableDocRevisione As DocRevisioneDataTable
    
    Private tablerelItemFraBLOB As relItemFraBLOBDataTable
    
    Private tableDocProcedura As DocProceduraDataTable
    
    Private tableConsulente As ConsulenteDataTable
    
    Private tableDocumentEntity As DocumentEntityDataTable
    
    Private relationDocRelazione_DocRelazioneControlloInterno As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneDipendente As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneDipendenteFormazione As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneDisposizione As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneEventoParticolare As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneMisuraSicurezza As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneOnuPerClasse As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneOnuPerTipoContenitore As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneRaccomandazione As Global.System.Data.DataRelation
    
    Private relationDoc_DocRelazione As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneDipendenteView As Global.System.Data.DataRelation
    
    Private relationDoc_DocRelazioneIncidente As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneIncidenteRiga As Global.System.Data.DataRelation
    
    Private relationDoc_DocScheda As Global.System.Data.DataRelation
    
    Private relationAzienda_Doc As Global.System.Data.DataRelation
    
    Private relationfraBLOB_Azienda As Global.System.Data.DataRelation
    
    Private relationDoc_DocRicerca As Global.System.Data.DataRelation
    
    Private relationDoc_DocEsenzione As Global.System.Data.DataRelation
    
    Private relationDocRelazione_DocRelazioneVeicolo As Global.System.Data.DataRelation
    
    Private relationDoc_DocRevisione As Global.System.Data.DataRelation
    
    Private relationfraBLOB_relItemFraBLOB As Global.System.Data.DataRelation
    
    Private relationDoc_DocProcedura As Global.System.Data.DataRelation
    
    Private relationConsulente_Doc As Global.System.Data.DataRelation
    
    Private relationDoc_DocumentEntity As Global.System.Data.DataRelation
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("DocRelazione")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneDataTable(ds.Tables("DocRelazione")))
            End If
            If (Not (ds.Tables("DocRelazioneControlloInterno")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneControlloInternoDataTable(ds.Tables("DocRelazioneControlloInterno")))
            End If
            If (Not (ds.Tables("DocRelazioneDipendente")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneDipendenteDataTable(ds.Tables("DocRelazioneDipendente")))
            End If
            If (Not (ds.Tables("DocRelazioneDipendenteFormazione")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneDipendenteFormazioneDataTable(ds.Tables("DocRelazioneDipendenteFormazione")))
            End If
            If (Not (ds.Tables("DocRelazioneDisposizione")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneDisposizioneDataTable(ds.Tables("DocRelazioneDisposizione")))
            End If
            If (Not (ds.Tables("DocRelazioneEventoParticolare")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneEventoParticolareDataTable(ds.Tables("DocRelazioneEventoParticolare")))
            End If
            If (Not (ds.Tables("DocRelazioneMisuraSicurezza")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneMisuraSicurezzaDataTable(ds.Tables("DocRelazioneMisuraSicurezza")))
            End If
            If (Not (ds.Tables("DocRelazioneOnuPerClasse")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneOnuPerClasseDataTable(ds.Tables("DocRelazioneOnuPerClasse")))
            End If
            If (Not (ds.Tables("DocRelazioneOnuPerTipoContenitore")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneOnuPerTipoContenitoreDataTable(ds.Tables("DocRelazioneOnuPerTipoContenitore")))
            End If
            If (Not (ds.Tables("DocRelazioneRaccomandazione")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneRaccomandazioneDataTable(ds.Tables("DocRelazioneRaccomandazione")))
            End If
            If (Not (ds.Tables("Doc")) Is Nothing) Then
                MyBase.Tables.Add(New DocDataTable(ds.Tables("Doc")))
            End If
            If (Not (ds.Tables("DocRelazioneDipendenteView")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneDipendenteViewDataTable(ds.Tables("DocRelazioneDipendenteView")))
            End If
            If (Not (ds.Tables("DocRelazioneIncidente")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneIncidenteDataTable(ds.Tables("DocRelazioneIncidente")))
            End If
            If (Not (ds.Tables("DocRelazioneIncidenteRiga")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneIncidenteRigaDataTable(ds.Tables("DocRelazioneIncidenteRiga")))
            End If
            If (Not (ds.Tables("TipoContenitore")) Is Nothing) Then
                MyBase.Tables.Add(New TipoContenitoreDataTable(ds.Tables("TipoContenitore")))
            End If
            If (Not (ds.Tables("TipoContenitoreDifetto")) Is Nothing) Then
                MyBase.Tables.Add(New TipoContenitoreDifettoDataTable(ds.Tables("TipoContenitoreDifetto")))
            End If
            If (Not (ds.Tables("adrLocaleReport")) Is Nothing) Then
                MyBase.Tables.Add(New adrLocaleReportDataTable(ds.Tables("adrLocaleReport")))
            End If
            If (Not (ds.Tables("adrLocaleReport2009")) Is Nothing) Then
                MyBase.Tables.Add(New adrLocaleReport2009DataTable(ds.Tables("adrLocaleReport2009")))
            End If
            If (Not (ds.Tables("DocScheda")) Is Nothing) Then
                MyBase.Tables.Add(New DocSchedaDataTable(ds.Tables("DocScheda")))
            End If
            If (Not (ds.Tables("Azienda")) Is Nothing) Then
                MyBase.Tables.Add(New AziendaDataTable(ds.Tables("Azienda")))
            End If
            If (Not (ds.Tables("fraBLOB")) Is Nothing) Then
                MyBase.Tables.Add(New fraBLOBDataTable(ds.Tables("fraBLOB")))
            End If
            If (Not (ds.Tables("DocRicerca")) Is Nothing) Then
                MyBase.Tables.Add(New DocRicercaDataTable(ds.Tables("DocRicerca")))
            End If
            If (Not (ds.Tables("DocEsenzione")) Is Nothing) Then
                MyBase.Tables.Add(New DocEsenzioneDataTable(ds.Tables("DocEsenzione")))
            End If
            If (Not (ds.Tables("DocRelazioneVeicolo")) Is Nothing) Then
                MyBase.Tables.Add(New DocRelazioneVeicoloDataTable(ds.Tables("DocRelazioneVeicolo")))
            End If
            If (Not (ds.Tables("DocRevisione")) Is Nothing) Then
                MyBase.Tables.Add(New DocRevisioneDataTable(ds.Tables("DocRevisione")))
            End If
            If (Not (ds.Tables("relItemFraBLOB")) Is Nothing) Then
                MyBase.Tables.Add(New relItemFraBLOBDataTable(ds.Tables("relItemFraBLOB")))
            End If
            If (Not (ds.Tables("DocProcedura")) Is Nothing) Then
                MyBase.Tables.Add(New DocProceduraDataTable(ds.Tables("DocProcedura")))
            End If
            If (Not (ds.Tables("Consulente")) Is Nothing) Then
                MyBase.Tables.Add(New ConsulenteDataTable(ds.Tables("Consulente")))
            End If
            If (Not (ds.Tables("DocumentEntity")) Is Nothing) Then
                MyBase.Tables.Add(New DocumentEntityDataTable(ds.Tables("DocumentEntity")))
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
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableDocRelazione = CType(MyBase.Tables("DocRelazione"),DocRelazioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazione) Is Nothing) Then
                Me.tableDocRelazione.InitVars
            End If
        End If
        Me.tableDocRelazioneControlloInterno = CType(MyBase.Tables("DocRelazioneControlloInterno"),DocRelazioneControlloInternoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneControlloInterno) Is Nothing) Then
                Me.tableDocRelazioneControlloInterno.InitVars
            End If
        End If
        Me.tableDocRelazioneDipendente = CType(MyBase.Tables("DocRelazioneDipendente"),DocRelazioneDipendenteDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneDipendente) Is Nothing) Then
                Me.tableDocRelazioneDipendente.InitVars
            End If
        End If
        Me.tableDocRelazioneDipendenteFormazione = CType(MyBase.Tables("DocRelazioneDipendenteFormazione"),DocRelazioneDipendenteFormazioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneDipendenteFormazione) Is Nothing) Then
                Me.tableDocRelazioneDipendenteFormazione.InitVars
            End If
        End If
        Me.tableDocRelazioneDisposizione = CType(MyBase.Tables("DocRelazioneDisposizione"),DocRelazioneDisposizioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneDisposizione) Is Nothing) Then
                Me.tableDocRelazioneDisposizione.InitVars
            End If
        End If
        Me.tableDocRelazioneEventoParticolare = CType(MyBase.Tables("DocRelazioneEventoParticolare"),DocRelazioneEventoParticolareDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneEventoParticolare) Is Nothing) Then
                Me.tableDocRelazioneEventoParticolare.InitVars
            End If
        End If
        Me.tableDocRelazioneMisuraSicurezza = CType(MyBase.Tables("DocRelazioneMisuraSicurezza"),DocRelazioneMisuraSicurezzaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneMisuraSicurezza) Is Nothing) Then
                Me.tableDocRelazioneMisuraSicurezza.InitVars
            End If
        End If
        Me.tableDocRelazioneOnuPerClasse = CType(MyBase.Tables("DocRelazioneOnuPerClasse"),DocRelazioneOnuPerClasseDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneOnuPerClasse) Is Nothing) Then
                Me.tableDocRelazioneOnuPerClasse.InitVars
            End If
        End If
        Me.tableDocRelazioneOnuPerTipoContenitore = CType(MyBase.Tables("DocRelazioneOnuPerTipoContenitore"),DocRelazioneOnuPerTipoContenitoreDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneOnuPerTipoContenitore) Is Nothing) Then
                Me.tableDocRelazioneOnuPerTipoContenitore.InitVars
            End If
        End If
        Me.tableDocRelazioneRaccomandazione = CType(MyBase.Tables("DocRelazioneRaccomandazione"),DocRelazioneRaccomandazioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneRaccomandazione) Is Nothing) Then
                Me.tableDocRelazioneRaccomandazione.InitVars
            End If
        End If
        Me.tableDoc = CType(MyBase.Tables("Doc"),DocDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDoc) Is Nothing) Then
                Me.tableDoc.InitVars
            End If
        End If
        Me.tableDocRelazioneDipendenteView = CType(MyBase.Tables("DocRelazioneDipendenteView"),DocRelazioneDipendenteViewDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneDipendenteView) Is Nothing) Then
                Me.tableDocRelazioneDipendenteView.InitVars
            End If
        End If
        Me.tableDocRelazioneIncidente = CType(MyBase.Tables("DocRelazioneIncidente"),DocRelazioneIncidenteDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneIncidente) Is Nothing) Then
                Me.tableDocRelazioneIncidente.InitVars
            End If
        End If
        Me.tableDocRelazioneIncidenteRiga = CType(MyBase.Tables("DocRelazioneIncidenteRiga"),DocRelazioneIncidenteRigaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneIncidenteRiga) Is Nothing) Then
                Me.tableDocRelazioneIncidenteRiga.InitVars
            End If
        End If
        Me.tableTipoContenitore = CType(MyBase.Tables("TipoContenitore"),TipoContenitoreDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTipoContenitore) Is Nothing) Then
                Me.tableTipoContenitore.InitVars
            End If
        End If
        Me.tableTipoContenitoreDifetto = CType(MyBase.Tables("TipoContenitoreDifetto"),TipoContenitoreDifettoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableTipoContenitoreDifetto) Is Nothing) Then
                Me.tableTipoContenitoreDifetto.InitVars
            End If
        End If
        Me.tableadrLocaleReport = CType(MyBase.Tables("adrLocaleReport"),adrLocaleReportDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrLocaleReport) Is Nothing) Then
                Me.tableadrLocaleReport.InitVars
            End If
        End If
        Me.tableadrLocaleReport2009 = CType(MyBase.Tables("adrLocaleReport2009"),adrLocaleReport2009DataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrLocaleReport2009) Is Nothing) Then
                Me.tableadrLocaleReport2009.InitVars
            End If
        End If
        Me.tableDocScheda = CType(MyBase.Tables("DocScheda"),DocSchedaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocScheda) Is Nothing) Then
                Me.tableDocScheda.InitVars
            End If
        End If
        Me.tableAzienda = CType(MyBase.Tables("Azienda"),AziendaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAzienda) Is Nothing) Then
                Me.tableAzienda.InitVars
            End If
        End If
        Me.tablefraBLOB = CType(MyBase.Tables("fraBLOB"),fraBLOBDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraBLOB) Is Nothing) Then
                Me.tablefraBLOB.InitVars
            End If
        End If
        Me.tableDocRicerca = CType(MyBase.Tables("DocRicerca"),DocRicercaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRicerca) Is Nothing) Then
                Me.tableDocRicerca.InitVars
            End If
        End If
        Me.tableDocEsenzione = CType(MyBase.Tables("DocEsenzione"),DocEsenzioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocEsenzione) Is Nothing) Then
                Me.tableDocEsenzione.InitVars
            End If
        End If
        Me.tableDocRelazioneVeicolo = CType(MyBase.Tables("DocRelazioneVeicolo"),DocRelazioneVeicoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRelazioneVeicolo) Is Nothing) Then
                Me.tableDocRelazioneVeicolo.InitVars
            End If
        End If
        Me.tableDocRevisione = CType(MyBase.Tables("DocRevisione"),DocRevisioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocRevisione) Is Nothing) Then
                Me.tableDocRevisione.InitVars
            End If
        End If
        Me.tablerelItemFraBLOB = CType(MyBase.Tables("relItemFraBLOB"),relItemFraBLOBDataTable)
        If (initTable = true) Then
            If (Not (Me.tablerelItemFraBLOB) Is Nothing) Then
                Me.tablerelItemFraBLOB.InitVars
            End If
        End If
        Me.tableDocProcedura = CType(MyBase.Tables("DocProcedura"),DocProceduraDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocProcedura) Is Nothing) Then
                Me.tableDocProcedura.InitVars
            End If
        End If
        Me.tableConsulente = CType(MyBase.Tables("Consulente"),ConsulenteDataTable)
        If (initTable = true) Then
            If (Not (Me.tableConsulente) Is Nothing) Then
                Me.tableConsulente.InitVars
            End If
        End If
        Me.tableDocumentEntity = CType(MyBase.Tables("DocumentEntity"),DocumentEntityDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDocumentEntity) Is Nothing) Then
                Me.tableDocumentEntity.InitVars
            End If
        End If
        Me.relationDocRelazione_DocRelazioneControlloInterno = Me.Relations("DocRelazione_DocRelazioneControlloInterno")
        Me.relationDocRelazione_DocRelazioneDipendente = Me.Relations("DocRelazione_DocRelazioneDipendente")
        Me.relationDocRelazione_DocRelazioneDipendenteFormazione = Me.Relations("DocRelazione_DocRelazioneDipendenteFormazione")
        Me.relationDocRelazione_DocRelazioneDisposizione = Me.Relations("DocRelazione_DocRelazioneDisposizione")
        Me.relationDocRelazione_DocRelazioneEventoParticolare = Me.Relations("DocRelazione_DocRelazioneEventoParticolare")
        Me.relationDocRelazione_DocRelazioneMisuraSicurezza = Me.Relations("DocRelazione_DocRelazioneMisuraSicurezza")
        Me.relationDocRelazione_DocRelazioneOnuPerClasse = Me.Relations("DocRelazione_DocRelazioneOnuPerClasse")
        Me.relationDocRelazione_DocRelazioneOnuPerTipoContenitore = Me.Relations("DocRelazione_DocRelazioneOnuPerTipoContenitore")
        Me.relationDocRelazione_DocRelazioneRaccomandazione = Me.Relations("DocRelazione_DocRelazioneRaccomandazione")
        Me.relationDoc_DocRelazione = Me.Relations("Doc_DocRelazione")
        Me.relationDocRelazione_DocRelazioneDipendenteView = Me.Relations("DocRelazione_DocRelazioneDipendenteView")
        Me.relationDoc_DocRelazioneIncidente = Me.Relations("Doc_DocRelazioneIncidente")
        Me.relationDocRelazione_DocRelazioneIncidenteRiga = Me.Relations("DocRelazione_DocRelazioneIncidenteRiga")
        Me.relationDoc_DocScheda = Me.Relations("Doc_DocScheda")
        Me.relationAzienda_Doc = Me.Relations("Azienda_Doc")
        Me.relationfraBLOB_Azienda = Me.Relations("fraBLOB_Azienda")
        Me.relationDoc_DocRicerca = Me.Relations("Doc_DocRicerca")
        Me.relationDoc_DocEsenzione = Me.Relations("Doc_DocEsenzione")
        Me.relationDocRelazione_DocRelazioneVeicolo = Me.Relations("DocRelazione_DocRelazioneVeicolo")
        Me.relationDoc_DocRevisione = Me.Relations("Doc_DocRevisione")
        Me.relationfraBLOB_relItemFraBLOB = Me.Relations("fraBLOB_relItemFraBLOB")
        Me.relationDoc_DocProcedura = Me.Relations("Doc_DocProcedura")
        Me.relationConsulente_Doc = Me.Relations("Consulente_Doc")
        Me.relationDoc_DocumentEntity = Me.Relations("Doc_DocumentEntity")
    End Sub
    
End Class
