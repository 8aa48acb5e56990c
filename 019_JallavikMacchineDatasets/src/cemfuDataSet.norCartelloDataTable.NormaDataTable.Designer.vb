Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class norCartelloDataTable
        Inherits Global.System.Data.TypedTableBase(Of norCartelloRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Societa As Global.System.Data.DataColumn
        
        Private columnGUIDF_fraBlob As Global.System.Data.DataColumn
        
        Private columnTipo As Global.System.Data.DataColumn
        
        Private columnSYS As Global.System.Data.DataColumn
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnNodoSX As Global.System.Data.DataColumn
        
        Private columnNodoDX As Global.System.Data.DataColumn
        
        Private columnTitolo As Global.System.Data.DataColumn
        
        Private columnDS As Global.System.Data.DataColumn
        
        Private columnNumerazioneInterna As Global.System.Data.DataColumn
        
        Private columnNumerazioneInternaCopia As Global.System.Data.DataColumn
        
        Private columnTipoNumerazione As Global.System.Data.DataColumn
        
        Private columnflCIPersonalizzato As Global.System.Data.DataColumn
        
        Private columnSeparatore As Global.System.Data.DataColumn
        
        Private columnGruppoTematico As Global.System.Data.DataColumn
        
        Private columnScheda As Global.System.Data.DataColumn
        
        Private columnNormeRiferimento As Global.System.Data.DataColumn
        
        Private columnLocalizzazione As Global.System.Data.DataColumn
        
        Private columnStato As Global.System.Data.DataColumn
        
        Private columnGUIDP_norCartelloMaster As Global.System.Data.DataColumn
        
        Private columnGUIDP_Raccolta As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norCartelloRowChanged As norCartelloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norCartelloRowDeleting As norCartelloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norCartelloRowDeleted As norCartelloRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddnorCartelloRow(ByVal row As norCartelloRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddnorCartelloRow( _
                    ByVal parentStatisticheRowByFK_norCartello_Statistiche As StatisticheRow,  _
                    ByVal parentSocietaRowByFK_norCartello_Societa As SocietaRow,  _
                    ByVal parentfraBLOBRowByFK_norCartello_fraBLOB As fraBLOBRow,  _
                    ByVal Tipo As String,  _
                    ByVal SYS As Boolean,  _
                    ByVal CI As String,  _
                    ByVal NodoSX As Integer,  _
                    ByVal NodoDX As Integer,  _
                    ByVal Titolo As String,  _
                    ByVal DS As String,  _
                    ByVal NumerazioneInterna As Integer,  _
                    ByVal NumerazioneInternaCopia As Integer,  _
                    ByVal TipoNumerazione As String,  _
                    ByVal flCIPersonalizzato As Boolean,  _
                    ByVal Separatore As String,  _
                    ByVal GruppoTematico As String,  _
                    ByVal Scheda As Short,  _
                    ByVal NormeRiferimento As String,  _
                    ByVal Localizzazione As String,  _
                    ByVal Stato As String,  _
                    ByVal GUIDP_norCartelloMaster As Global.System.Guid,  _
                    ByVal parentRaccoltaRowByFK_norCartello_Raccolta As RaccoltaRow) As norCartelloRow
            Dim rownorCartelloRow As norCartelloRow = CType(Me.NewRow,norCartelloRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, Nothing, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, DS, NumerazioneInterna, NumerazioneInternaCopia, TipoNumerazione, flCIPersonalizzato, Separatore, GruppoTematico, Scheda, NormeRiferimento, Localizzazione, Stato, GUIDP_norCartelloMaster, Nothing}
            If (Not (parentStatisticheRowByFK_norCartello_Statistiche) Is Nothing) Then
                columnValuesArray(0) = parentStatisticheRowByFK_norCartello_Statistiche(0)
            End If
            If (Not (parentSocietaRowByFK_norCartello_Societa) Is Nothing) Then
                columnValuesArray(1) = parentSocietaRowByFK_norCartello_Societa(0)
            End If
            If (Not (parentfraBLOBRowByFK_norCartello_fraBLOB) Is Nothing) Then
                columnValuesArray(2) = parentfraBLOBRowByFK_norCartello_fraBLOB(0)
            End If
            If (Not (parentRaccoltaRowByFK_norCartello_Raccolta) Is Nothing) Then
                columnValuesArray(21) = parentRaccoltaRowByFK_norCartello_Raccolta(0)
            End If
            rownorCartelloRow.ItemArray = columnValuesArray
            Me.Rows.Add(rownorCartelloRow)
            Return rownorCartelloRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As Global.System.Guid) As norCartelloRow
            Return CType(Me.Rows.Find(New Object() {GUID}),norCartelloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As norCartelloDataTable = CType(MyBase.Clone,norCartelloDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New norCartelloDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnGUID = MyBase.Columns("GUID")
            Me.columnGUIDP_Societa = MyBase.Columns("GUIDP_Societa")
            Me.columnGUIDF_fraBlob = MyBase.Columns("GUIDF_fraBlob")
            Me.columnTipo = MyBase.Columns("Tipo")
            Me.columnSYS = MyBase.Columns("SYS")
            Me.columnCI = MyBase.Columns("CI")
            Me.columnNodoSX = MyBase.Columns("NodoSX")
            Me.columnNodoDX = MyBase.Columns("NodoDX")
            Me.columnTitolo = MyBase.Columns("Titolo")
            Me.columnDS = MyBase.Columns("DS")
            Me.columnNumerazioneInterna = MyBase.Columns("NumerazioneInterna")
            Me.columnNumerazioneInternaCopia = MyBase.Columns("NumerazioneInternaCopia")
            Me.columnTipoNumerazione = MyBase.Columns("TipoNumerazione")
            Me.columnflCIPersonalizzato = MyBase.Columns("flCIPersonalizzato")
            Me.columnSeparatore = MyBase.Columns("Separatore")
            Me.columnGruppoTematico = MyBase.Columns("GruppoTematico")
            Me.columnScheda = MyBase.Columns("Scheda")
            Me.columnNormeRiferimento = MyBase.Columns("NormeRiferimento")
            Me.columnLocalizzazione = MyBase.Columns("Localizzazione")
            Me.columnStato = MyBase.Columns("Stato")
            Me.columnGUIDP_norCartelloMaster = MyBase.Columns("GUIDP_norCartelloMaster")
            Me.columnGUIDP_Raccolta = MyBase.Columns("GUIDP_Raccolta")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnGUID = New Global.System.Data.DataColumn("GUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID)
            Me.columnGUIDP_Societa = New Global.System.Data.DataColumn("GUIDP_Societa", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Societa)
            Me.columnGUIDF_fraBlob = New Global.System.Data.DataColumn("GUIDF_fraBlob", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDF_fraBlob)
            Me.columnTipo = New Global.System.Data.DataColumn("Tipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipo)
            Me.columnSYS = New Global.System.Data.DataColumn("SYS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSYS)
            Me.columnCI = New Global.System.Data.DataColumn("CI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCI)
            Me.columnNodoSX = New Global.System.Data.DataColumn("NodoSX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNodoSX)
            Me.columnNodoDX = New Global.System.Data.DataColumn("NodoDX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNodoDX)
            Me.columnTitolo = New Global.System.Data.DataColumn("Titolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitolo)
            Me.columnDS = New Global.System.Data.DataColumn("DS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDS)
            Me.columnNumerazioneInterna = New Global.System.Data.DataColumn("NumerazioneInterna", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumerazioneInterna)
            Me.columnNumerazioneInternaCopia = New Global.System.Data.DataColumn("NumerazioneInternaCopia", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumerazioneInternaCopia)
            Me.columnTipoNumerazione = New Global.System.Data.DataColumn("TipoNumerazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoNumerazione)
            Me.columnflCIPersonalizzato = New Global.System.Data.DataColumn("flCIPersonalizzato", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflCIPersonalizzato)
            Me.columnSeparatore = New Global.System.Data.DataColumn("Separatore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSeparatore)
            Me.columnGruppoTematico = New Global.System.Data.DataColumn("GruppoTematico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGruppoTematico)
            Me.columnScheda = New Global.System.Data.DataColumn("Scheda", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnScheda)
            Me.columnNormeRiferimento = New Global.System.Data.DataColumn("NormeRiferimento", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeRiferimento)
            Me.columnLocalizzazione = New Global.System.Data.DataColumn("Localizzazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocalizzazione)
            Me.columnStato = New Global.System.Data.DataColumn("Stato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStato)
            Me.columnGUIDP_norCartelloMaster = New Global.System.Data.DataColumn("GUIDP_norCartelloMaster", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_norCartelloMaster)
            Me.columnGUIDP_Raccolta = New Global.System.Data.DataColumn("GUIDP_Raccolta", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Raccolta)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnGUID}, true))
            Me.columnGUID.AllowDBNull = false
            Me.columnGUID.Unique = true
            Me.columnTipo.MaxLength = 3
            Me.columnCI.MaxLength = 20
            Me.columnTitolo.MaxLength = 2147483647
            Me.columnDS.MaxLength = 2147483647
            Me.columnNumerazioneInterna.AllowDBNull = false
            Me.columnNumerazioneInternaCopia.AllowDBNull = false
            Me.columnTipoNumerazione.MaxLength = 3
            Me.columnSeparatore.MaxLength = 5
            Me.columnGruppoTematico.MaxLength = 2147483647
            Me.columnNormeRiferimento.MaxLength = 2147483647
            Me.columnLocalizzazione.MaxLength = 4
            Me.columnStato.MaxLength = 3
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewnorCartelloRow() As norCartelloRow
            Return CType(Me.NewRow,norCartelloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New norCartelloRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(norCartelloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent norCartelloRowChanged(Me, New norCartelloRowChangeEvent(CType(e.Row,norCartelloRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent norCartelloRowChanging(Me, New norCartelloRowChangeEvent(CType(e.Row,norCartelloRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent norCartelloRowDeleted(Me, New norCartelloRowChangeEvent(CType(e.Row,norCartelloRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent norCartelloRowDeleting(Me, New norCartelloRowChangeEvent(CType(e.Row,norCartelloRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovenorCartelloRow(ByVal row As norCartelloRow)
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
            attribute2.FixedValue = "norCartelloDataTable"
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
    Partial Public Class NormaDataTable
        Inherits Global.System.Data.TypedTableBase(Of NormaRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Societa As Global.System.Data.DataColumn
        
        Private columnTipo As Global.System.Data.DataColumn
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnDS As Global.System.Data.DataColumn
        
        Private columnSYS As Global.System.Data.DataColumn
        
        Private columnArea As Global.System.Data.DataColumn
        
        Private columnIcona As Global.System.Data.DataColumn
        
        Private columnflObsoleto As Global.System.Data.DataColumn
        
        Private columnLocalizzazione As Global.System.Data.DataColumn
        
        Private columnTipoCheckList As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Norma"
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
        Public ReadOnly Property GUIDP_SocietaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_Societa
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property DSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SYSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSYS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property AreaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArea
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property IconaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIcona
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property flObsoletoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflObsoleto
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property LocalizzazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocalizzazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TipoCheckListColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTipoCheckList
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As NormaRow
            Get
                Return CType(Me.Rows(index),NormaRow)
            End Get
        End Property
        
    End Class
    
End Class
