Option Strict Off
Option Explicit On

Partial Public Class adrmanDataSet
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "adrmanDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/adrmanDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableDocRelazione = New DocRelazioneDataTable()
        MyBase.Tables.Add(Me.tableDocRelazione)
        Me.tableDocRelazioneControlloInterno = New DocRelazioneControlloInternoDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneControlloInterno)
        Me.tableDocRelazioneDipendente = New DocRelazioneDipendenteDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneDipendente)
        Me.tableDocRelazioneDipendenteFormazione = New DocRelazioneDipendenteFormazioneDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneDipendenteFormazione)
        Me.tableDocRelazioneDisposizione = New DocRelazioneDisposizioneDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneDisposizione)
        Me.tableDocRelazioneEventoParticolare = New DocRelazioneEventoParticolareDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneEventoParticolare)
        Me.tableDocRelazioneMisuraSicurezza = New DocRelazioneMisuraSicurezzaDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneMisuraSicurezza)
        Me.tableDocRelazioneOnuPerClasse = New DocRelazioneOnuPerClasseDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneOnuPerClasse)
        Me.tableDocRelazioneOnuPerTipoContenitore = New DocRelazioneOnuPerTipoContenitoreDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneOnuPerTipoContenitore)
        Me.tableDocRelazioneRaccomandazione = New DocRelazioneRaccomandazioneDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneRaccomandazione)
        Me.tableDoc = New DocDataTable()
        MyBase.Tables.Add(Me.tableDoc)
        Me.tableDocRelazioneDipendenteView = New DocRelazioneDipendenteViewDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneDipendenteView)
        Me.tableDocRelazioneIncidente = New DocRelazioneIncidenteDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneIncidente)
        Me.tableDocRelazioneIncidenteRiga = New DocRelazioneIncidenteRigaDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneIncidenteRiga)
        Me.tableTipoContenitore = New TipoContenitoreDataTable()
        MyBase.Tables.Add(Me.tableTipoContenitore)
        Me.tableTipoContenitoreDifetto = New TipoContenitoreDifettoDataTable()
        MyBase.Tables.Add(Me.tableTipoContenitoreDifetto)
        Me.tableadrLocaleReport = New adrLocaleReportDataTable()
        MyBase.Tables.Add(Me.tableadrLocaleReport)
        Me.tableadrLocaleReport2009 = New adrLocaleReport2009DataTable()
        MyBase.Tables.Add(Me.tableadrLocaleReport2009)
        Me.tableDocScheda = New DocSchedaDataTable()
        MyBase.Tables.Add(Me.tableDocScheda)
        Me.tableAzienda = New AziendaDataTable()
        MyBase.Tables.Add(Me.tableAzienda)
        Me.tablefraBLOB = New fraBLOBDataTable()
        MyBase.Tables.Add(Me.tablefraBLOB)
        Me.tableDocRicerca = New DocRicercaDataTable()
        MyBase.Tables.Add(Me.tableDocRicerca)
        Me.tableDocEsenzione = New DocEsenzioneDataTable()
        MyBase.Tables.Add(Me.tableDocEsenzione)
        Me.tableDocRelazioneVeicolo = New DocRelazioneVeicoloDataTable()
        MyBase.Tables.Add(Me.tableDocRelazioneVeicolo)
        Me.tableDocRevisione = New DocRevisioneDataTable()
        MyBase.Tables.Add(Me.tableDocRevisione)
        Me.tablerelItemFraBLOB = New relItemFraBLOBDataTable()
        MyBase.Tables.Add(Me.tablerelItemFraBLOB)
        Me.tableDocProcedura = New DocProceduraDataTable()
        MyBase.Tables.Add(Me.tableDocProcedura)
        Me.tableConsulente = New ConsulenteDataTable()
        MyBase.Tables.Add(Me.tableConsulente)
        Me.tableDocumentEntity = New DocumentEntityDataTable()
        MyBase.Tables.Add(Me.tableDocumentEntity)
        Me.relationDocRelazione_DocRelazioneControlloInterno = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneControlloInterno", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneControlloInterno.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneControlloInterno)
        Me.relationDocRelazione_DocRelazioneDipendente = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneDipendente", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneDipendente.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneDipendente)
        Me.relationDocRelazione_DocRelazioneDipendenteFormazione = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneDipendenteFormazione", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneDipendenteFormazione.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneDipendenteFormazione)
        Me.relationDocRelazione_DocRelazioneDisposizione = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneDisposizione", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneDisposizione.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneDisposizione)
        Me.relationDocRelazione_DocRelazioneEventoParticolare = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneEventoParticolare", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneEventoParticolare.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneEventoParticolare)
        Me.relationDocRelazione_DocRelazioneMisuraSicurezza = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneMisuraSicurezza", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneMisuraSicurezza.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneMisuraSicurezza)
        Me.relationDocRelazione_DocRelazioneOnuPerClasse = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneOnuPerClasse", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneOnuPerClasse.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneOnuPerClasse)
        Me.relationDocRelazione_DocRelazioneOnuPerTipoContenitore = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneOnuPerTipoContenitore", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneOnuPerTipoContenitore.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneOnuPerTipoContenitore)
        Me.relationDocRelazione_DocRelazioneRaccomandazione = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneRaccomandazione", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneRaccomandazione.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneRaccomandazione)
        Me.relationDoc_DocRelazione = New Global.System.Data.DataRelation("Doc_DocRelazione", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocRelazione)
        Me.relationDocRelazione_DocRelazioneDipendenteView = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneDipendenteView", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneDipendenteView.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneDipendenteView)
        Me.relationDoc_DocRelazioneIncidente = New Global.System.Data.DataRelation("Doc_DocRelazioneIncidente", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneIncidente.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocRelazioneIncidente)
        Me.relationDocRelazione_DocRelazioneIncidenteRiga = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneIncidenteRiga", New Global.System.Data.DataColumn() {Me.tableDocRelazioneIncidente.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneIncidenteRiga.GUIDP_DocRelazioneIncidenteColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneIncidenteRiga)
        Me.relationDoc_DocScheda = New Global.System.Data.DataRelation("Doc_DocScheda", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocScheda.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocScheda)
        Me.relationAzienda_Doc = New Global.System.Data.DataRelation("Azienda_Doc", New Global.System.Data.DataColumn() {Me.tableAzienda.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDoc.GUIDP_AziendaColumn}, false)
        Me.Relations.Add(Me.relationAzienda_Doc)
        Me.relationfraBLOB_Azienda = New Global.System.Data.DataRelation("fraBLOB_Azienda", New Global.System.Data.DataColumn() {Me.tablefraBLOB.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableAzienda.GUID_LogoColumn}, false)
        Me.Relations.Add(Me.relationfraBLOB_Azienda)
        Me.relationDoc_DocRicerca = New Global.System.Data.DataRelation("Doc_DocRicerca", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRicerca.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocRicerca)
        Me.relationDoc_DocEsenzione = New Global.System.Data.DataRelation("Doc_DocEsenzione", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocEsenzione.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocEsenzione)
        Me.relationDocRelazione_DocRelazioneVeicolo = New Global.System.Data.DataRelation("DocRelazione_DocRelazioneVeicolo", New Global.System.Data.DataColumn() {Me.tableDocRelazione.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRelazioneVeicolo.GUIDP_DocRelazioneColumn}, false)
        Me.Relations.Add(Me.relationDocRelazione_DocRelazioneVeicolo)
        Me.relationDoc_DocRevisione = New Global.System.Data.DataRelation("Doc_DocRevisione", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocRevisione.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocRevisione)
        Me.relationfraBLOB_relItemFraBLOB = New Global.System.Data.DataRelation("fraBLOB_relItemFraBLOB", New Global.System.Data.DataColumn() {Me.tablefraBLOB.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tablerelItemFraBLOB.GUIDP_fraBLOBColumn}, false)
        Me.Relations.Add(Me.relationfraBLOB_relItemFraBLOB)
        Me.relationDoc_DocProcedura = New Global.System.Data.DataRelation("Doc_DocProcedura", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocProcedura.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocProcedura)
        Me.relationConsulente_Doc = New Global.System.Data.DataRelation("Consulente_Doc", New Global.System.Data.DataColumn() {Me.tableConsulente.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDoc.GUIDP_ConsulenteColumn}, false)
        Me.Relations.Add(Me.relationConsulente_Doc)
        Me.relationDoc_DocumentEntity = New Global.System.Data.DataRelation("Doc_DocumentEntity", New Global.System.Data.DataColumn() {Me.tableDoc.GUIDColumn}, New Global.System.Data.DataColumn() {Me.tableDocumentEntity.GUIDP_DocColumn}, false)
        Me.Relations.Add(Me.relationDoc_DocumentEntity)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneControlloInterno() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneDipendente() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneDipendenteFormazione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneDisposizione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneEventoParticolare() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneMisuraSicurezza() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneOnuPerClasse() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneOnuPerTipoContenitore() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneRaccomandazione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDoc() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneDipendenteView() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneIncidente() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneIncidenteRiga() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeTipoContenitore() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeTipoContenitoreDifetto() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeadrLocaleReport() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeadrLocaleReport2009() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocScheda() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeAzienda() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializefraBLOB() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRicerca() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocEsenzione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRelazioneVeicolo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocRevisione() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializerelItemFraBLOB() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocProcedura() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeConsulente() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
    Private Function ShouldSerializeDocumentEntity() As Boolean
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
        Dim ds As adrmanDataSet = New adrmanDataSet()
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DocRelazioneDataTable
        Inherits Global.System.Data.TypedTableBase(Of DocRelazioneRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Doc As Global.System.Data.DataColumn
        
        Private columnA_NomeImpresa As Global.System.Data.DataColumn
        
        Private columnA_Indirizzo As Global.System.Data.DataColumn
        
        Private columnA_CapoImpresa As Global.System.Data.DataColumn
        
        Private columnA_MCMT As Global.System.Data.DataColumn
        
        Private columnA_FlagSecurity As Global.System.Data.DataColumn
        
        Private columnB_Nominativo As Global.System.Data.DataColumn
        
        Private columnB_Indirizzo As Global.System.Data.DataColumn
        
        Private columnB_FlagInterno As Global.System.Data.DataColumn
        
        Private columnB_CFP As Global.System.Data.DataColumn
        
        Private columnB_CFPRilasciato As Global.System.Data.DataColumn
        
        Private columnB_dtInizio As Global.System.Data.DataColumn
        
        Private columnB_dtScadenza As Global.System.Data.DataColumn
        
        Private columnB_dtInizioMandato As Global.System.Data.DataColumn
        
        Private columnC_dtInizio As Global.System.Data.DataColumn
        
        Private columnC_dtFine As Global.System.Data.DataColumn
        
        Private columnC_dtScadenza As Global.System.Data.DataColumn
        
        Private columnC_dtConsegnaDirezione As Global.System.Data.DataColumn
        
        Private columnC_dtRicevuta As Global.System.Data.DataColumn
        
        Private columnC_ConoscenzaDirezione As Global.System.Data.DataColumn
        
        Private columnflagConsegnaImpresa As Global.System.Data.DataColumn
        
        Private columnflagConsegnaAutorita As Global.System.Data.DataColumn
        
        Private columnMezzoConsegna As Global.System.Data.DataColumn
        
        Private columnNoteConsegna As Global.System.Data.DataColumn
        
        Private columnLocalizzazione As Global.System.Data.DataColumn
        
        Private columnDocRelazioneControlloInternoCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneDipendenteCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneDipendenteFormazioneCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneDisposizioneCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneEventoParticolareCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneMisuraSicurezzaCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneOnuPerClasseCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneOnuPerTipoContenitoreCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneRaccomandazioneCount As Global.System.Data.DataColumn
        
        Private columnDocRelazioneVeicoloCount As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DocRelazione"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property GUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property GUIDP_DocColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_Doc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property A_NomeImpresaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnA_NomeImpresa
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property A_IndirizzoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnA_Indirizzo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property A_CapoImpresaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnA_CapoImpresa
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property A_MCMTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnA_MCMT
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneRowChanging As DocRelazioneRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneRowChanged As DocRelazioneRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneRowDeleting As DocRelazioneRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneRowDeleted As DocRelazioneRowChangeEventHandler
        
    End Class
    
End Class
