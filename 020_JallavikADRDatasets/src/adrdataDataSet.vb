' Typed DataTable classes nested in the adrdataDataSet DataSet give row access, events and XML
' schema support by column and type rather than by name strings. The adrCodiceRestrizioneGalleria
' table builds four columns (ID, CI, DS, Description) when it is constructed, with ID as a
' non-null, unique Long primary key, and it re-reads those columns by name after cloning or
' deserialization. Row changes reach the base DataTable's On* overrides first and are then raised
' again as typed events that wrap the row and its action. Each GetTypedTableSchema, reached by XML
' serialization through XmlSchemaProviderAttribute, describes the table as an inline schema plus a
' diffgram, and adds the dataset's own schema to the caller's XmlSchemaSet unless a byte-equal
' copy is already there.
Option Strict Off
Option Explicit On

Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class adrCodiceClassificazioneDataTable
        Inherits Global.System.Data.TypedTableBase(Of adrCodiceClassificazioneRow)
        
        ''' <summary>
        ''' Builds the XML schema type for adrCodiceClassificazioneDataTable: a sequence of any XML
        ''' Schema content followed by one diffgram element, tagged with the dataset namespace and
        ''' table type name. It also makes sure the caller's schema set holds the dataset schema
        ''' once. On a first call with an empty set the schema is added; a second call with that set
        ''' finds an equal copy and returns without adding another.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As adrdataDataSet = New adrdataDataSet()
            ' Allows zero or more elements from the XML Schema namespace, so an inline schema may
            ' come before the data; Lax validates them only when a definition is known.
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            ' Requires at least one diffgram element, which is the form in which the table's rows
            ' and their change state are written.
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            ' Fixing the namespace attribute to the dataset's namespace lets a reader match the
            ' serialized content to this dataset.
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "adrCodiceClassificazioneDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' The dataset's complete schema is what must end up in xs; its target namespace is the
            ' key for the duplicate check below.
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' Only when xs already has schemas for that namespace is a byte comparison needed;
            ' otherwise the schema is added straight away.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' s1 is written once and holds the serialized dataset schema that each
                    ' candidate is compared against.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        ' Truncating s2 before each write keeps bytes from an earlier, longer
                        ' candidate from staying at the end of the stream.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Streams of different length are passed over without a byte loop; only
                        ' candidates of equal length are compared.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' Both streams advance one byte per test, and the loop stops at the
                            ' end of s1 or at the first pair of bytes that differ.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 is treated as a match, so the existing schema
                            ' is kept and the dataset schema is not added a second time.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' The Finally block runs on the early Return too, so both memory streams are
                    ' closed on every path out of the comparison.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' Reached when the namespace was absent or no candidate matched; the type is returned
            ' after the schema has been registered.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class adrCodiceRestrizioneGalleriaDataTable
        Inherits Global.System.Data.TypedTableBase(Of adrCodiceRestrizioneGalleriaRow)
        
        ''' <summary>
        ''' Cached reference to the ID column. InitClass sets it during construction, and InitVars
        ''' sets it again after Clone or deserialization; IDColumn and the other column properties
        ''' return these fields.
        ''' </summary>
        Private columnID As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Cached reference to the CI column, a String column with no practical length limit.
        ''' </summary>
        Private columnCI As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Cached reference to the DS column, a String column with no practical length limit.
        ''' </summary>
        Private columnDS As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Cached reference to the Description column, a String column with no practical length
        ''' limit.
        ''' </summary>
        Private columnDescription As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Names the table and builds its columns and key. BeginInit and EndInit bracket InitClass,
        ''' so the columns and the constraint are added as a single initialization.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "adrCodiceRestrizioneGalleria"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies only table-level settings from an untyped table, not its columns or rows.
        ''' CaseSensitive, Locale and Namespace are taken only when they differ from the source
        ''' table's DataSet, so settings the source inherited are left to be inherited here. The
        ''' source table must belong to a DataSet, because that DataSet's values are read for each
        ''' comparison.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, so two CultureInfo objects for the same
            ' culture count as equal.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Deserialization constructor: the base rebuilds columns and rows from info, and InitClass
        ''' is not run here, so InitVars must bind the column fields to the restored columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Lets callers reach the ID column without a name lookup, for example to read row values
        ''' by column or to build expressions.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescription
            End Get
        End Property
        
        ''' <summary>
        ''' Same value as Rows.Count; Browsable(false) keeps it out of designer property grids.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Typed indexer over Rows; an index outside 0 to Count-1 fails in the Rows collection. The
        ''' cast holds because NewRowFromBuilder makes every row of this table an
        ''' adrCodiceRestrizioneGalleriaRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As adrCodiceRestrizioneGalleriaRow
            Get
                Return CType(Me.Rows(index),adrCodiceRestrizioneGalleriaRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Raised from OnRowChanging before a row change is applied; Changing and Deleting fire
        ''' before the change, Changed and Deleted after it.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrCodiceRestrizioneGalleriaRowChanging As adrCodiceRestrizioneGalleriaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrCodiceRestrizioneGalleriaRowChanged As adrCodiceRestrizioneGalleriaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrCodiceRestrizioneGalleriaRowDeleting As adrCodiceRestrizioneGalleriaRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event adrCodiceRestrizioneGalleriaRowDeleted As adrCodiceRestrizioneGalleriaRowChangeEventHandler
        
        ''' <summary>
        ''' The row must come from this table's NewRow or NewadrCodiceRestrizioneGalleriaRow. Adding
        ''' it enforces the unique, non-null ID.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddadrCodiceRestrizioneGalleriaRow(ByVal row As adrCodiceRestrizioneGalleriaRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Creates, fills and adds a row in one call. The values go into ItemArray by position, so
        ''' their order must match the column order in InitClass: ID, CI, DS, Description. Adding ID
        ''' 5 when a row with ID 5 already exists breaks the unique constraint and the row is not
        ''' added.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddadrCodiceRestrizioneGalleriaRow(ByVal ID As Long, ByVal CI As String, ByVal DS As String, ByVal Description As String) As adrCodiceRestrizioneGalleriaRow
            Dim rowadrCodiceRestrizioneGalleriaRow As adrCodiceRestrizioneGalleriaRow = CType(Me.NewRow,adrCodiceRestrizioneGalleriaRow)
            Dim columnValuesArray() As Object = New Object() {ID, CI, DS, Description}
            rowadrCodiceRestrizioneGalleriaRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowadrCodiceRestrizioneGalleriaRow)
            Return rowadrCodiceRestrizioneGalleriaRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByID(ByVal ID As Long) As adrCodiceRestrizioneGalleriaRow
            ' Rows.Find searches by primary key, which the constraint set in InitClass puts on ID;
            ' it returns Nothing when no row has that ID.
            Return CType(Me.Rows.Find(New Object() {ID}),adrCodiceRestrizioneGalleriaRow)
        End Function
        
        ''' <summary>
        ''' The base Clone copies structure only, with no rows, into an instance obtained through
        ''' CreateInstance. InitVars then points the column fields at the columns that the clone
        ''' really holds.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As adrCodiceRestrizioneGalleriaDataTable = CType(MyBase.Clone,adrCodiceRestrizioneGalleriaDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New adrCodiceRestrizioneGalleriaDataTable()
        End Function
        
        ''' <summary>
        ''' Looks up each column by name; if a name is missing from Columns, the matching field
        ''' becomes Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnCI = MyBase.Columns("CI")
            Me.columnDS = MyBase.Columns("DS")
            Me.columnDescription = MyBase.Columns("Description")
        End Sub
        
        ''' <summary>
        ''' Defines the schema. Columns are added in the order that ItemArray expects, then the
        ''' primary key and the column limits are set.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnCI = New Global.System.Data.DataColumn("CI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCI)
            Me.columnDS = New Global.System.Data.DataColumn("DS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDS)
            Me.columnDescription = New Global.System.Data.DataColumn("Description", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescription)
            ' Passing true marks the constraint as the primary key, which sets PrimaryKey to ID
            ' and is what FindByID relies on.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            ' A row whose ID is still DBNull is rejected when it is added to the table.
            Me.columnID.AllowDBNull = false
            Me.columnID.Unique = true
            ' 2147483647 is Integer.MaxValue, so string length is not limited in practice.
            Me.columnCI.MaxLength = 2147483647
            Me.columnDS.MaxLength = 2147483647
            Me.columnDescription.MaxLength = 2147483647
        End Sub
        
        ''' <summary>
        ''' Returns a detached row that holds the column defaults; it is not part of Rows until it
        ''' is passed to AddadrCodiceRestrizioneGalleriaRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewadrCodiceRestrizioneGalleriaRow() As adrCodiceRestrizioneGalleriaRow
            Return CType(Me.NewRow,adrCodiceRestrizioneGalleriaRow)
        End Function
        
        ''' <summary>
        ''' The base NewRow goes through this factory, which is why every NewRow result can be cast
        ''' to adrCodiceRestrizioneGalleriaRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New adrCodiceRestrizioneGalleriaRow(builder)
        End Function
        
        ''' <summary>
        ''' Tells the base class the row type, which it uses to size its row arrays.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(adrCodiceRestrizioneGalleriaRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first so that untyped RowChanged listeners are notified; the typed
        ''' event follows only when a handler is attached, which avoids building the wrapper for
        ''' nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.adrCodiceRestrizioneGalleriaRowChangedEvent) Is Nothing) Then
                RaiseEvent adrCodiceRestrizioneGalleriaRowChanged(Me, New adrCodiceRestrizioneGalleriaRowChangeEvent(CType(e.Row,adrCodiceRestrizioneGalleriaRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Raised before the change is committed, so a handler that throws here stops the change
        ''' from being applied.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.adrCodiceRestrizioneGalleriaRowChangingEvent) Is Nothing) Then
                RaiseEvent adrCodiceRestrizioneGalleriaRowChanging(Me, New adrCodiceRestrizioneGalleriaRowChangeEvent(CType(e.Row,adrCodiceRestrizioneGalleriaRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Called after a row has been marked deleted; e.Row is still the deleted row object.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.adrCodiceRestrizioneGalleriaRowDeletedEvent) Is Nothing) Then
                RaiseEvent adrCodiceRestrizioneGalleriaRowDeleted(Me, New adrCodiceRestrizioneGalleriaRowChangeEvent(CType(e.Row,adrCodiceRestrizioneGalleriaRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Fires before deletion, so handlers still see the row's current values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.adrCodiceRestrizioneGalleriaRowDeletingEvent) Is Nothing) Then
                RaiseEvent adrCodiceRestrizioneGalleriaRowDeleting(Me, New adrCodiceRestrizioneGalleriaRowChangeEvent(CType(e.Row,adrCodiceRestrizioneGalleriaRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so no deletion is left to pass on in a later update.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveadrCodiceRestrizioneGalleriaRow(ByVal row As adrCodiceRestrizioneGalleriaRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Same logic as the other GetTypedTableSchema, but the tableTypeName attribute names
        ''' adrCodiceRestrizioneGalleriaDataTable; the dataset schema is still added to xs at most
        ''' once per equal copy.
        ''' </summary>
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
            ' This fixed name is what identifies the table class when the schema is read back.
            attribute2.FixedValue = "adrCodiceRestrizioneGalleriaDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    ' Every schema in xs under the dataset's namespace is a candidate, and the
                    ' first equal one ends the search.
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
            ' No equal copy was found, so the dataset schema is registered before the table type
            ' is returned.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class adrDisposizioniSpecialiDataTable
        Inherits Global.System.Data.TypedTableBase(Of adrDisposizioniSpecialiRow)
        
        ''' <summary>
        ''' Sets the table name to adrDisposizioniSpeciali and runs InitClass between BeginInit and
        ''' EndInit, as the other typed tables do.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "adrDisposizioniSpeciali"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' As with the other typed tables, only settings that differ from the source table's
        ''' DataSet are copied, together with Prefix and MinimumCapacity; the source must belong to
        ''' a DataSet.
        ''' </summary>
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
        
    End Class
    
End Class
