Option Strict Off
Option Explicit On

Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property CALVIVAN() As CALVIVANDataTable
        Get
            Return Me.tableCALVIVAN
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property viewONUClasse() As viewONUClasseDataTable
        Get
            Return Me.tableviewONUClasse
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrVersione() As adrVersioneDataTable
        Get
            Return Me.tableadrVersione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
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
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As adrdataDataSet = CType(MyBase.Clone,adrdataDataSet)
        cln.InitVars
        cln.InitExpressions
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("adrCisterneADRCodice")) Is Nothing) Then
                MyBase.Tables.Add(New adrCisterneADRCodiceDataTable(ds.Tables("adrCisterneADRCodice")))
            End If
            If (Not (ds.Tables("adrCisterneADRDisposizioniSpeciali")) Is Nothing) Then
                MyBase.Tables.Add(New adrCisterneADRDisposizioniSpecialiDataTable(ds.Tables("adrCisterneADRDisposizioniSpeciali")))
            End If
            If (Not (ds.Tables("adrCisterneDisposizioniSpeciali")) Is Nothing) Then
                MyBase.Tables.Add(New adrCisterneDisposizioniSpecialiDataTable(ds.Tables("adrCisterneDisposizioniSpeciali")))
            End If
            If (Not (ds.Tables("adrCisterneIstruzioni")) Is Nothing) Then
                MyBase.Tables.Add(New adrCisterneIstruzioniDataTable(ds.Tables("adrCisterneIstruzioni")))
            End If
            If (Not (ds.Tables("adrClasse")) Is Nothing) Then
                MyBase.Tables.Add(New adrClasseDataTable(ds.Tables("adrClasse")))
            End If
            If (Not (ds.Tables("adrCodiceClassificazione")) Is Nothing) Then
                MyBase.Tables.Add(New adrCodiceClassificazioneDataTable(ds.Tables("adrCodiceClassificazione")))
            End If
            If (Not (ds.Tables("adrCodiceRestrizioneGalleria")) Is Nothing) Then
                MyBase.Tables.Add(New adrCodiceRestrizioneGalleriaDataTable(ds.Tables("adrCodiceRestrizioneGalleria")))
            End If
            If (Not (ds.Tables("adrDisposizioniSpeciali")) Is Nothing) Then
                MyBase.Tables.Add(New adrDisposizioniSpecialiDataTable(ds.Tables("adrDisposizioniSpeciali")))
            End If
            If (Not (ds.Tables("adrDisposizioniSpecialiCaricoScarico")) Is Nothing) Then
                MyBase.Tables.Add(New adrDisposizioniSpecialiCaricoScaricoDataTable(ds.Tables("adrDisposizioniSpecialiCaricoScarico")))
            End If
            If (Not (ds.Tables("adrDisposizioniSpecialiColli")) Is Nothing) Then
                MyBase.Tables.Add(New adrDisposizioniSpecialiColliDataTable(ds.Tables("adrDisposizioniSpecialiColli")))
            End If
            If (Not (ds.Tables("adrDisposizioniSpecialiEsercizio")) Is Nothing) Then
                MyBase.Tables.Add(New adrDisposizioniSpecialiEsercizioDataTable(ds.Tables("adrDisposizioniSpecialiEsercizio")))
            End If
            If (Not (ds.Tables("adrDisposizioniSpecialiRinfusa")) Is Nothing) Then
                MyBase.Tables.Add(New adrDisposizioniSpecialiRinfusaDataTable(ds.Tables("adrDisposizioniSpecialiRinfusa")))
            End If
            If (Not (ds.Tables("adrImballaggioDisposizioniInComune")) Is Nothing) Then
                MyBase.Tables.Add(New adrImballaggioDisposizioniInComuneDataTable(ds.Tables("adrImballaggioDisposizioniInComune")))
            End If
            If (Not (ds.Tables("adrImballaggioDisposizioniSpeciali")) Is Nothing) Then
                MyBase.Tables.Add(New adrImballaggioDisposizioniSpecialiDataTable(ds.Tables("adrImballaggioDisposizioniSpeciali")))
            End If
            If (Not (ds.Tables("adrImballaggioIstruzioni")) Is Nothing) Then
                MyBase.Tables.Add(New adrImballaggioIstruzioniDataTable(ds.Tables("adrImballaggioIstruzioni")))
            End If
            If (Not (ds.Tables("adrKemler")) Is Nothing) Then
                MyBase.Tables.Add(New adrKemlerDataTable(ds.Tables("adrKemler")))
            End If
            If (Not (ds.Tables("adrQTAEsenti")) Is Nothing) Then
                MyBase.Tables.Add(New adrQTAEsentiDataTable(ds.Tables("adrQTAEsenti")))
            End If
            If (Not (ds.Tables("adrQTALimitate")) Is Nothing) Then
                MyBase.Tables.Add(New adrQTALimitateDataTable(ds.Tables("adrQTALimitate")))
            End If
            If (Not (ds.Tables("adrVeicoliTrasportoInCisterna")) Is Nothing) Then
                MyBase.Tables.Add(New adrVeicoliTrasportoInCisternaDataTable(ds.Tables("adrVeicoliTrasportoInCisterna")))
            End If
            If (Not (ds.Tables("Etichetta")) Is Nothing) Then
                MyBase.Tables.Add(New EtichettaDataTable(ds.Tables("Etichetta")))
            End If
            If (Not (ds.Tables("ONU")) Is Nothing) Then
                MyBase.Tables.Add(New ONUDataTable(ds.Tables("ONU")))
            End If
            If (Not (ds.Tables("ONUfts")) Is Nothing) Then
                MyBase.Tables.Add(New ONUftsDataTable(ds.Tables("ONUfts")))
            End If
            If (Not (ds.Tables("ONUfts_content")) Is Nothing) Then
                MyBase.Tables.Add(New ONUfts_contentDataTable(ds.Tables("ONUfts_content")))
            End If
            If (Not (ds.Tables("ONUfts_docsize")) Is Nothing) Then
                MyBase.Tables.Add(New ONUfts_docsizeDataTable(ds.Tables("ONUfts_docsize")))
            End If
            If (Not (ds.Tables("ONUfts_segdir")) Is Nothing) Then
                MyBase.Tables.Add(New ONUfts_segdirDataTable(ds.Tables("ONUfts_segdir")))
            End If
            If (Not (ds.Tables("ONUfts_segments")) Is Nothing) Then
                MyBase.Tables.Add(New ONUfts_segmentsDataTable(ds.Tables("ONUfts_segments")))
            End If
            If (Not (ds.Tables("ONUfts_stat")) Is Nothing) Then
                MyBase.Tables.Add(New ONUfts_statDataTable(ds.Tables("ONUfts_stat")))
            End If
            If (Not (ds.Tables("Safety")) Is Nothing) Then
                MyBase.Tables.Add(New SafetyDataTable(ds.Tables("Safety")))
            End If
            If (Not (ds.Tables("Security")) Is Nothing) Then
                MyBase.Tables.Add(New SecurityDataTable(ds.Tables("Security")))
            End If
            If (Not (ds.Tables("adrCERONU")) Is Nothing) Then
                MyBase.Tables.Add(New adrCERONUDataTable(ds.Tables("adrCERONU")))
            End If
            If (Not (ds.Tables("adrCompatibilita")) Is Nothing) Then
                MyBase.Tables.Add(New adrCompatibilitaDataTable(ds.Tables("adrCompatibilita")))
            End If
            If (Not (ds.Tables("adrPericolo")) Is Nothing) Then
                MyBase.Tables.Add(New adrPericoloDataTable(ds.Tables("adrPericolo")))
            End If
            If (Not (ds.Tables("CALVIVAN")) Is Nothing) Then
                MyBase.Tables.Add(New CALVIVANDataTable(ds.Tables("CALVIVAN")))
            End If
            If (Not (ds.Tables("viewONUClasse")) Is Nothing) Then
                MyBase.Tables.Add(New viewONUClasseDataTable(ds.Tables("viewONUClasse")))
            End If
            If (Not (ds.Tables("adrVersione")) Is Nothing) Then
                MyBase.Tables.Add(New adrVersioneDataTable(ds.Tables("adrVersione")))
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
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableadrCisterneADRCodice = CType(MyBase.Tables("adrCisterneADRCodice"),adrCisterneADRCodiceDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCisterneADRCodice) Is Nothing) Then
                Me.tableadrCisterneADRCodice.InitVars
            End If
        End If
        Me.tableadrCisterneADRDisposizioniSpeciali = CType(MyBase.Tables("adrCisterneADRDisposizioniSpeciali"),adrCisterneADRDisposizioniSpecialiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCisterneADRDisposizioniSpeciali) Is Nothing) Then
                Me.tableadrCisterneADRDisposizioniSpeciali.InitVars
            End If
        End If
        Me.tableadrCisterneDisposizioniSpeciali = CType(MyBase.Tables("adrCisterneDisposizioniSpeciali"),adrCisterneDisposizioniSpecialiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCisterneDisposizioniSpeciali) Is Nothing) Then
                Me.tableadrCisterneDisposizioniSpeciali.InitVars
            End If
        End If
        Me.tableadrCisterneIstruzioni = CType(MyBase.Tables("adrCisterneIstruzioni"),adrCisterneIstruzioniDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCisterneIstruzioni) Is Nothing) Then
                Me.tableadrCisterneIstruzioni.InitVars
            End If
        End If
        Me.tableadrClasse = CType(MyBase.Tables("adrClasse"),adrClasseDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrClasse) Is Nothing) Then
                Me.tableadrClasse.InitVars
            End If
        End If
        Me.tableadrCodiceClassificazione = CType(MyBase.Tables("adrCodiceClassificazione"),adrCodiceClassificazioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCodiceClassificazione) Is Nothing) Then
                Me.tableadrCodiceClassificazione.InitVars
            End If
        End If
        Me.tableadrCodiceRestrizioneGalleria = CType(MyBase.Tables("adrCodiceRestrizioneGalleria"),adrCodiceRestrizioneGalleriaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCodiceRestrizioneGalleria) Is Nothing) Then
                Me.tableadrCodiceRestrizioneGalleria.InitVars
            End If
        End If
        Me.tableadrDisposizioniSpeciali = CType(MyBase.Tables("adrDisposizioniSpeciali"),adrDisposizioniSpecialiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrDisposizioniSpeciali) Is Nothing) Then
                Me.tableadrDisposizioniSpeciali.InitVars
            End If
        End If
        Me.tableadrDisposizioniSpecialiCaricoScarico = CType(MyBase.Tables("adrDisposizioniSpecialiCaricoScarico"),adrDisposizioniSpecialiCaricoScaricoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrDisposizioniSpecialiCaricoScarico) Is Nothing) Then
                Me.tableadrDisposizioniSpecialiCaricoScarico.InitVars
            End If
        End If
        Me.tableadrDisposizioniSpecialiColli = CType(MyBase.Tables("adrDisposizioniSpecialiColli"),adrDisposizioniSpecialiColliDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrDisposizioniSpecialiColli) Is Nothing) Then
                Me.tableadrDisposizioniSpecialiColli.InitVars
            End If
        End If
        Me.tableadrDisposizioniSpecialiEsercizio = CType(MyBase.Tables("adrDisposizioniSpecialiEsercizio"),adrDisposizioniSpecialiEsercizioDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrDisposizioniSpecialiEsercizio) Is Nothing) Then
                Me.tableadrDisposizioniSpecialiEsercizio.InitVars
            End If
        End If
        Me.tableadrDisposizioniSpecialiRinfusa = CType(MyBase.Tables("adrDisposizioniSpecialiRinfusa"),adrDisposizioniSpecialiRinfusaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrDisposizioniSpecialiRinfusa) Is Nothing) Then
                Me.tableadrDisposizioniSpecialiRinfusa.InitVars
            End If
        End If
        Me.tableadrImballaggioDisposizioniInComune = CType(MyBase.Tables("adrImballaggioDisposizioniInComune"),adrImballaggioDisposizioniInComuneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrImballaggioDisposizioniInComune) Is Nothing) Then
                Me.tableadrImballaggioDisposizioniInComune.InitVars
            End If
        End If
        Me.tableadrImballaggioDisposizioniSpeciali = CType(MyBase.Tables("adrImballaggioDisposizioniSpeciali"),adrImballaggioDisposizioniSpecialiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrImballaggioDisposizioniSpeciali) Is Nothing) Then
                Me.tableadrImballaggioDisposizioniSpeciali.InitVars
            End If
        End If
        Me.tableadrImballaggioIstruzioni = CType(MyBase.Tables("adrImballaggioIstruzioni"),adrImballaggioIstruzioniDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrImballaggioIstruzioni) Is Nothing) Then
                Me.tableadrImballaggioIstruzioni.InitVars
            End If
        End If
        Me.tableadrKemler = CType(MyBase.Tables("adrKemler"),adrKemlerDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrKemler) Is Nothing) Then
                Me.tableadrKemler.InitVars
            End If
        End If
        Me.tableadrQTAEsenti = CType(MyBase.Tables("adrQTAEsenti"),adrQTAEsentiDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrQTAEsenti) Is Nothing) Then
                Me.tableadrQTAEsenti.InitVars
            End If
        End If
        Me.tableadrQTALimitate = CType(MyBase.Tables("adrQTALimitate"),adrQTALimitateDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrQTALimitate) Is Nothing) Then
                Me.tableadrQTALimitate.InitVars
            End If
        End If
        Me.tableadrVeicoliTrasportoInCisterna = CType(MyBase.Tables("adrVeicoliTrasportoInCisterna"),adrVeicoliTrasportoInCisternaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrVeicoliTrasportoInCisterna) Is Nothing) Then
                Me.tableadrVeicoliTrasportoInCisterna.InitVars
            End If
        End If
        Me.tableEtichetta = CType(MyBase.Tables("Etichetta"),EtichettaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableEtichetta) Is Nothing) Then
                Me.tableEtichetta.InitVars
            End If
        End If
        Me.tableONU = CType(MyBase.Tables("ONU"),ONUDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONU) Is Nothing) Then
                Me.tableONU.InitVars
            End If
        End If
        Me.tableONUfts = CType(MyBase.Tables("ONUfts"),ONUftsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONUfts) Is Nothing) Then
                Me.tableONUfts.InitVars
            End If
        End If
        Me.tableONUfts_content = CType(MyBase.Tables("ONUfts_content"),ONUfts_contentDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONUfts_content) Is Nothing) Then
                Me.tableONUfts_content.InitVars
            End If
        End If
        Me.tableONUfts_docsize = CType(MyBase.Tables("ONUfts_docsize"),ONUfts_docsizeDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONUfts_docsize) Is Nothing) Then
                Me.tableONUfts_docsize.InitVars
            End If
        End If
        Me.tableONUfts_segdir = CType(MyBase.Tables("ONUfts_segdir"),ONUfts_segdirDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONUfts_segdir) Is Nothing) Then
                Me.tableONUfts_segdir.InitVars
            End If
        End If
        Me.tableONUfts_segments = CType(MyBase.Tables("ONUfts_segments"),ONUfts_segmentsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONUfts_segments) Is Nothing) Then
                Me.tableONUfts_segments.InitVars
            End If
        End If
        Me.tableONUfts_stat = CType(MyBase.Tables("ONUfts_stat"),ONUfts_statDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONUfts_stat) Is Nothing) Then
                Me.tableONUfts_stat.InitVars
            End If
        End If
        Me.tableSafety = CType(MyBase.Tables("Safety"),SafetyDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSafety) Is Nothing) Then
                Me.tableSafety.InitVars
            End If
        End If
        Me.tableSecurity = CType(MyBase.Tables("Security"),SecurityDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSecurity) Is Nothing) Then
                Me.tableSecurity.InitVars
            End If
        End If
        Me.tableadrCERONU = CType(MyBase.Tables("adrCERONU"),adrCERONUDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCERONU) Is Nothing) Then
                Me.tableadrCERONU.InitVars
            End If
        End If
        Me.tableadrCompatibilita = CType(MyBase.Tables("adrCompatibilita"),adrCompatibilitaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCompatibilita) Is Nothing) Then
                Me.tableadrCompatibilita.InitVars
            End If
        End If
        Me.tableadrPericolo = CType(MyBase.Tables("adrPericolo"),adrPericoloDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrPericolo) Is Nothing) Then
                Me.tableadrPericolo.InitVars
            End If
        End If
        Me.tableCALVIVAN = CType(MyBase.Tables("CALVIVAN"),CALVIVANDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCALVIVAN) Is Nothing) Then
                Me.tableCALVIVAN.InitVars
            End If
        End If
        Me.tableviewONUClasse = CType(MyBase.Tables("viewONUClasse"),viewONUClasseDataTable)
        If (initTable = true) Then
            If (Not (Me.tableviewONUClasse) Is Nothing) Then
                Me.tableviewONUClasse.InitVars
            End If
        End If
        Me.tableadrVersione = CType(MyBase.Tables("adrVersione"),adrVersioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrVersione) Is Nothing) Then
                Me.tableadrVersione.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "adrdataDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/adrdataDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableadrCisterneADRCodice = New adrCisterneADRCodiceDataTable()
        MyBase.Tables.Add(Me.tableadrCisterneADRCodice)
        Me.tableadrCisterneADRDisposizioniSpeciali = New adrCisterneADRDisposizioniSpecialiDataTable()
        MyBase.Tables.Add(Me.tableadrCisterneADRDisposizioniSpeciali)
        Me.tableadrCisterneDisposizioniSpeciali = New adrCisterneDisposizioniSpecialiDataTable()
        MyBase.Tables.Add(Me.tableadrCisterneDisposizioniSpeciali)
        Me.tableadrCisterneIstruzioni = New adrCisterneIstruzioniDataTable()
        MyBase.Tables.Add(Me.tableadrCisterneIstruzioni)
        Me.tableadrClasse = New adrClasseDataTable()
        MyBase.Tables.Add(Me.tableadrClasse)
        Me.tableadrCodiceClassificazione = New adrCodiceClassificazioneDataTable()
        MyBase.Tables.Add(Me.tableadrCodiceClassificazione)
        Me.tableadrCodiceRestrizioneGalleria = New adrCodiceRestrizioneGalleriaDataTable()
        MyBase.Tables.Add(Me.tableadrCodiceRestrizioneGalleria)
        Me.tableadrDisposizioniSpeciali = New adrDisposizioniSpecialiDataTable()
        MyBase.Tables.Add(Me.tableadrDisposizioniSpeciali)
        Me.tableadrDisposizioniSpecialiCaricoScarico = New adrDisposizioniSpecialiCaricoScaricoDataTable()
        MyBase.Tables.Add(Me.tableadrDisposizioniSpecialiCaricoScarico)
        Me.tableadrDisposizioniSpecialiColli = New adrDisposizioniSpecialiColliDataTable()
        MyBase.Tables.Add(Me.tableadrDisposizioniSpecialiColli)
        Me.tableadrDisposizioniSpecialiEsercizio = New adrDisposizioniSpecialiEsercizioDataTable()
        MyBase.Tables.Add(Me.tableadrDisposizioniSpecialiEsercizio)
        Me.tableadrDisposizioniSpecialiRinfusa = New adrDisposizioniSpecialiRinfusaDataTable()
        MyBase.Tables.Add(Me.tableadrDisposizioniSpecialiRinfusa)
        Me.tableadrImballaggioDisposizioniInComune = New adrImballaggioDisposizioniInComuneDataTable()
        MyBase.Tables.Add(Me.tableadrImballaggioDisposizioniInComune)
        Me.tableadrImballaggioDisposizioniSpeciali = New adrImballaggioDisposizioniSpecialiDataTable()
        MyBase.Tables.Add(Me.tableadrImballaggioDisposizioniSpeciali)
        Me.tableadrImballaggioIstruzioni = New adrImballaggioIstruzioniDataTable()
        MyBase.Tables.Add(Me.tableadrImballaggioIstruzioni)
        Me.tableadrKemler = New adrKemlerDataTable()
        MyBase.Tables.Add(Me.tableadrKemler)
        Me.tableadrQTAEsenti = New adrQTAEsentiDataTable()
        MyBase.Tables.Add(Me.tableadrQTAEsenti)
        Me.tableadrQTALimitate = New adrQTALimitateDataTable()
        MyBase.Tables.Add(Me.tableadrQTALimitate)
        Me.tableadrVeicoliTrasportoInCisterna = New adrVeicoliTrasportoInCisternaDataTable()
        MyBase.Tables.Add(Me.tableadrVeicoliTrasportoInCisterna)
        Me.tableEtichetta = New EtichettaDataTable()
        MyBase.Tables.Add(Me.tableEtichetta)
        Me.tableONU = New ONUDataTable()
        MyBase.Tables.Add(Me.tableONU)
        Me.tableONUfts = New ONUftsDataTable()
        MyBase.Tables.Add(Me.tableONUfts)
        Me.tableONUfts_content = New ONUfts_contentDataTable()
        MyBase.Tables.Add(Me.tableONUfts_content)
        Me.tableONUfts_docsize = New ONUfts_docsizeDataTable()
        MyBase.Tables.Add(Me.tableONUfts_docsize)
        Me.tableONUfts_segdir = New ONUfts_segdirDataTable()
        MyBase.Tables.Add(Me.tableONUfts_segdir)
        Me.tableONUfts_segments = New ONUfts_segmentsDataTable()
        MyBase.Tables.Add(Me.tableONUfts_segments)
        Me.tableONUfts_stat = New ONUfts_statDataTable()
        MyBase.Tables.Add(Me.tableONUfts_stat)
        Me.tableSafety = New SafetyDataTable()
        MyBase.Tables.Add(Me.tableSafety)
        Me.tableSecurity = New SecurityDataTable()
        MyBase.Tables.Add(Me.tableSecurity)
        Me.tableadrCERONU = New adrCERONUDataTable()
        MyBase.Tables.Add(Me.tableadrCERONU)
        Me.tableadrCompatibilita = New adrCompatibilitaDataTable()
        MyBase.Tables.Add(Me.tableadrCompatibilita)
        Me.tableadrPericolo = New adrPericoloDataTable(false)
        MyBase.Tables.Add(Me.tableadrPericolo)
        Me.tableCALVIVAN = New CALVIVANDataTable()
        MyBase.Tables.Add(Me.tableCALVIVAN)
        Me.tableviewONUClasse = New viewONUClasseDataTable()
        MyBase.Tables.Add(Me.tableviewONUClasse)
        Me.tableadrVersione = New adrVersioneDataTable()
        MyBase.Tables.Add(Me.tableadrVersione)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeadrCisterneADRCodice() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeadrCisterneADRDisposizioniSpeciali() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeadrCisterneDisposizioniSpeciali() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeadrCisterneIstruzioni() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeadrClasse() As Boolean
        Return false
    End Function
    
End Class
