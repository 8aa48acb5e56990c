Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class norPericoloDataTable
        Inherits Global.System.Data.TypedTableBase(Of norPericoloRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Societa As Global.System.Data.DataColumn
        
        Private columnTipo As Global.System.Data.DataColumn
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnNodoSX As Global.System.Data.DataColumn
        
        Private columnNodoDX As Global.System.Data.DataColumn
        
        Private columnTitolo As Global.System.Data.DataColumn
        
        Private columnDS As Global.System.Data.DataColumn
        
        Private columnSYS As Global.System.Data.DataColumn
        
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
        
        Private columnGUIDP_norPericoloMaster As Global.System.Data.DataColumn
        
        Private columnGUIDP_Raccolta As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norPericoloRowChanging As norPericoloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norPericoloRowChanged As norPericoloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norPericoloRowDeleting As norPericoloRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event norPericoloRowDeleted As norPericoloRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddnorPericoloRow(ByVal row As norPericoloRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddnorPericoloRow(ByVal parentStatisticheRowByFK_norPericolo_Statistiche As StatisticheRow, ByVal parentSocietaRowByFK_norPericolo_Societa As SocietaRow, ByVal Tipo As String, ByVal CI As String, ByVal NodoSX As Integer, ByVal NodoDX As Integer, ByVal Titolo As String, ByVal DS As String, ByVal SYS As Boolean, ByVal NumerazioneInterna As Integer, ByVal NumerazioneInternaCopia As Integer, ByVal TipoNumerazione As String, ByVal flCIPersonalizzato As Boolean, ByVal Separatore As String, ByVal GruppoTematico As String, ByVal Scheda As Short, ByVal NormeRiferimento As String, ByVal Localizzazione As String, ByVal Stato As String, ByVal GUIDP_norPericoloMaster As Global.System.Guid, ByVal parentRaccoltaRowByFK_norPericolo_Raccolta As RaccoltaRow) As norPericoloRow
            Dim rownorPericoloRow As norPericoloRow = CType(Me.NewRow,norPericoloRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, Tipo, CI, NodoSX, NodoDX, Titolo, DS, SYS, NumerazioneInterna, NumerazioneInternaCopia, TipoNumerazione, flCIPersonalizzato, Separatore, GruppoTematico, Scheda, NormeRiferimento, Localizzazione, Stato, GUIDP_norPericoloMaster, Nothing}
            If (Not (parentStatisticheRowByFK_norPericolo_Statistiche) Is Nothing) Then
                columnValuesArray(0) = parentStatisticheRowByFK_norPericolo_Statistiche(0)
            End If
            If (Not (parentSocietaRowByFK_norPericolo_Societa) Is Nothing) Then
                columnValuesArray(1) = parentSocietaRowByFK_norPericolo_Societa(0)
            End If
            If (Not (parentRaccoltaRowByFK_norPericolo_Raccolta) Is Nothing) Then
                columnValuesArray(20) = parentRaccoltaRowByFK_norPericolo_Raccolta(0)
            End If
            rownorPericoloRow.ItemArray = columnValuesArray
            Me.Rows.Add(rownorPericoloRow)
            Return rownorPericoloRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As Global.System.Guid) As norPericoloRow
            Return CType(Me.Rows.Find(New Object() {GUID}),norPericoloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As norPericoloDataTable = CType(MyBase.Clone,norPericoloDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New norPericoloDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnGUID = MyBase.Columns("GUID")
            Me.columnGUIDP_Societa = MyBase.Columns("GUIDP_Societa")
            Me.columnTipo = MyBase.Columns("Tipo")
            Me.columnCI = MyBase.Columns("CI")
            Me.columnNodoSX = MyBase.Columns("NodoSX")
            Me.columnNodoDX = MyBase.Columns("NodoDX")
            Me.columnTitolo = MyBase.Columns("Titolo")
            Me.columnDS = MyBase.Columns("DS")
            Me.columnSYS = MyBase.Columns("SYS")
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
            Me.columnGUIDP_norPericoloMaster = MyBase.Columns("GUIDP_norPericoloMaster")
            Me.columnGUIDP_Raccolta = MyBase.Columns("GUIDP_Raccolta")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnGUID = New Global.System.Data.DataColumn("GUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUID)
            Me.columnGUIDP_Societa = New Global.System.Data.DataColumn("GUIDP_Societa", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Societa)
            Me.columnTipo = New Global.System.Data.DataColumn("Tipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipo)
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
            Me.columnSYS = New Global.System.Data.DataColumn("SYS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSYS)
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
            Me.columnGUIDP_norPericoloMaster = New Global.System.Data.DataColumn("GUIDP_norPericoloMaster", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_norPericoloMaster)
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
        Public Function NewnorPericoloRow() As norPericoloRow
            Return CType(Me.NewRow,norPericoloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New norPericoloRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(norPericoloRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.norPericoloRowChangedEvent) Is Nothing) Then
                RaiseEvent norPericoloRowChanged(Me, New norPericoloRowChangeEvent(CType(e.Row,norPericoloRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.norPericoloRowChangingEvent) Is Nothing) Then
                RaiseEvent norPericoloRowChanging(Me, New norPericoloRowChangeEvent(CType(e.Row,norPericoloRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.norPericoloRowDeletedEvent) Is Nothing) Then
                RaiseEvent norPericoloRowDeleted(Me, New norPericoloRowChangeEvent(CType(e.Row,norPericoloRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.norPericoloRowDeletingEvent) Is Nothing) Then
                RaiseEvent norPericoloRowDeleting(Me, New norPericoloRowChangeEvent(CType(e.Row,norPericoloRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovenorPericoloRow(ByVal row As norPericoloRow)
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
            attribute2.FixedValue = "norPericoloDataTable"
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
    Partial Public Class ProgettoDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProgettoRow)
        
        Private columnGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_Azienda As Global.System.Data.DataColumn
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnStato As Global.System.Data.DataColumn
        
        Private columnDS As Global.System.Data.DataColumn
        
        Private columndtInizio As Global.System.Data.DataColumn
        
        Private columndtFine As Global.System.Data.DataColumn
        
        Private columndtScadenza As Global.System.Data.DataColumn
        
        Private columnflLinea As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Progetto"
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
        Public ReadOnly Property GUIDP_AziendaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnGUIDP_Azienda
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
        Public ReadOnly Property StatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStato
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
        Public ReadOnly Property dtInizioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtInizio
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
        Public ReadOnly Property dtScadenzaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndtScadenza
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property flLineaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnflLinea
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProgettoRow
            Get
                Return CType(Me.Rows(index),ProgettoRow)
            End Get
        End Property
        
    End Class
    
End Class
