Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class adrLocaleReportDataTable
        Inherits Global.System.Data.TypedTableBase(Of adrLocaleReportRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnLocale = New Global.System.Data.DataColumn("Locale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocale)
            Me.columnIDReport = New Global.System.Data.DataColumn("IDReport", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDReport)
            Me.columnCampo010 = New Global.System.Data.DataColumn("Campo010", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo010)
            Me.columnCampo020 = New Global.System.Data.DataColumn("Campo020", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo020)
            Me.columnCampo030 = New Global.System.Data.DataColumn("Campo030", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo030)
            Me.columnCampo040 = New Global.System.Data.DataColumn("Campo040", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo040)
            Me.columnCampo050 = New Global.System.Data.DataColumn("Campo050", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo050)
            Me.columnCampo060 = New Global.System.Data.DataColumn("Campo060", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo060)
            Me.columnCampo070 = New Global.System.Data.DataColumn("Campo070", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo070)
            Me.columnCampo080 = New Global.System.Data.DataColumn("Campo080", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo080)
            Me.columnCampo090 = New Global.System.Data.DataColumn("Campo090", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo090)
            Me.columnCampo100 = New Global.System.Data.DataColumn("Campo100", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo100)
            Me.columnCampo110 = New Global.System.Data.DataColumn("Campo110", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo110)
            Me.columnCampo120 = New Global.System.Data.DataColumn("Campo120", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo120)
            Me.columnCampo130 = New Global.System.Data.DataColumn("Campo130", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo130)
            Me.columnCampo140 = New Global.System.Data.DataColumn("Campo140", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo140)
            Me.columnCampo150 = New Global.System.Data.DataColumn("Campo150", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo150)
            Me.columnCampo160 = New Global.System.Data.DataColumn("Campo160", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo160)
            Me.columnCampo170 = New Global.System.Data.DataColumn("Campo170", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo170)
            Me.columnCampo180 = New Global.System.Data.DataColumn("Campo180", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo180)
            Me.columnCampo190 = New Global.System.Data.DataColumn("Campo190", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo190)
            Me.columnCampo200 = New Global.System.Data.DataColumn("Campo200", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo200)
            Me.columnCampo210 = New Global.System.Data.DataColumn("Campo210", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo210)
            Me.columnCampo220 = New Global.System.Data.DataColumn("Campo220", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo220)
            Me.columnCampo230 = New Global.System.Data.DataColumn("Campo230", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo230)
            Me.columnCampo240 = New Global.System.Data.DataColumn("Campo240", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo240)
            Me.columnCampo250 = New Global.System.Data.DataColumn("Campo250", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo250)
            Me.columnCampo260 = New Global.System.Data.DataColumn("Campo260", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo260)
            Me.columnCampo270 = New Global.System.Data.DataColumn("Campo270", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo270)
            Me.columnCampo280 = New Global.System.Data.DataColumn("Campo280", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo280)
            Me.columnCampo290 = New Global.System.Data.DataColumn("Campo290", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo290)
            Me.columnCampo300 = New Global.System.Data.DataColumn("Campo300", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo300)
            Me.columnCampo310 = New Global.System.Data.DataColumn("Campo310", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo310)
            Me.columnCampo320 = New Global.System.Data.DataColumn("Campo320", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo320)
            Me.columnCampo330 = New Global.System.Data.DataColumn("Campo330", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo330)
            Me.columnCampo340 = New Global.System.Data.DataColumn("Campo340", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo340)
            Me.columnCampo350 = New Global.System.Data.DataColumn("Campo350", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo350)
            Me.columnCampo360 = New Global.System.Data.DataColumn("Campo360", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo360)
            Me.columnCampo370 = New Global.System.Data.DataColumn("Campo370", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo370)
            Me.columnCampo380 = New Global.System.Data.DataColumn("Campo380", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo380)
            Me.columnCampo381 = New Global.System.Data.DataColumn("Campo381", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo381)
            Me.columnCampo382 = New Global.System.Data.DataColumn("Campo382", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo382)
            Me.columnCampo390 = New Global.System.Data.DataColumn("Campo390", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo390)
            Me.columnCampo400 = New Global.System.Data.DataColumn("Campo400", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo400)
            Me.columnCampo410 = New Global.System.Data.DataColumn("Campo410", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo410)
            Me.columnCampo420 = New Global.System.Data.DataColumn("Campo420", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo420)
            Me.columnCampo430 = New Global.System.Data.DataColumn("Campo430", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo430)
            Me.columnCampo440 = New Global.System.Data.DataColumn("Campo440", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo440)
            Me.columnCampo450 = New Global.System.Data.DataColumn("Campo450", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo450)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AutoIncrement = true
            Me.columnID.AutoIncrementSeed = -1
            Me.columnID.AutoIncrementStep = -1
            Me.columnID.AllowDBNull = false
            Me.columnID.ReadOnly = true
            Me.columnID.Unique = true
            Me.columnLocale.AllowDBNull = false
            Me.columnLocale.MaxLength = 2
            Me.columnCampo010.MaxLength = 255
            Me.columnCampo020.MaxLength = 255
            Me.columnCampo030.MaxLength = 255
            Me.columnCampo040.MaxLength = 255
            Me.columnCampo050.MaxLength = 255
            Me.columnCampo060.MaxLength = 255
            Me.columnCampo070.MaxLength = 255
            Me.columnCampo080.MaxLength = 255
            Me.columnCampo090.MaxLength = 255
            Me.columnCampo100.MaxLength = 255
            Me.columnCampo110.MaxLength = 255
            Me.columnCampo120.MaxLength = 255
            Me.columnCampo130.MaxLength = 255
            Me.columnCampo140.MaxLength = 255
            Me.columnCampo150.MaxLength = 255
            Me.columnCampo160.MaxLength = 255
            Me.columnCampo170.MaxLength = 255
            Me.columnCampo180.MaxLength = 255
            Me.columnCampo190.MaxLength = 255
            Me.columnCampo200.MaxLength = 255
            Me.columnCampo210.MaxLength = 255
            Me.columnCampo220.MaxLength = 255
            Me.columnCampo230.MaxLength = 255
            Me.columnCampo240.MaxLength = 255
            Me.columnCampo250.MaxLength = 255
            Me.columnCampo260.MaxLength = 255
            Me.columnCampo270.MaxLength = 255
            Me.columnCampo280.MaxLength = 255
            Me.columnCampo290.MaxLength = 255
            Me.columnCampo300.MaxLength = 255
            Me.columnCampo310.MaxLength = 255
            Me.columnCampo320.MaxLength = 255
            Me.columnCampo330.MaxLength = 2147483647
            Me.columnCampo340.MaxLength = 255
            Me.columnCampo350.MaxLength = 255
            Me.columnCampo360.MaxLength = 2147483647
            Me.columnCampo370.MaxLength = 2147483647
            Me.columnCampo380.MaxLength = 2147483647
            Me.columnCampo381.MaxLength = 255
            Me.columnCampo382.MaxLength = 255
            Me.columnCampo390.MaxLength = 2147483647
            Me.columnCampo400.MaxLength = 2147483647
            Me.columnCampo410.MaxLength = 2147483647
            Me.columnCampo420.MaxLength = 2147483647
            Me.columnCampo430.MaxLength = 255
            Me.columnCampo440.MaxLength = 255
            Me.columnCampo450.MaxLength = 255
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewadrLocaleReportRow() As adrLocaleReportRow
            Return CType(Me.NewRow,adrLocaleReportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New adrLocaleReportRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(adrLocaleReportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.adrLocaleReportRowChangedEvent) Is Nothing) Then
                RaiseEvent adrLocaleReportRowChanged(Me, New adrLocaleReportRowChangeEvent(CType(e.Row,adrLocaleReportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.adrLocaleReportRowChangingEvent) Is Nothing) Then
                RaiseEvent adrLocaleReportRowChanging(Me, New adrLocaleReportRowChangeEvent(CType(e.Row,adrLocaleReportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.adrLocaleReportRowDeletedEvent) Is Nothing) Then
                RaiseEvent adrLocaleReportRowDeleted(Me, New adrLocaleReportRowChangeEvent(CType(e.Row,adrLocaleReportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.adrLocaleReportRowDeletingEvent) Is Nothing) Then
                RaiseEvent adrLocaleReportRowDeleting(Me, New adrLocaleReportRowChangeEvent(CType(e.Row,adrLocaleReportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveadrLocaleReportRow(ByVal row As adrLocaleReportRow)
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
            attribute2.FixedValue = "adrLocaleReportDataTable"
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
    Partial Public Class adrLocaleReport2009DataTable
        Inherits Global.System.Data.TypedTableBase(Of adrLocaleReport2009Row)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnLocale As Global.System.Data.DataColumn
        
        Private columnIDReport As Global.System.Data.DataColumn
        
        Private columnEtichetta1 As Global.System.Data.DataColumn
        
        Private columnEtichetta2 As Global.System.Data.DataColumn
        
        Private columnEtichetta3 As Global.System.Data.DataColumn
        
        Private columnEtichetta4 As Global.System.Data.DataColumn
        
        Private columnEtichetta5 As Global.System.Data.DataColumn
        
        Private columnCampo010 As Global.System.Data.DataColumn
        
        Private columnCampo020 As Global.System.Data.DataColumn
        
        Private columnCampo030 As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "adrLocaleReport2009"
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
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LocaleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDReportColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDReport
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Etichetta5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEtichetta5
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Campo010Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo010
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Campo020Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo020
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Campo030Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo030
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As adrLocaleReport2009Row
            Get
                Return CType(Me.Rows(index),adrLocaleReport2009Row)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrLocaleReport2009RowChanging As adrLocaleReport2009RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrLocaleReport2009RowChanged As adrLocaleReport2009RowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrLocaleReport2009RowDeleting As adrLocaleReport2009RowChangeEventHandler
        
    End Class
    
End Class
