Option Strict Off
Option Explicit On

Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docEsenzioneDataTable
        Inherits Global.System.Data.TypedTableBase(Of docEsenzioneRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AdddocEsenzioneRow(ByVal row As docEsenzioneRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AdddocEsenzioneRow( _
                    ByVal CI As String,  _
                    ByVal Stato As String,  _
                    ByVal dtDoc As Date,  _
                    ByVal CALVIVAN As String,  _
                    ByVal CERDS As String,  _
                    ByVal ONU As String,  _
                    ByVal ONUDS As String,  _
                    ByVal Classe As String,  _
                    ByVal GI As String,  _
                    ByVal Kemler As String,  _
                    ByVal Etichetta1 As String,  _
                    ByVal Etichetta2 As String,  _
                    ByVal Etichetta3 As String,  _
                    ByVal Etichetta4 As String,  _
                    ByVal CT As Integer,  _
                    ByVal Coefficiente As Integer,  _
                    ByVal StatoFisico As String,  _
                    ByVal UMCI As String,  _
                    ByVal UMDS As String,  _
                    ByVal QTA As Decimal,  _
                    ByVal QTAMax As Decimal,  _
                    ByVal QTACalc As Decimal,  _
                    ByVal Divieto As Byte,  _
                    ByVal Esenzione As Byte,  _
                    ByVal Trasportatore As String,  _
                    ByVal UltInformazioni As String,  _
                    ByVal IDCER As Integer,  _
                    ByVal IDONU As Integer,  _
                    ByVal dtCreazione As Date,  _
                    ByVal GUID As System.Guid,  _
                    ByVal parentdocEsenzioneRowByFK_docEsenzione_docEsenzione_Guid As docEsenzioneRow,  _
                    ByVal parentAziendaRowByFK_docEsenzione_Azienda_Guid As AziendaRow) As docEsenzioneRow
            Dim rowdocEsenzioneRow As docEsenzioneRow = CType(Me.NewRow,docEsenzioneRow)
            Dim columnValuesArray() As Object = New Object() {CI, Stato, dtDoc, CALVIVAN, CERDS, ONU, ONUDS, Classe, GI, Kemler, Etichetta1, Etichetta2, Etichetta3, Etichetta4, CT, Coefficiente, StatoFisico, UMCI, UMDS, QTA, QTAMax, QTACalc, Divieto, Esenzione, Trasportatore, UltInformazioni, IDCER, IDONU, dtCreazione, GUID, Nothing, Nothing}
            If (Not (parentdocEsenzioneRowByFK_docEsenzione_docEsenzione_Guid) Is Nothing) Then
                columnValuesArray(30) = parentdocEsenzioneRowByFK_docEsenzione_docEsenzione_Guid(29)
            End If
            If (Not (parentAziendaRowByFK_docEsenzione_Azienda_Guid) Is Nothing) Then
                columnValuesArray(31) = parentAziendaRowByFK_docEsenzione_Azienda_Guid(13)
            End If
            rowdocEsenzioneRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocEsenzioneRow)
            Return rowdocEsenzioneRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As System.Guid) As docEsenzioneRow
            Return CType(Me.Rows.Find(New Object() {GUID}),docEsenzioneRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docEsenzioneDataTable = CType(MyBase.Clone,docEsenzioneDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docEsenzioneDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCI = MyBase.Columns("CI")
            Me.columnStato = MyBase.Columns("Stato")
            Me.columndtDoc = MyBase.Columns("dtDoc")
            Me.columnCALVIVAN = MyBase.Columns("CALVIVAN")
            Me.columnCERDS = MyBase.Columns("CERDS")
            Me.columnONU = MyBase.Columns("ONU")
            Me.columnONUDS = MyBase.Columns("ONUDS")
            Me.columnClasse = MyBase.Columns("Classe")
            Me.columnGI = MyBase.Columns("GI")
            Me.columnKemler = MyBase.Columns("Kemler")
            Me.columnEtichetta1 = MyBase.Columns("Etichetta1")
            Me.columnEtichetta2 = MyBase.Columns("Etichetta2")
            Me.columnEtichetta3 = MyBase.Columns("Etichetta3")
            Me.columnEtichetta4 = MyBase.Columns("Etichetta4")
            Me.columnCT = MyBase.Columns("CT")
            Me.columnCoefficiente = MyBase.Columns("Coefficiente")
            Me.columnStatoFisico = MyBase.Columns("StatoFisico")
            Me.columnUMCI = MyBase.Columns("UMCI")
            Me.columnUMDS = MyBase.Columns("UMDS")
            Me.columnQTA = MyBase.Columns("QTA")
            Me.columnQTAMax = MyBase.Columns("QTAMax")
            Me.columnQTACalc = MyBase.Columns("QTACalc")
            Me.columnDivieto = MyBase.Columns("Divieto")
            Me.columnEsenzione = MyBase.Columns("Esenzione")
            Me.columnTrasportatore = MyBase.Columns("Trasportatore")
            Me.columnUltInformazioni = MyBase.Columns("UltInformazioni")
            Me.columnIDCER = MyBase.Columns("IDCER")
            Me.columnIDONU = MyBase.Columns("IDONU")
            Me.columndtCreazione = MyBase.Columns("dtCreazione")
            Me.columnGUID = MyBase.Columns("GUID")
            Me.columnGUIDP_Testata = MyBase.Columns("GUIDP_Testata")
            Me.columnGUIDP_Azienda = MyBase.Columns("GUIDP_Azienda")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnCI = New Global.System.Data.DataColumn("CI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCI)
            Me.columnStato = New Global.System.Data.DataColumn("Stato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStato)
            Me.columndtDoc = New Global.System.Data.DataColumn("dtDoc", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtDoc)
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
            Me.columnStatoFisico = New Global.System.Data.DataColumn("StatoFisico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatoFisico)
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
            Me.columnEsenzione = New Global.System.Data.DataColumn("Esenzione", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEsenzione)
            Me.columnTrasportatore = New Global.System.Data.DataColumn("Trasportatore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTrasportatore)
            Me.columnUltInformazioni = New Global.System.Data.DataColumn("UltInformazioni", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUltInformazioni)
            Me.columnIDCER = New Global.System.Data.DataColumn("IDCER", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDCER)
            Me.columnIDONU = New Global.System.Data.DataColumn("IDONU", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDONU)
            Me.columndtCreazione = New Global.System.Data.DataColumn("dtCreazione", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtCreazione)
            Me.columnGUID = New Global.System.Data.DataColumn("GUID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID)
            Me.columnGUIDP_Testata = New Global.System.Data.DataColumn("GUIDP_Testata", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Testata)
            Me.columnGUIDP_Azienda = New Global.System.Data.DataColumn("GUIDP_Azienda", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Azienda)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnGUID}, true))
            Me.columnCI.MaxLength = 30
            Me.columnStato.MaxLength = 3
            Me.columnCALVIVAN.MaxLength = 6
            Me.columnCERDS.MaxLength = 2147483647
            Me.columnONU.MaxLength = 4
            Me.columnONUDS.MaxLength = 2147483647
            Me.columnClasse.MaxLength = 5
            Me.columnGI.MaxLength = 5
            Me.columnKemler.MaxLength = 10
            Me.columnEtichetta1.MaxLength = 5
            Me.columnEtichetta2.MaxLength = 5
            Me.columnEtichetta3.MaxLength = 5
            Me.columnEtichetta4.MaxLength = 5
            Me.columnStatoFisico.MaxLength = 255
            Me.columnUMCI.MaxLength = 5
            Me.columnUMDS.MaxLength = 50
            Me.columnTrasportatore.MaxLength = 255
            Me.columnUltInformazioni.MaxLength = 2147483647
            Me.columnGUID.AllowDBNull = false
            Me.columnGUID.Unique = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewdocEsenzioneRow() As docEsenzioneRow
            Return CType(Me.NewRow,docEsenzioneRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New docEsenzioneRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(docEsenzioneRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.docEsenzioneRowChangedEvent) Is Nothing) Then
                RaiseEvent docEsenzioneRowChanged(Me, New docEsenzioneRowChangeEvent(CType(e.Row,docEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.docEsenzioneRowChangingEvent) Is Nothing) Then
                RaiseEvent docEsenzioneRowChanging(Me, New docEsenzioneRowChangeEvent(CType(e.Row,docEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.docEsenzioneRowDeletedEvent) Is Nothing) Then
                RaiseEvent docEsenzioneRowDeleted(Me, New docEsenzioneRowChangeEvent(CType(e.Row,docEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.docEsenzioneRowDeletingEvent) Is Nothing) Then
                RaiseEvent docEsenzioneRowDeleting(Me, New docEsenzioneRowChangeEvent(CType(e.Row,docEsenzioneRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemovedocEsenzioneRow(ByVal row As docEsenzioneRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As adrfuDataSet = New adrfuDataSet()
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
            attribute2.FixedValue = "docEsenzioneDataTable"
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
    Partial Public Class docRicercaDataTable
        Inherits Global.System.Data.TypedTableBase(Of docRicercaRow)
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnStato As Global.System.Data.DataColumn
        
        Private columndtDoc As Global.System.Data.DataColumn
        
        Private columnIDCER As Global.System.Data.DataColumn
        
        Private columnIDONU As Global.System.Data.DataColumn
        
        Private columnStatoFisico As Global.System.Data.DataColumn
        
        Private columnCaraPericolo As Global.System.Data.DataColumn
        
        Private columnCaraPericoloSec As Global.System.Data.DataColumn
        
        Private columnUltInformazioni As Global.System.Data.DataColumn
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Azienda As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "docRicerca"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property StatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStato
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property dtDocColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtDoc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDCERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDCER
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDONUColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDONU
            End Get
        End Property
        
    End Class
    
End Class
