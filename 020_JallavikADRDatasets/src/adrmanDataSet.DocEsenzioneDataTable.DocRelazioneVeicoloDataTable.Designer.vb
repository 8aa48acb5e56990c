Partial Public Class adrmanDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DocEsenzioneDataTable
        Inherits Global.System.Data.TypedTableBase(Of DocEsenzioneRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Doc As Global.System.Data.DataColumn
        
        Private columnIDCER As Global.System.Data.DataColumn
        
        Private columnIDONU As Global.System.Data.DataColumn
        
        Private columnStatoFisico As Global.System.Data.DataColumn
        
        Private columnUltInformazioni As Global.System.Data.DataColumn
        
        Private columnCALVIVAN As Global.System.Data.DataColumn
        
        Private columnCERDS As Global.System.Data.DataColumn
        
        Private columnONU As Global.System.Data.DataColumn
        
        Private columnONUDS As Global.System.Data.DataColumn
        
        Private columnClasse As Global.System.Data.DataColumn
        
        Private columnGI As Global.System.Data.DataColumn
        
        Private columnKemler As Global.System.Data.DataColumn
        
        Private columnEtichetta1 As Global.System.Data.DataColumn
        
        Private columnEtichetta2 As Global.System.Data.DataColumn
        
        Private columnEtichetta3 As Global.System.Data.DataColumn
        
        Private columnEtichetta4 As Global.System.Data.DataColumn
        
        Private columnCT As Global.System.Data.DataColumn
        
        Private columnCoefficiente As Global.System.Data.DataColumn
        
        Private columnUMCI As Global.System.Data.DataColumn
        
        Private columnUMDS As Global.System.Data.DataColumn
        
        Private columnQTA As Global.System.Data.DataColumn
        
        Private columnQTAMax As Global.System.Data.DataColumn
        
        Private columnQTACalc As Global.System.Data.DataColumn
        
        Private columnDivieto As Global.System.Data.DataColumn
        
        Private columnOrdine As Global.System.Data.DataColumn
        
        Private columnEsenzione As Global.System.Data.DataColumn
        
        Private columnSelezionato As Global.System.Data.DataColumn
        
        Private columnTrasportatore As Global.System.Data.DataColumn
        
        Private columnIDRevisione As Global.System.Data.DataColumn
        
        Private columnLocalizzazione As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnGUID = New Global.System.Data.DataColumn("GUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID)
            Me.columnGUIDP_Doc = New Global.System.Data.DataColumn("GUIDP_Doc", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Doc)
            Me.columnIDCER = New Global.System.Data.DataColumn("IDCER", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDCER)
            Me.columnIDONU = New Global.System.Data.DataColumn("IDONU", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDONU)
            Me.columnStatoFisico = New Global.System.Data.DataColumn("StatoFisico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatoFisico)
            Me.columnUltInformazioni = New Global.System.Data.DataColumn("UltInformazioni", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUltInformazioni)
            Me.columnCALVIVAN = New Global.System.Data.DataColumn("CALVIVAN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALVIVAN)
            Me.columnCERDS = New Global.System.Data.DataColumn("CERDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCERDS)
            Me.columnONU = New Global.System.Data.DataColumn("ONU", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONU)
            Me.columnONUDS = New Global.System.Data.DataColumn("ONUDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONUDS)
            Me.columnClasse = New Global.System.Data.DataColumn("Classe", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClasse)
            Me.columnGI = New Global.System.Data.DataColumn("GI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGI)
            Me.columnKemler = New Global.System.Data.DataColumn("Kemler", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKemler)
            Me.columnEtichetta1 = New Global.System.Data.DataColumn("Etichetta1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta1)
            Me.columnEtichetta2 = New Global.System.Data.DataColumn("Etichetta2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta2)
            Me.columnEtichetta3 = New Global.System.Data.DataColumn("Etichetta3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta3)
            Me.columnEtichetta4 = New Global.System.Data.DataColumn("Etichetta4", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta4)
            Me.columnCT = New Global.System.Data.DataColumn("CT", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCT)
            Me.columnCoefficiente = New Global.System.Data.DataColumn("Coefficiente", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoefficiente)
            Me.columnUMCI = New Global.System.Data.DataColumn("UMCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUMCI)
            Me.columnUMDS = New Global.System.Data.DataColumn("UMDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUMDS)
            Me.columnQTA = New Global.System.Data.DataColumn("QTA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTA)
            Me.columnQTAMax = New Global.System.Data.DataColumn("QTAMax", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTAMax)
            Me.columnQTACalc = New Global.System.Data.DataColumn("QTACalc", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTACalc)
            Me.columnDivieto = New Global.System.Data.DataColumn("Divieto", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDivieto)
            Me.columnOrdine = New Global.System.Data.DataColumn("Ordine", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrdine)
            Me.columnEsenzione = New Global.System.Data.DataColumn("Esenzione", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEsenzione)
            Me.columnSelezionato = New Global.System.Data.DataColumn("Selezionato", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelezionato)
            Me.columnTrasportatore = New Global.System.Data.DataColumn("Trasportatore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTrasportatore)
            Me.columnIDRevisione = New Global.System.Data.DataColumn("IDRevisione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDRevisione)
            Me.columnLocalizzazione = New Global.System.Data.DataColumn("Localizzazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocalizzazione)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("DocSchedaKey1", New Global.System.Data.DataColumn() {Me.columnGUID}, true))
            Me.columnGUID.AllowDBNull = false
            Me.columnGUID.Unique = true
            Me.columnGUIDP_Doc.AllowDBNull = false
            Me.columnStatoFisico.MaxLength = 255
            Me.columnCALVIVAN.MaxLength = 6
            Me.columnONU.MaxLength = 4
            Me.columnClasse.MaxLength = 5
            Me.columnGI.MaxLength = 5
            Me.columnKemler.MaxLength = 10
            Me.columnEtichetta1.MaxLength = 15
            Me.columnEtichetta2.MaxLength = 15
            Me.columnEtichetta3.MaxLength = 15
            Me.columnEtichetta4.MaxLength = 15
            Me.columnTrasportatore.MaxLength = 255
            Me.columnLocalizzazione.MaxLength = 2
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewDocEsenzioneRow() As DocEsenzioneRow
            Return CType(Me.NewRow,DocEsenzioneRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DocEsenzioneRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DocEsenzioneRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DocEsenzioneRowChangedEvent) Is Nothing) Then
                RaiseEvent DocEsenzioneRowChanged(Me, New DocEsenzioneRowChangeEvent(CType(e.Row,DocEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DocEsenzioneRowChangingEvent) Is Nothing) Then
                RaiseEvent DocEsenzioneRowChanging(Me, New DocEsenzioneRowChangeEvent(CType(e.Row,DocEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DocEsenzioneRowDeletedEvent) Is Nothing) Then
                RaiseEvent DocEsenzioneRowDeleted(Me, New DocEsenzioneRowChangeEvent(CType(e.Row,DocEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DocEsenzioneRowDeletingEvent) Is Nothing) Then
                RaiseEvent DocEsenzioneRowDeleting(Me, New DocEsenzioneRowChangeEvent(CType(e.Row,DocEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemoveDocEsenzioneRow(ByVal row As DocEsenzioneRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As adrmanDataSet = New adrmanDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "DocEsenzioneDataTable"
            type.Attributes.Add(attribute2)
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
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class DocRelazioneVeicoloDataTable
        Inherits Global.System.Data.TypedTableBase(Of DocRelazioneVeicoloRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_DocRelazione As Global.System.Data.DataColumn
        
        Private columnVeicolo_CI As Global.System.Data.DataColumn
        
        Private columnTipoVeicolo_DS As Global.System.Data.DataColumn
        
        Private columnAnnoCreazione As Global.System.Data.DataColumn
        
        Private columnVeicolo_Marca As Global.System.Data.DataColumn
        
        Private columnVeicolo_DS As Global.System.Data.DataColumn
        
        Private columnVeicolo_Targa As Global.System.Data.DataColumn
        
        Private columnOrdine As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DocRelazioneVeicolo"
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
        Public ReadOnly Property GUIDP_DocRelazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_DocRelazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Veicolo_CIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVeicolo_CI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TipoVeicolo_DSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipoVeicolo_DS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property AnnoCreazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnnoCreazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Veicolo_MarcaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVeicolo_Marca
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Veicolo_DSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVeicolo_DS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Veicolo_TargaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVeicolo_Targa
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrdineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrdine
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As DocRelazioneVeicoloRow
            Get
                Return CType(Me.Rows(index),DocRelazioneVeicoloRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneVeicoloRowChanging As DocRelazioneVeicoloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneVeicoloRowChanged As DocRelazioneVeicoloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneVeicoloRowDeleting As DocRelazioneVeicoloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event DocRelazioneVeicoloRowDeleted As DocRelazioneVeicoloRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddDocRelazioneVeicoloRow(ByVal row As DocRelazioneVeicoloRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddDocRelazioneVeicoloRow(ByVal GUID As Global.System.Guid, ByVal parentDocRelazioneRowByDocRelazione_DocRelazioneVeicolo As DocRelazioneRow, ByVal Veicolo_CI As String, ByVal TipoVeicolo_DS As String, ByVal AnnoCreazione As Integer, ByVal Veicolo_Marca As String, ByVal Veicolo_DS As String, ByVal Veicolo_Targa As String, ByVal Ordine As Byte) As DocRelazioneVeicoloRow
            Dim rowDocRelazioneVeicoloRow As DocRelazioneVeicoloRow = CType(Me.NewRow,DocRelazioneVeicoloRow)
            Dim columnValuesArray() As Object = New Object() {GUID, Nothing, Veicolo_CI, TipoVeicolo_DS, AnnoCreazione, Veicolo_Marca, Veicolo_DS, Veicolo_Targa, Ordine}
            If (Not (parentDocRelazioneRowByDocRelazione_DocRelazioneVeicolo) Is Nothing) Then
                columnValuesArray(1) = parentDocRelazioneRowByDocRelazione_DocRelazioneVeicolo(0)
            End If
            rowDocRelazioneVeicoloRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDocRelazioneVeicoloRow)
            Return rowDocRelazioneVeicoloRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As Global.System.Guid) As DocRelazioneVeicoloRow
            Return CType(Me.Rows.Find(New Object() {GUID}),DocRelazioneVeicoloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DocRelazioneVeicoloDataTable = CType(MyBase.Clone,DocRelazioneVeicoloDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DocRelazioneVeicoloDataTable()
        End Function
        
    End Class
    
End Class
