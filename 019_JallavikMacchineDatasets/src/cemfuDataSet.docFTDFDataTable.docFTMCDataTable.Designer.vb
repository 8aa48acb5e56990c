Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docFTDFDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTDFRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUID_Norma As Global.System.Data.DataColumn
        
        Private columndtDoc As Global.System.Data.DataColumn
        
        Private columndtFine As Global.System.Data.DataColumn
        
        Private columnFirma As Global.System.Data.DataColumn
        
        Private columnMansione As Global.System.Data.DataColumn
        
        Private columnMatricola As Global.System.Data.DataColumn
        
        Private columnUso As Global.System.Data.DataColumn
        
        Private columnDenoCommerciale As Global.System.Data.DataColumn
        
        Private columnLuogo As Global.System.Data.DataColumn
        
        Private columnNormeTDS As Global.System.Data.DataColumn
        
        Private columnNormeNDS As Global.System.Data.DataColumn
        
        Private columnMacchine As Global.System.Data.DataColumn
        
        Private columnComponenti As Global.System.Data.DataColumn
        
        Private columnUteNome As Global.System.Data.DataColumn
        
        Private columnUteIndirizzo As Global.System.Data.DataColumn
        
        Private columnUteCitta As Global.System.Data.DataColumn
        
        Private columnUteCAP As Global.System.Data.DataColumn
        
        Private columnUteProvincia As Global.System.Data.DataColumn
        
        Private columnUteNazione As Global.System.Data.DataColumn
        
        Private columnflMandatario As Global.System.Data.DataColumn
        
        Private columnRintracciabilita As Global.System.Data.DataColumn
        
        Private columnRESS As Global.System.Data.DataColumn
        
        Private columnflConforme As Global.System.Data.DataColumn
        
        Private columnLegislazione As Global.System.Data.DataColumn
        
        Private columnTrasmissione As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnGUID = New Global.System.Data.DataColumn("GUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID)
            Me.columnGUID_Norma = New Global.System.Data.DataColumn("GUID_Norma", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID_Norma)
            Me.columndtDoc = New Global.System.Data.DataColumn("dtDoc", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtDoc)
            Me.columndtFine = New Global.System.Data.DataColumn("dtFine", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtFine)
            Me.columnFirma = New Global.System.Data.DataColumn("Firma", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFirma)
            Me.columnMansione = New Global.System.Data.DataColumn("Mansione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMansione)
            Me.columnMatricola = New Global.System.Data.DataColumn("Matricola", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMatricola)
            Me.columnUso = New Global.System.Data.DataColumn("Uso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUso)
            Me.columnDenoCommerciale = New Global.System.Data.DataColumn("DenoCommerciale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDenoCommerciale)
            Me.columnLuogo = New Global.System.Data.DataColumn("Luogo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLuogo)
            Me.columnNormeTDS = New Global.System.Data.DataColumn("NormeTDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeTDS)
            Me.columnNormeNDS = New Global.System.Data.DataColumn("NormeNDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeNDS)
            Me.columnMacchine = New Global.System.Data.DataColumn("Macchine", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchine)
            Me.columnComponenti = New Global.System.Data.DataColumn("Componenti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComponenti)
            Me.columnUteNome = New Global.System.Data.DataColumn("UteNome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUteNome)
            Me.columnUteIndirizzo = New Global.System.Data.DataColumn("UteIndirizzo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUteIndirizzo)
            Me.columnUteCitta = New Global.System.Data.DataColumn("UteCitta", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUteCitta)
            Me.columnUteCAP = New Global.System.Data.DataColumn("UteCAP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUteCAP)
            Me.columnUteProvincia = New Global.System.Data.DataColumn("UteProvincia", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUteProvincia)
            Me.columnUteNazione = New Global.System.Data.DataColumn("UteNazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUteNazione)
            Me.columnflMandatario = New Global.System.Data.DataColumn("flMandatario", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflMandatario)
            Me.columnRintracciabilita = New Global.System.Data.DataColumn("Rintracciabilita", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRintracciabilita)
            Me.columnRESS = New Global.System.Data.DataColumn("RESS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRESS)
            Me.columnflConforme = New Global.System.Data.DataColumn("flConforme", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflConforme)
            Me.columnLegislazione = New Global.System.Data.DataColumn("Legislazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLegislazione)
            Me.columnTrasmissione = New Global.System.Data.DataColumn("Trasmissione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTrasmissione)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnGUID}, true))
            Me.columnGUID.AllowDBNull = false
            Me.columnGUID.Unique = true
            Me.columnFirma.MaxLength = 255
            Me.columnMansione.MaxLength = 255
            Me.columnMatricola.MaxLength = 50
            Me.columnUso.MaxLength = 255
            Me.columnDenoCommerciale.MaxLength = 255
            Me.columnLuogo.MaxLength = 255
            Me.columnNormeTDS.MaxLength = 2147483647
            Me.columnNormeNDS.MaxLength = 2147483647
            Me.columnMacchine.MaxLength = 2147483647
            Me.columnUteNome.MaxLength = 255
            Me.columnUteIndirizzo.MaxLength = 255
            Me.columnUteCitta.MaxLength = 150
            Me.columnUteCAP.MaxLength = 10
            Me.columnUteProvincia.MaxLength = 2
            Me.columnUteNazione.MaxLength = 50
            Me.columnRintracciabilita.MaxLength = 2147483647
            Me.columnRESS.MaxLength = 2147483647
            Me.columnLegislazione.MaxLength = 2147483647
            Me.columnTrasmissione.MaxLength = 50
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewdocFTDFRow() As docFTDFRow
            Return CType(Me.NewRow,docFTDFRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New docFTDFRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(docFTDFRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.docFTDFRowChangedEvent) Is Nothing) Then
                RaiseEvent docFTDFRowChanged(Me, New docFTDFRowChangeEvent(CType(e.Row,docFTDFRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.docFTDFRowChangingEvent) Is Nothing) Then
                RaiseEvent docFTDFRowChanging(Me, New docFTDFRowChangeEvent(CType(e.Row,docFTDFRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.docFTDFRowDeletedEvent) Is Nothing) Then
                RaiseEvent docFTDFRowDeleted(Me, New docFTDFRowChangeEvent(CType(e.Row,docFTDFRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.docFTDFRowDeletingEvent) Is Nothing) Then
                RaiseEvent docFTDFRowDeleting(Me, New docFTDFRowChangeEvent(CType(e.Row,docFTDFRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovedocFTDFRow(ByVal row As docFTDFRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As cemfuDataSet = New cemfuDataSet()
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
            attribute2.FixedValue = "docFTDFDataTable"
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
    Partial Public Class docFTMCDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTMCRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUID_Norma As Global.System.Data.DataColumn
        
        Private columndtDoc As Global.System.Data.DataColumn
        
        Private columndtFine As Global.System.Data.DataColumn
        
        Private columnFirma As Global.System.Data.DataColumn
        
        Private columnMansione As Global.System.Data.DataColumn
        
        Private columnMatricola As Global.System.Data.DataColumn
        
        Private columnUso As Global.System.Data.DataColumn
        
        Private columnDenoCommerciale As Global.System.Data.DataColumn
        
        Private columnMacchine As Global.System.Data.DataColumn
        
        Private columnComponenti As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "docFTMC"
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
        Public ReadOnly Property GUID_NormaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUID_Norma
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property dtDocColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtDoc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property dtFineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtFine
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property FirmaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFirma
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property MansioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMansione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property MatricolaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMatricola
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UsoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUso
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DenoCommercialeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDenoCommerciale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property MacchineColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMacchine
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ComponentiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnComponenti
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As docFTMCRow
            Get
                Return CType(Me.Rows(index),docFTMCRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTMCRowChanging As docFTMCRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTMCRowChanged As docFTMCRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTMCRowDeleting As docFTMCRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTMCRowDeleted As docFTMCRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AdddocFTMCRow(ByVal row As docFTMCRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AdddocFTMCRow(ByVal parentFascicoloTecnicoRowByFK_docFTMC_FascicoloTecnico As FascicoloTecnicoRow, ByVal parentNormaRowByFK_docFTMC_Norma As NormaRow, ByVal dtDoc As Date, ByVal dtFine As Date, ByVal Firma As String, ByVal Mansione As String, ByVal Matricola As String, ByVal Uso As String, ByVal DenoCommerciale As String, ByVal Macchine As String, ByVal Componenti As Integer) As docFTMCRow
            Dim rowdocFTMCRow As docFTMCRow = CType(Me.NewRow,docFTMCRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, dtDoc, dtFine, Firma, Mansione, Matricola, Uso, DenoCommerciale, Macchine, Componenti}
            If (Not (parentFascicoloTecnicoRowByFK_docFTMC_FascicoloTecnico) Is Nothing) Then
                columnValuesArray(0) = parentFascicoloTecnicoRowByFK_docFTMC_FascicoloTecnico(0)
            End If
            If (Not (parentNormaRowByFK_docFTMC_Norma) Is Nothing) Then
                columnValuesArray(1) = parentNormaRowByFK_docFTMC_Norma(0)
            End If
            rowdocFTMCRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocFTMCRow)
            Return rowdocFTMCRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As Global.System.Guid) As docFTMCRow
            Return CType(Me.Rows.Find(New Object() {GUID}),docFTMCRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docFTMCDataTable = CType(MyBase.Clone,docFTMCDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docFTMCDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnGUID = MyBase.Columns("GUID")
            Me.columnGUID_Norma = MyBase.Columns("GUID_Norma")
            Me.columndtDoc = MyBase.Columns("dtDoc")
            Me.columndtFine = MyBase.Columns("dtFine")
            Me.columnFirma = MyBase.Columns("Firma")
            Me.columnMansione = MyBase.Columns("Mansione")
            Me.columnMatricola = MyBase.Columns("Matricola")
            Me.columnUso = MyBase.Columns("Uso")
            Me.columnDenoCommerciale = MyBase.Columns("DenoCommerciale")
            Me.columnMacchine = MyBase.Columns("Macchine")
            Me.columnComponenti = MyBase.Columns("Componenti")
        End Sub
        
    End Class
    
End Class
