Option Strict Off
Option Explicit On

Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ONUfts_contentDataTable
        Inherits Global.System.Data.TypedTableBase(Of ONUfts_contentRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columndocid = MyBase.Columns("docid")
            Me.columnc0ID = MyBase.Columns("c0ID")
            Me.columnc1ONU = MyBase.Columns("c1ONU")
            Me.columnc2ONUDS = MyBase.Columns("c2ONUDS")
            Me.columnc3Classe = MyBase.Columns("c3Classe")
            Me.columnc4CodiceClassificazione = MyBase.Columns("c4CodiceClassificazione")
            Me.columnc5GI = MyBase.Columns("c5GI")
            Me.columnc6Kemler = MyBase.Columns("c6Kemler")
            Me.columnc7Etichetta1 = MyBase.Columns("c7Etichetta1")
            Me.columnc8Etichetta2 = MyBase.Columns("c8Etichetta2")
            Me.columnc9Etichetta3 = MyBase.Columns("c9Etichetta3")
            Me.columnc10Etichetta4 = MyBase.Columns("c10Etichetta4")
            Me.columnc11DisposizioniSpeciali = MyBase.Columns("c11DisposizioniSpeciali")
            Me.columnc12QTALimitate = MyBase.Columns("c12QTALimitate")
            Me.columnc13QTAEsenti = MyBase.Columns("c13QTAEsenti")
            Me.columnc14ImballaggioIstruzioni = MyBase.Columns("c14ImballaggioIstruzioni")
            Me.columnc15ImballaggioDisposizioniSpeciali = MyBase.Columns("c15ImballaggioDisposizioniSpeciali")
            Me.columnc16ImballaggioDisposizioniInComune = MyBase.Columns("c16ImballaggioDisposizioniInComune")
            Me.columnc17CisterneIstruzioni = MyBase.Columns("c17CisterneIstruzioni")
            Me.columnc18CisterneDisposizioniSpeciali = MyBase.Columns("c18CisterneDisposizioniSpeciali")
            Me.columnc19CisterneADRCodice = MyBase.Columns("c19CisterneADRCodice")
            Me.columnc20CisterneADRDisposizioniSpeciali = MyBase.Columns("c20CisterneADRDisposizioniSpeciali")
            Me.columnc21VeicoliTrasportoInCisterna = MyBase.Columns("c21VeicoliTrasportoInCisterna")
            Me.columnc22CT = MyBase.Columns("c22CT")
            Me.columnc23CodiceRestrizioneGalleria = MyBase.Columns("c23CodiceRestrizioneGalleria")
            Me.columnc24DisposizioniSpecialiColli = MyBase.Columns("c24DisposizioniSpecialiColli")
            Me.columnc25DisposizioniSpecialiRinfusa = MyBase.Columns("c25DisposizioniSpecialiRinfusa")
            Me.columnc26DisposizioniSpecialiCaricoScarico = MyBase.Columns("c26DisposizioniSpecialiCaricoScarico")
            Me.columnc27DisposizioniSpecialiEsercizio = MyBase.Columns("c27DisposizioniSpecialiEsercizio")
            Me.columnc28Coefficiente = MyBase.Columns("c28Coefficiente")
            Me.columnc29QTAMax = MyBase.Columns("c29QTAMax")
            Me.columnc30Divieto = MyBase.Columns("c30Divieto")
            Me.columnc31Description = MyBase.Columns("c31Description")
            Me.columnc32IDRevisione = MyBase.Columns("c32IDRevisione")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columndocid = New Global.System.Data.DataColumn("docid", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndocid)
            Me.columnc0ID = New Global.System.Data.DataColumn("c0ID", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc0ID)
            Me.columnc1ONU = New Global.System.Data.DataColumn("c1ONU", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc1ONU)
            Me.columnc2ONUDS = New Global.System.Data.DataColumn("c2ONUDS", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc2ONUDS)
            Me.columnc3Classe = New Global.System.Data.DataColumn("c3Classe", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc3Classe)
            Me.columnc4CodiceClassificazione = New Global.System.Data.DataColumn("c4CodiceClassificazione", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc4CodiceClassificazione)
            Me.columnc5GI = New Global.System.Data.DataColumn("c5GI", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc5GI)
            Me.columnc6Kemler = New Global.System.Data.DataColumn("c6Kemler", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc6Kemler)
            Me.columnc7Etichetta1 = New Global.System.Data.DataColumn("c7Etichetta1", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc7Etichetta1)
            Me.columnc8Etichetta2 = New Global.System.Data.DataColumn("c8Etichetta2", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc8Etichetta2)
            Me.columnc9Etichetta3 = New Global.System.Data.DataColumn("c9Etichetta3", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc9Etichetta3)
            Me.columnc10Etichetta4 = New Global.System.Data.DataColumn("c10Etichetta4", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc10Etichetta4)
            Me.columnc11DisposizioniSpeciali = New Global.System.Data.DataColumn("c11DisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc11DisposizioniSpeciali)
            Me.columnc12QTALimitate = New Global.System.Data.DataColumn("c12QTALimitate", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc12QTALimitate)
            Me.columnc13QTAEsenti = New Global.System.Data.DataColumn("c13QTAEsenti", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc13QTAEsenti)
            Me.columnc14ImballaggioIstruzioni = New Global.System.Data.DataColumn("c14ImballaggioIstruzioni", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc14ImballaggioIstruzioni)
            Me.columnc15ImballaggioDisposizioniSpeciali = New Global.System.Data.DataColumn("c15ImballaggioDisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc15ImballaggioDisposizioniSpeciali)
            Me.columnc16ImballaggioDisposizioniInComune = New Global.System.Data.DataColumn("c16ImballaggioDisposizioniInComune", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc16ImballaggioDisposizioniInComune)
            Me.columnc17CisterneIstruzioni = New Global.System.Data.DataColumn("c17CisterneIstruzioni", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc17CisterneIstruzioni)
            Me.columnc18CisterneDisposizioniSpeciali = New Global.System.Data.DataColumn("c18CisterneDisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc18CisterneDisposizioniSpeciali)
            Me.columnc19CisterneADRCodice = New Global.System.Data.DataColumn("c19CisterneADRCodice", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc19CisterneADRCodice)
            Me.columnc20CisterneADRDisposizioniSpeciali = New Global.System.Data.DataColumn("c20CisterneADRDisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc20CisterneADRDisposizioniSpeciali)
            Me.columnc21VeicoliTrasportoInCisterna = New Global.System.Data.DataColumn("c21VeicoliTrasportoInCisterna", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc21VeicoliTrasportoInCisterna)
            Me.columnc22CT = New Global.System.Data.DataColumn("c22CT", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc22CT)
            Me.columnc23CodiceRestrizioneGalleria = New Global.System.Data.DataColumn("c23CodiceRestrizioneGalleria", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc23CodiceRestrizioneGalleria)
            Me.columnc24DisposizioniSpecialiColli = New Global.System.Data.DataColumn("c24DisposizioniSpecialiColli", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc24DisposizioniSpecialiColli)
            Me.columnc25DisposizioniSpecialiRinfusa = New Global.System.Data.DataColumn("c25DisposizioniSpecialiRinfusa", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc25DisposizioniSpecialiRinfusa)
            Me.columnc26DisposizioniSpecialiCaricoScarico = New Global.System.Data.DataColumn("c26DisposizioniSpecialiCaricoScarico", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc26DisposizioniSpecialiCaricoScarico)
            Me.columnc27DisposizioniSpecialiEsercizio = New Global.System.Data.DataColumn("c27DisposizioniSpecialiEsercizio", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc27DisposizioniSpecialiEsercizio)
            Me.columnc28Coefficiente = New Global.System.Data.DataColumn("c28Coefficiente", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc28Coefficiente)
            Me.columnc29QTAMax = New Global.System.Data.DataColumn("c29QTAMax", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc29QTAMax)
            Me.columnc30Divieto = New Global.System.Data.DataColumn("c30Divieto", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc30Divieto)
            Me.columnc31Description = New Global.System.Data.DataColumn("c31Description", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc31Description)
            Me.columnc32IDRevisione = New Global.System.Data.DataColumn("c32IDRevisione", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc32IDRevisione)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columndocid}, true))
            Me.columndocid.AllowDBNull = false
            Me.columndocid.Unique = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewONUfts_contentRow() As ONUfts_contentRow
            Return CType(Me.NewRow,ONUfts_contentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ONUfts_contentRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ONUfts_contentRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ONUfts_contentRowChangedEvent) Is Nothing) Then
                RaiseEvent ONUfts_contentRowChanged(Me, New ONUfts_contentRowChangeEvent(CType(e.Row,ONUfts_contentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ONUfts_contentRowChangingEvent) Is Nothing) Then
                RaiseEvent ONUfts_contentRowChanging(Me, New ONUfts_contentRowChangeEvent(CType(e.Row,ONUfts_contentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ONUfts_contentRowDeletedEvent) Is Nothing) Then
                RaiseEvent ONUfts_contentRowDeleted(Me, New ONUfts_contentRowChangeEvent(CType(e.Row,ONUfts_contentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ONUfts_contentRowDeletingEvent) Is Nothing) Then
                RaiseEvent ONUfts_contentRowDeleting(Me, New ONUfts_contentRowChangeEvent(CType(e.Row,ONUfts_contentRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveONUfts_contentRow(ByVal row As ONUfts_contentRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As adrdataDataSet = New adrdataDataSet()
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
            attribute2.FixedValue = "ONUfts_contentDataTable"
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
    Partial Public Class ONUfts_docsizeDataTable
        Inherits Global.System.Data.TypedTableBase(Of ONUfts_docsizeRow)
        
        Private columndocid As Global.System.Data.DataColumn
        
        Private columnsize As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ONUfts_docsize"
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
        Public ReadOnly Property docidColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndocid
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property sizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnsize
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ONUfts_docsizeRow
            Get
                Return CType(Me.Rows(index),ONUfts_docsizeRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUfts_docsizeRowChanging As ONUfts_docsizeRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUfts_docsizeRowChanged As ONUfts_docsizeRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUfts_docsizeRowDeleting As ONUfts_docsizeRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUfts_docsizeRowDeleted As ONUfts_docsizeRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddONUfts_docsizeRow(ByVal row As ONUfts_docsizeRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddONUfts_docsizeRow(ByVal docid As Long, ByVal size() As Byte) As ONUfts_docsizeRow
            Dim rowONUfts_docsizeRow As ONUfts_docsizeRow = CType(Me.NewRow,ONUfts_docsizeRow)
            Dim columnValuesArray() As Object = New Object() {docid, size}
            rowONUfts_docsizeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowONUfts_docsizeRow)
            Return rowONUfts_docsizeRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindBydocid(ByVal docid As Long) As ONUfts_docsizeRow
            Return CType(Me.Rows.Find(New Object() {docid}),ONUfts_docsizeRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ONUfts_docsizeDataTable = CType(MyBase.Clone,ONUfts_docsizeDataTable)
            cln.InitVars
            Return cln
        End Function
        
    End Class
    
End Class
