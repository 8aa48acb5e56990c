'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(True),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("adrfuDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableadrCompatibilita As adrCompatibilitaDataTable
    
    Private tableadrTipoReport As adrTipoReportDataTable
    
    Private tableAzienda As AziendaDataTable
    
    Private tableCALVIVAN As CALVIVANDataTable
    
    Private tabledocEsenzione As docEsenzioneDataTable
    
    Private tabledocRicerca As docRicercaDataTable
    
    Private tabledocScheda As docSchedaDataTable
    
    Private tableEtichetta As EtichettaDataTable
    
    Private tablefraBLOB As fraBLOBDataTable
    
    Private tablefraEventLog As fraEventLogDataTable
    
    Private tablefraLocale As fraLocaleDataTable
    
    Private tablefraVersione As fraVersioneDataTable
    
    Private tableONU As ONUDataTable
    
    Private tableSafety As SafetyDataTable
    
    Private tableSecurity As SecurityDataTable
    
    Private tableadrLocaleReport As adrLocaleReportDataTable
    
    Private tableadrLocaleReport2009 As adrLocaleReport2009DataTable
    
    Private relationFK_Safety_ONU As Global.System.Data.DataRelation
    
    Private relationFK_Security_ONU As Global.System.Data.DataRelation
    
    Private relationFK_Azienda_fraBLOB_Guid As Global.System.Data.DataRelation
    
    Private relationFK_docEsenzione_Azienda_Guid As Global.System.Data.DataRelation
    
    Private relationFK_docEsenzione_docEsenzione_Guid As Global.System.Data.DataRelation
    
    Private relationFK_docRicerca_Azienda_Guid As Global.System.Data.DataRelation
    
    Private relationFK_docScheda_Azienda_Guid As Global.System.Data.DataRelation
    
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
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("adrCompatibilita")) Is Nothing) Then
                MyBase.Tables.Add(New adrCompatibilitaDataTable(ds.Tables("adrCompatibilita")))
            End If
            If (Not (ds.Tables("adrTipoReport")) Is Nothing) Then
                MyBase.Tables.Add(New adrTipoReportDataTable(ds.Tables("adrTipoReport")))
            End If
            If (Not (ds.Tables("Azienda")) Is Nothing) Then
                MyBase.Tables.Add(New AziendaDataTable(ds.Tables("Azienda")))
            End If
            If (Not (ds.Tables("CALVIVAN")) Is Nothing) Then
                MyBase.Tables.Add(New CALVIVANDataTable(ds.Tables("CALVIVAN")))
            End If
            If (Not (ds.Tables("docEsenzione")) Is Nothing) Then
                MyBase.Tables.Add(New docEsenzioneDataTable(ds.Tables("docEsenzione")))
            End If
            If (Not (ds.Tables("docRicerca")) Is Nothing) Then
                MyBase.Tables.Add(New docRicercaDataTable(ds.Tables("docRicerca")))
            End If
            If (Not (ds.Tables("docScheda")) Is Nothing) Then
                MyBase.Tables.Add(New docSchedaDataTable(ds.Tables("docScheda")))
            End If
            If (Not (ds.Tables("Etichetta")) Is Nothing) Then
                MyBase.Tables.Add(New EtichettaDataTable(ds.Tables("Etichetta")))
            End If
            If (Not (ds.Tables("fraBLOB")) Is Nothing) Then
                MyBase.Tables.Add(New fraBLOBDataTable(ds.Tables("fraBLOB")))
            End If
            If (Not (ds.Tables("fraEventLog")) Is Nothing) Then
                MyBase.Tables.Add(New fraEventLogDataTable(ds.Tables("fraEventLog")))
            End If
            If (Not (ds.Tables("fraLocale")) Is Nothing) Then
                MyBase.Tables.Add(New fraLocaleDataTable(ds.Tables("fraLocale")))
            End If
            If (Not (ds.Tables("fraVersione")) Is Nothing) Then
                MyBase.Tables.Add(New fraVersioneDataTable(ds.Tables("fraVersione")))
            End If
            If (Not (ds.Tables("ONU")) Is Nothing) Then
                MyBase.Tables.Add(New ONUDataTable(ds.Tables("ONU")))
            End If
            If (Not (ds.Tables("Safety")) Is Nothing) Then
                MyBase.Tables.Add(New SafetyDataTable(ds.Tables("Safety")))
            End If
            If (Not (ds.Tables("Security")) Is Nothing) Then
                MyBase.Tables.Add(New SecurityDataTable(ds.Tables("Security")))
            End If
            If (Not (ds.Tables("adrLocaleReport")) Is Nothing) Then
                MyBase.Tables.Add(New adrLocaleReportDataTable(ds.Tables("adrLocaleReport")))
            End If
            If (Not (ds.Tables("adrLocaleReport2009")) Is Nothing) Then
                MyBase.Tables.Add(New adrLocaleReport2009DataTable(ds.Tables("adrLocaleReport2009")))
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
    Public ReadOnly Property adrTipoReport() As adrTipoReportDataTable
        Get
            Return Me.tableadrTipoReport
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Azienda() As AziendaDataTable
        Get
            Return Me.tableAzienda
        End Get
    End Property
    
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
    Public ReadOnly Property docEsenzione() As docEsenzioneDataTable
        Get
            Return Me.tabledocEsenzione
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docRicerca() As docRicercaDataTable
        Get
            Return Me.tabledocRicerca
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property docScheda() As docSchedaDataTable
        Get
            Return Me.tabledocScheda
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
    Public ReadOnly Property fraBLOB() As fraBLOBDataTable
        Get
            Return Me.tablefraBLOB
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraEventLog() As fraEventLogDataTable
        Get
            Return Me.tablefraEventLog
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraLocale() As fraLocaleDataTable
        Get
            Return Me.tablefraLocale
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fraVersione() As fraVersioneDataTable
        Get
            Return Me.tablefraVersione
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
    Public ReadOnly Property adrLocaleReport() As adrLocaleReportDataTable
        Get
            Return Me.tableadrLocaleReport
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property adrLocaleReport2009() As adrLocaleReport2009DataTable
        Get
            Return Me.tableadrLocaleReport2009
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
        Dim cln As adrfuDataSet = CType(MyBase.Clone,adrfuDataSet)
        cln.InitVars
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
            If (Not (ds.Tables("adrCompatibilita")) Is Nothing) Then
                MyBase.Tables.Add(New adrCompatibilitaDataTable(ds.Tables("adrCompatibilita")))
            End If
            If (Not (ds.Tables("adrTipoReport")) Is Nothing) Then
                MyBase.Tables.Add(New adrTipoReportDataTable(ds.Tables("adrTipoReport")))
            End If
            If (Not (ds.Tables("Azienda")) Is Nothing) Then
                MyBase.Tables.Add(New AziendaDataTable(ds.Tables("Azienda")))
            End If
            If (Not (ds.Tables("CALVIVAN")) Is Nothing) Then
                MyBase.Tables.Add(New CALVIVANDataTable(ds.Tables("CALVIVAN")))
            End If
            If (Not (ds.Tables("docEsenzione")) Is Nothing) Then
                MyBase.Tables.Add(New docEsenzioneDataTable(ds.Tables("docEsenzione")))
            End If
            If (Not (ds.Tables("docRicerca")) Is Nothing) Then
                MyBase.Tables.Add(New docRicercaDataTable(ds.Tables("docRicerca")))
            End If
            If (Not (ds.Tables("docScheda")) Is Nothing) Then
                MyBase.Tables.Add(New docSchedaDataTable(ds.Tables("docScheda")))
            End If
            If (Not (ds.Tables("Etichetta")) Is Nothing) Then
                MyBase.Tables.Add(New EtichettaDataTable(ds.Tables("Etichetta")))
            End If
            If (Not (ds.Tables("fraBLOB")) Is Nothing) Then
                MyBase.Tables.Add(New fraBLOBDataTable(ds.Tables("fraBLOB")))
            End If
            If (Not (ds.Tables("fraEventLog")) Is Nothing) Then
                MyBase.Tables.Add(New fraEventLogDataTable(ds.Tables("fraEventLog")))
            End If
            If (Not (ds.Tables("fraLocale")) Is Nothing) Then
                MyBase.Tables.Add(New fraLocaleDataTable(ds.Tables("fraLocale")))
            End If
            If (Not (ds.Tables("fraVersione")) Is Nothing) Then
                MyBase.Tables.Add(New fraVersioneDataTable(ds.Tables("fraVersione")))
            End If
            If (Not (ds.Tables("ONU")) Is Nothing) Then
                MyBase.Tables.Add(New ONUDataTable(ds.Tables("ONU")))
            End If
            If (Not (ds.Tables("Safety")) Is Nothing) Then
                MyBase.Tables.Add(New SafetyDataTable(ds.Tables("Safety")))
            End If
            If (Not (ds.Tables("Security")) Is Nothing) Then
                MyBase.Tables.Add(New SecurityDataTable(ds.Tables("Security")))
            End If
            If (Not (ds.Tables("adrLocaleReport")) Is Nothing) Then
                MyBase.Tables.Add(New adrLocaleReportDataTable(ds.Tables("adrLocaleReport")))
            End If
            If (Not (ds.Tables("adrLocaleReport2009")) Is Nothing) Then
                MyBase.Tables.Add(New adrLocaleReport2009DataTable(ds.Tables("adrLocaleReport2009")))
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
        Me.tableadrCompatibilita = CType(MyBase.Tables("adrCompatibilita"),adrCompatibilitaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrCompatibilita) Is Nothing) Then
                Me.tableadrCompatibilita.InitVars
            End If
        End If
        Me.tableadrTipoReport = CType(MyBase.Tables("adrTipoReport"),adrTipoReportDataTable)
        If (initTable = true) Then
            If (Not (Me.tableadrTipoReport) Is Nothing) Then
                Me.tableadrTipoReport.InitVars
            End If
        End If
        Me.tableAzienda = CType(MyBase.Tables("Azienda"),AziendaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAzienda) Is Nothing) Then
                Me.tableAzienda.InitVars
            End If
        End If
        Me.tableCALVIVAN = CType(MyBase.Tables("CALVIVAN"),CALVIVANDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCALVIVAN) Is Nothing) Then
                Me.tableCALVIVAN.InitVars
            End If
        End If
        Me.tabledocEsenzione = CType(MyBase.Tables("docEsenzione"),docEsenzioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocEsenzione) Is Nothing) Then
                Me.tabledocEsenzione.InitVars
            End If
        End If
        Me.tabledocRicerca = CType(MyBase.Tables("docRicerca"),docRicercaDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocRicerca) Is Nothing) Then
                Me.tabledocRicerca.InitVars
            End If
        End If
        Me.tabledocScheda = CType(MyBase.Tables("docScheda"),docSchedaDataTable)
        If (initTable = true) Then
            If (Not (Me.tabledocScheda) Is Nothing) Then
                Me.tabledocScheda.InitVars
            End If
        End If
        Me.tableEtichetta = CType(MyBase.Tables("Etichetta"),EtichettaDataTable)
        If (initTable = true) Then
            If (Not (Me.tableEtichetta) Is Nothing) Then
                Me.tableEtichetta.InitVars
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
        Me.tablefraLocale = CType(MyBase.Tables("fraLocale"),fraLocaleDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraLocale) Is Nothing) Then
                Me.tablefraLocale.InitVars
            End If
        End If
        Me.tablefraVersione = CType(MyBase.Tables("fraVersione"),fraVersioneDataTable)
        If (initTable = true) Then
            If (Not (Me.tablefraVersione) Is Nothing) Then
                Me.tablefraVersione.InitVars
            End If
        End If
        Me.tableONU = CType(MyBase.Tables("ONU"),ONUDataTable)
        If (initTable = true) Then
            If (Not (Me.tableONU) Is Nothing) Then
                Me.tableONU.InitVars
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
        Me.relationFK_Safety_ONU = Me.Relations("FK_Safety_ONU")
        Me.relationFK_Security_ONU = Me.Relations("FK_Security_ONU")
        Me.relationFK_Azienda_fraBLOB_Guid = Me.Relations("FK_Azienda_fraBLOB_Guid")
        Me.relationFK_docEsenzione_Azienda_Guid = Me.Relations("FK_docEsenzione_Azienda_Guid")
        Me.relationFK_docEsenzione_docEsenzione_Guid = Me.Relations("FK_docEsenzione_docEsenzione_Guid")
        Me.relationFK_docRicerca_Azienda_Guid = Me.Relations("FK_docRicerca_Azienda_Guid")
        Me.relationFK_docScheda_Azienda_Guid = Me.Relations("FK_docScheda_Azienda_Guid")
    End Sub
    
End Class
