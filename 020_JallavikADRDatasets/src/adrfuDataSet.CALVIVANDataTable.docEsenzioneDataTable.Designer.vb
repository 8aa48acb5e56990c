Option Strict Off
Option Explicit On

Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALVIVANDataTable
        Inherits Global.System.Data.TypedTableBase(Of CALVIVANRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnCALVIVAN = New Global.System.Data.DataColumn("CALVIVAN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCALVIVAN)
            Me.columnClasse = New Global.System.Data.DataColumn("Classe", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClasse)
            Me.columnSottoClasse = New Global.System.Data.DataColumn("SottoClasse", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSottoClasse)
            Me.columnRifiuto = New Global.System.Data.DataColumn("Rifiuto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRifiuto)
            Me.columnStatoFisico = New Global.System.Data.DataColumn("StatoFisico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatoFisico)
            Me.columnCP_H1_S = New Global.System.Data.DataColumn("CP_H1_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H1_S)
            Me.columnCP_H2_S = New Global.System.Data.DataColumn("CP_H2_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H2_S)
            Me.columnCP_H3A_S = New Global.System.Data.DataColumn("CP_H3A_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H3A_S)
            Me.columnCP_H3B_S = New Global.System.Data.DataColumn("CP_H3B_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H3B_S)
            Me.columnCP_H4_S = New Global.System.Data.DataColumn("CP_H4_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H4_S)
            Me.columnCP_H5_S = New Global.System.Data.DataColumn("CP_H5_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H5_S)
            Me.columnCP_H6_S = New Global.System.Data.DataColumn("CP_H6_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H6_S)
            Me.columnCP_H7_S = New Global.System.Data.DataColumn("CP_H7_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H7_S)
            Me.columnCP_H8_S = New Global.System.Data.DataColumn("CP_H8_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H8_S)
            Me.columnCP_H9_S = New Global.System.Data.DataColumn("CP_H9_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H9_S)
            Me.columnCP_H10_S = New Global.System.Data.DataColumn("CP_H10_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H10_S)
            Me.columnCP_H11_S = New Global.System.Data.DataColumn("CP_H11_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H11_S)
            Me.columnCP_H12_S = New Global.System.Data.DataColumn("CP_H12_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H12_S)
            Me.columnCP_H13_S = New Global.System.Data.DataColumn("CP_H13_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H13_S)
            Me.columnCP_H14_S = New Global.System.Data.DataColumn("CP_H14_S", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H14_S)
            Me.columnCP_H1_L = New Global.System.Data.DataColumn("CP_H1_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H1_L)
            Me.columnCP_H2_L = New Global.System.Data.DataColumn("CP_H2_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H2_L)
            Me.columnCP_H3A_L = New Global.System.Data.DataColumn("CP_H3A_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H3A_L)
            Me.columnCP_H3B_L = New Global.System.Data.DataColumn("CP_H3B_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H3B_L)
            Me.columnCP_H4_L = New Global.System.Data.DataColumn("CP_H4_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H4_L)
            Me.columnCP_H5_L = New Global.System.Data.DataColumn("CP_H5_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H5_L)
            Me.columnCP_H6_L = New Global.System.Data.DataColumn("CP_H6_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H6_L)
            Me.columnCP_H7_L = New Global.System.Data.DataColumn("CP_H7_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H7_L)
            Me.columnCP_H8_L = New Global.System.Data.DataColumn("CP_H8_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H8_L)
            Me.columnCP_H9_L = New Global.System.Data.DataColumn("CP_H9_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H9_L)
            Me.columnCP_H10_L = New Global.System.Data.DataColumn("CP_H10_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H10_L)
            Me.columnCP_H11_L = New Global.System.Data.DataColumn("CP_H11_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H11_L)
            Me.columnCP_H12_L = New Global.System.Data.DataColumn("CP_H12_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H12_L)
            Me.columnCP_H13_L = New Global.System.Data.DataColumn("CP_H13_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H13_L)
            Me.columnCP_H14_L = New Global.System.Data.DataColumn("CP_H14_L", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCP_H14_L)
            Me.columnClassEN = New Global.System.Data.DataColumn("ClassEN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClassEN)
            Me.columnSubClass = New Global.System.Data.DataColumn("SubClass", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSubClass)
            Me.columnWaste = New Global.System.Data.DataColumn("Waste", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWaste)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AutoIncrement = true
            Me.columnID.AutoIncrementSeed = -1
            Me.columnID.AutoIncrementStep = -1
            Me.columnID.AllowDBNull = false
            Me.columnID.ReadOnly = true
            Me.columnID.Unique = true
            Me.columnCALVIVAN.MaxLength = 6
            Me.columnClasse.MaxLength = 2147483647
            Me.columnSottoClasse.MaxLength = 2147483647
            Me.columnRifiuto.MaxLength = 2147483647
            Me.columnStatoFisico.MaxLength = 10
            Me.columnCP_H1_S.MaxLength = 255
            Me.columnCP_H2_S.MaxLength = 255
            Me.columnCP_H3A_S.MaxLength = 255
            Me.columnCP_H3B_S.MaxLength = 255
            Me.columnCP_H4_S.MaxLength = 255
            Me.columnCP_H5_S.MaxLength = 255
            Me.columnCP_H6_S.MaxLength = 255
            Me.columnCP_H7_S.MaxLength = 255
            Me.columnCP_H8_S.MaxLength = 255
            Me.columnCP_H9_S.MaxLength = 255
            Me.columnCP_H10_S.MaxLength = 255
            Me.columnCP_H11_S.MaxLength = 255
            Me.columnCP_H12_S.MaxLength = 255
            Me.columnCP_H13_S.MaxLength = 255
            Me.columnCP_H14_S.MaxLength = 255
            Me.columnCP_H1_L.MaxLength = 255
            Me.columnCP_H2_L.MaxLength = 255
            Me.columnCP_H3A_L.MaxLength = 255
            Me.columnCP_H3B_L.MaxLength = 255
            Me.columnCP_H4_L.MaxLength = 255
            Me.columnCP_H5_L.MaxLength = 255
            Me.columnCP_H6_L.MaxLength = 255
            Me.columnCP_H7_L.MaxLength = 255
            Me.columnCP_H8_L.MaxLength = 255
            Me.columnCP_H9_L.MaxLength = 255
            Me.columnCP_H10_L.MaxLength = 255
            Me.columnCP_H11_L.MaxLength = 255
            Me.columnCP_H12_L.MaxLength = 255
            Me.columnCP_H13_L.MaxLength = 255
            Me.columnCP_H14_L.MaxLength = 255
            Me.columnClassEN.MaxLength = 2147483647
            Me.columnSubClass.MaxLength = 2147483647
            Me.columnWaste.MaxLength = 2147483647
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewCALVIVANRow() As CALVIVANRow
            Return CType(Me.NewRow,CALVIVANRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CALVIVANRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CALVIVANRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CALVIVANRowChangedEvent) Is Nothing) Then
                RaiseEvent CALVIVANRowChanged(Me, New CALVIVANRowChangeEvent(CType(e.Row,CALVIVANRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CALVIVANRowChangingEvent) Is Nothing) Then
                RaiseEvent CALVIVANRowChanging(Me, New CALVIVANRowChangeEvent(CType(e.Row,CALVIVANRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CALVIVANRowDeletedEvent) Is Nothing) Then
                RaiseEvent CALVIVANRowDeleted(Me, New CALVIVANRowChangeEvent(CType(e.Row,CALVIVANRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CALVIVANRowDeletingEvent) Is Nothing) Then
                RaiseEvent CALVIVANRowDeleting(Me, New CALVIVANRowChangeEvent(CType(e.Row,CALVIVANRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveCALVIVANRow(ByVal row As CALVIVANRow)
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
            attribute2.FixedValue = "CALVIVANDataTable"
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
    Partial Public Class docEsenzioneDataTable
        Inherits Global.System.Data.TypedTableBase(Of docEsenzioneRow)
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnStato As Global.System.Data.DataColumn
        
        Private columndtDoc As Global.System.Data.DataColumn
        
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
        
        Private columnStatoFisico As Global.System.Data.DataColumn
        
        Private columnUMCI As Global.System.Data.DataColumn
        
        Private columnUMDS As Global.System.Data.DataColumn
        
        Private columnQTA As Global.System.Data.DataColumn
        
        Private columnQTAMax As Global.System.Data.DataColumn
        
        Private columnQTACalc As Global.System.Data.DataColumn
        
        Private columnDivieto As Global.System.Data.DataColumn
        
        Private columnEsenzione As Global.System.Data.DataColumn
        
        Private columnTrasportatore As Global.System.Data.DataColumn
        
        Private columnUltInformazioni As Global.System.Data.DataColumn
        
        Private columnIDCER As Global.System.Data.DataColumn
        
        Private columnIDONU As Global.System.Data.DataColumn
        
        Private columndtCreazione As Global.System.Data.DataColumn
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Testata As Global.System.Data.DataColumn
        
        Private columnGUIDP_Azienda As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "docEsenzione"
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
        Public ReadOnly Property CALVIVANColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCALVIVAN
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CERDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCERDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ONUColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnONU
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ONUDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnONUDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ClasseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnClasse
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property KemlerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKemler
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
        Public ReadOnly Property CTColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCT
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CoefficienteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCoefficiente
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property StatoFisicoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatoFisico
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UMCIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUMCI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UMDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUMDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTAMaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTAMax
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTACalcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTACalc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DivietoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDivieto
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EsenzioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEsenzione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TrasportatoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTrasportatore
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UltInformazioniColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUltInformazioni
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property dtCreazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtCreazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GUIDP_TestataColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_Testata
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property GUIDP_AziendaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_Azienda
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As docEsenzioneRow
            Get
                Return CType(Me.Rows(index),docEsenzioneRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docEsenzioneRowChanging As docEsenzioneRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docEsenzioneRowChanged As docEsenzioneRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docEsenzioneRowDeleting As docEsenzioneRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event docEsenzioneRowDeleted As docEsenzioneRowChangeEventHandler
        
    End Class
    
End Class
