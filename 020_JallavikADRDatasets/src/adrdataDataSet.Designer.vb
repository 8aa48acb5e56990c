Option Strict Off
Option Explicit On

<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategory("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("adrdataDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableadrCisterneADRCodice As adrCisterneADRCodiceDataTable
    
    Private tableadrCisterneADRDisposizioniSpeciali As adrCisterneADRDisposizioniSpecialiDataTable
    
    Private tableadrCisterneDisposizioniSpeciali As adrCisterneDisposizioniSpecialiDataTable
    
    Private tableadrCisterneIstruzioni As adrCisterneIstruzioniDataTable
    
    Private tableadrClasse As adrClasseDataTable
    
    Private tableadrCodiceClassificazione As adrCodiceClassificazioneDataTable
    
    Private tableadrCodiceRestrizioneGalleria As adrCodiceRestrizioneGalleriaDataTable
    
    Private tableadrDisposizioniSpeciali As adrDisposizioniSpecialiDataTable
    
    Private tableadrDisposizioniSpecialiCaricoScarico As adrDisposizioniSpecialiCaricoScaricoDataTable
    
    Private tableadrDisposizioniSpecialiColli As adrDisposizioniSpecialiColliDataTable
    
    Private tableadrDisposizioniSpecialiEsercizio As adrDisposizioniSpecialiEsercizioDataTable
    
    Private tableadrDisposizioniSpecialiRinfusa As adrDisposizioniSpecialiRinfusaDataTable
    
    Private tableadrImballaggioDisposizioniInComune As adrImballaggioDisposizioniInComuneDataTable
    
    Private tableadrImballaggioDisposizioniSpeciali As adrImballaggioDisposizioniSpecialiDataTable
    
    Private tableadrImballaggioIstruzioni As adrImballaggioIstruzioniDataTable
    
    Private tableadrKemler As adrKemlerDataTable
    
    Private tableadrQTAEsenti As adrQTAEsentiDataTable
    
    Private tableadrQTALimitate As adrQTALimitateDataTable
    
    Private tableadrVeicoliTrasportoInCisterna As adrVeicoliTrasportoInCisternaDataTable
    
    Private tableEtichetta As EtichettaDataTable
    
    Private tableONU As ONUDataTable
    
    Private tableONUfts As ONUftsDataTable
    
    Private tableONUfts_content As ONUfts_contentDataTable
    
    Private tableONUfts_docsize As ONUfts_docsizeDataTable
    
    Private tableONUfts_segdir As ONUfts_segdirDataTable
    
    Private tableONUfts_segments As ONUfts_segmentsDataTable
    
    Private tableONUfts_stat As ONUfts_statDataTable
    
    Private tableSafety As SafetyDataTable
    
    Private tableSecurity As SecurityDataTable
    
    Private tableadrCERONU As adrCERONUDataTable
    
    Private tableadrCompatibilita As adrCompatibilitaDataTable
    
    Private tableadrPericolo As adrPericoloDataTable
    
    Private tableCALVIVAN As CALVIVANDataTable
    
    Private tableviewONUClasse As viewONUClasseDataTable
    
    Private tableadrVersione As adrVersioneDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
        Me.InitExpressions
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.ExcludeSchema) Then
                Me.InitExpressions
            End If
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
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
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            Me.InitExpressions
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCisterneADRCodice() As adrCisterneADRCodiceDataTable
        Get
            Return Me.tableadrCisterneADRCodice
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCisterneADRDisposizioniSpeciali() As adrCisterneADRDisposizioniSpecialiDataTable
        Get
            Return Me.tableadrCisterneADRDisposizioniSpeciali
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCisterneDisposizioniSpeciali() As adrCisterneDisposizioniSpecialiDataTable
        Get
            Return Me.tableadrCisterneDisposizioniSpeciali
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCisterneIstruzioni() As adrCisterneIstruzioniDataTable
        Get
            Return Me.tableadrCisterneIstruzioni
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrClasse() As adrClasseDataTable
        Get
            Return Me.tableadrClasse
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCodiceClassificazione() As adrCodiceClassificazioneDataTable
        Get
            Return Me.tableadrCodiceClassificazione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCodiceRestrizioneGalleria() As adrCodiceRestrizioneGalleriaDataTable
        Get
            Return Me.tableadrCodiceRestrizioneGalleria
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrDisposizioniSpeciali() As adrDisposizioniSpecialiDataTable
        Get
            Return Me.tableadrDisposizioniSpeciali
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrDisposizioniSpecialiCaricoScarico() As adrDisposizioniSpecialiCaricoScaricoDataTable
        Get
            Return Me.tableadrDisposizioniSpecialiCaricoScarico
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrDisposizioniSpecialiColli() As adrDisposizioniSpecialiColliDataTable
        Get
            Return Me.tableadrDisposizioniSpecialiColli
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrDisposizioniSpecialiEsercizio() As adrDisposizioniSpecialiEsercizioDataTable
        Get
            Return Me.tableadrDisposizioniSpecialiEsercizio
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrDisposizioniSpecialiRinfusa() As adrDisposizioniSpecialiRinfusaDataTable
        Get
            Return Me.tableadrDisposizioniSpecialiRinfusa
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrImballaggioDisposizioniInComune() As adrImballaggioDisposizioniInComuneDataTable
        Get
            Return Me.tableadrImballaggioDisposizioniInComune
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrImballaggioDisposizioniSpeciali() As adrImballaggioDisposizioniSpecialiDataTable
        Get
            Return Me.tableadrImballaggioDisposizioniSpeciali
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrImballaggioIstruzioni() As adrImballaggioIstruzioniDataTable
        Get
            Return Me.tableadrImballaggioIstruzioni
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrKemler() As adrKemlerDataTable
        Get
            Return Me.tableadrKemler
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrQTAEsenti() As adrQTAEsentiDataTable
        Get
            Return Me.tableadrQTAEsenti
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrQTALimitate() As adrQTALimitateDataTable
        Get
            Return Me.tableadrQTALimitate
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrVeicoliTrasportoInCisterna() As adrVeicoliTrasportoInCisternaDataTable
        Get
            Return Me.tableadrVeicoliTrasportoInCisterna
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Etichetta() As EtichettaDataTable
        Get
            Return Me.tableEtichetta
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONU() As ONUDataTable
        Get
            Return Me.tableONU
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONUfts() As ONUftsDataTable
        Get
            Return Me.tableONUfts
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONUfts_content() As ONUfts_contentDataTable
        Get
            Return Me.tableONUfts_content
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONUfts_docsize() As ONUfts_docsizeDataTable
        Get
            Return Me.tableONUfts_docsize
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONUfts_segdir() As ONUfts_segdirDataTable
        Get
            Return Me.tableONUfts_segdir
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONUfts_segments() As ONUfts_segmentsDataTable
        Get
            Return Me.tableONUfts_segments
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property ONUfts_stat() As ONUfts_statDataTable
        Get
            Return Me.tableONUfts_stat
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Safety() As SafetyDataTable
        Get
            Return Me.tableSafety
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Security() As SecurityDataTable
        Get
            Return Me.tableSecurity
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCERONU() As adrCERONUDataTable
        Get
            Return Me.tableadrCERONU
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrCompatibilita() As adrCompatibilitaDataTable
        Get
            Return Me.tableadrCompatibilita
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrPericolo() As adrPericoloDataTable
        Get
            Return Me.tableadrPericolo
        End Get
    End Property
    
End Class
