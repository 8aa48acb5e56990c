Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docFTVR2ViewDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTVR2ViewRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function AdddocFTVR2ViewRow(ByVal PericoloGUID As System.Guid, ByVal PericoloTipo As String, ByVal PericoloCI As String, ByVal PericoloTitolo As String, ByVal PericoloScheda As Short, ByVal PericoloDS As String, ByVal PericoloNodoSX As Integer, ByVal PericoloNodoDX As Integer, ByVal SchedaGUID As System.Guid, ByVal SchedaGUIDP_DOC As System.Guid, ByVal NormaGUID As Integer, ByVal SchedaTipo As String, ByVal SchedaApplicabile As Byte, ByVal SchedaConforme As Byte, ByVal SchedaDtScheda As Date, ByVal SchedaFirma As String, ByVal SchedaMansione As String, ByVal ARGUID As System.Guid, ByVal ARCI As String, ByVal CampoGUID As System.Guid, ByVal CampoTipo As String, ByVal CampoFormato As String, ByVal CampoStato As String, ByVal CampoOrdine As Integer, ByVal CampoTitolo As String, ByVal CampoDS As String, ByVal CampoValore As String, ByVal CampoNote As String, ByVal TotCartelli As Integer, ByVal TotNorme As Integer, ByVal TotPericoli As Integer, ByVal TotRequisiti As Integer, ByVal TotAllegati As Integer) As docFTVR2ViewRow
            Dim rowdocFTVR2ViewRow As docFTVR2ViewRow = CType(Me.NewRow,docFTVR2ViewRow)
            Dim columnValuesArray() As Object = New Object() {PericoloGUID, PericoloTipo, PericoloCI, PericoloTitolo, PericoloScheda, PericoloDS, PericoloNodoSX, PericoloNodoDX, SchedaGUID, SchedaGUIDP_DOC, NormaGUID, SchedaTipo, SchedaApplicabile, SchedaConforme, SchedaDtScheda, SchedaFirma, SchedaMansione, ARGUID, ARCI, CampoGUID, CampoTipo, CampoFormato, CampoStato, CampoOrdine, CampoTitolo, CampoDS, CampoValore, CampoNote, TotCartelli, TotNorme, TotPericoli, TotRequisiti, TotAllegati}
            rowdocFTVR2ViewRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocFTVR2ViewRow)
            Return rowdocFTVR2ViewRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docFTVR2ViewDataTable = CType(MyBase.Clone,docFTVR2ViewDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docFTVR2ViewDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnPericoloGUID = MyBase.Columns("PericoloGUID")
            Me.columnPericoloTipo = MyBase.Columns("PericoloTipo")
            Me.columnPericoloCI = MyBase.Columns("PericoloCI")
            Me.columnPericoloTitolo = MyBase.Columns("PericoloTitolo")
            Me.columnPericoloScheda = MyBase.Columns("PericoloScheda")
            Me.columnPericoloDS = MyBase.Columns("PericoloDS")
            Me.columnPericoloNodoSX = MyBase.Columns("PericoloNodoSX")
            Me.columnPericoloNodoDX = MyBase.Columns("PericoloNodoDX")
            Me.columnSchedaGUID = MyBase.Columns("SchedaGUID")
            Me.columnSchedaGUIDP_DOC = MyBase.Columns("SchedaGUIDP_DOC")
            Me.columnNormaGUID = MyBase.Columns("NormaGUID")
            Me.columnSchedaTipo = MyBase.Columns("SchedaTipo")
            Me.columnSchedaApplicabile = MyBase.Columns("SchedaApplicabile")
            Me.columnSchedaConforme = MyBase.Columns("SchedaConforme")
            Me.columnSchedaDtScheda = MyBase.Columns("SchedaDtScheda")
            Me.columnSchedaFirma = MyBase.Columns("SchedaFirma")
            Me.columnSchedaMansione = MyBase.Columns("SchedaMansione")
            Me.columnARGUID = MyBase.Columns("ARGUID")
            Me.columnARCI = MyBase.Columns("ARCI")
            Me.columnCampoGUID = MyBase.Columns("CampoGUID")
            Me.columnCampoTipo = MyBase.Columns("CampoTipo")
            Me.columnCampoFormato = MyBase.Columns("CampoFormato")
            Me.columnCampoStato = MyBase.Columns("CampoStato")
            Me.columnCampoOrdine = MyBase.Columns("CampoOrdine")
            Me.columnCampoTitolo = MyBase.Columns("CampoTitolo")
            Me.columnCampoDS = MyBase.Columns("CampoDS")
            Me.columnCampoValore = MyBase.Columns("CampoValore")
            Me.columnCampoNote = MyBase.Columns("CampoNote")
            Me.columnTotCartelli = MyBase.Columns("TotCartelli")
            Me.columnTotNorme = MyBase.Columns("TotNorme")
            Me.columnTotPericoli = MyBase.Columns("TotPericoli")
            Me.columnTotRequisiti = MyBase.Columns("TotRequisiti")
            Me.columnTotAllegati = MyBase.Columns("TotAllegati")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnPericoloGUID = New Global.System.Data.DataColumn("PericoloGUID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloGUID)
            Me.columnPericoloTipo = New Global.System.Data.DataColumn("PericoloTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloTipo)
            Me.columnPericoloCI = New Global.System.Data.DataColumn("PericoloCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloCI)
            Me.columnPericoloTitolo = New Global.System.Data.DataColumn("PericoloTitolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloTitolo)
            Me.columnPericoloScheda = New Global.System.Data.DataColumn("PericoloScheda", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloScheda)
            Me.columnPericoloDS = New Global.System.Data.DataColumn("PericoloDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloDS)
            Me.columnPericoloNodoSX = New Global.System.Data.DataColumn("PericoloNodoSX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloNodoSX)
            Me.columnPericoloNodoDX = New Global.System.Data.DataColumn("PericoloNodoDX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPericoloNodoDX)
            Me.columnSchedaGUID = New Global.System.Data.DataColumn("SchedaGUID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaGUID)
            Me.columnSchedaGUIDP_DOC = New Global.System.Data.DataColumn("SchedaGUIDP_DOC", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaGUIDP_DOC)
            Me.columnNormaGUID = New Global.System.Data.DataColumn("NormaGUID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormaGUID)
            Me.columnSchedaTipo = New Global.System.Data.DataColumn("SchedaTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaTipo)
            Me.columnSchedaApplicabile = New Global.System.Data.DataColumn("SchedaApplicabile", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaApplicabile)
            Me.columnSchedaConforme = New Global.System.Data.DataColumn("SchedaConforme", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaConforme)
            Me.columnSchedaDtScheda = New Global.System.Data.DataColumn("SchedaDtScheda", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaDtScheda)
            Me.columnSchedaFirma = New Global.System.Data.DataColumn("SchedaFirma", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaFirma)
            Me.columnSchedaMansione = New Global.System.Data.DataColumn("SchedaMansione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedaMansione)
            Me.columnARGUID = New Global.System.Data.DataColumn("ARGUID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnARGUID)
            Me.columnARCI = New Global.System.Data.DataColumn("ARCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnARCI)
            Me.columnCampoGUID = New Global.System.Data.DataColumn("CampoGUID", GetType(System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoGUID)
            Me.columnCampoTipo = New Global.System.Data.DataColumn("CampoTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoTipo)
            Me.columnCampoFormato = New Global.System.Data.DataColumn("CampoFormato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoFormato)
            Me.columnCampoStato = New Global.System.Data.DataColumn("CampoStato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoStato)
            Me.columnCampoOrdine = New Global.System.Data.DataColumn("CampoOrdine", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoOrdine)
            Me.columnCampoTitolo = New Global.System.Data.DataColumn("CampoTitolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoTitolo)
            Me.columnCampoDS = New Global.System.Data.DataColumn("CampoDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoDS)
            Me.columnCampoValore = New Global.System.Data.DataColumn("CampoValore", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoValore)
            Me.columnCampoNote = New Global.System.Data.DataColumn("CampoNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampoNote)
            Me.columnTotCartelli = New Global.System.Data.DataColumn("TotCartelli", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCartelli)
            Me.columnTotNorme = New Global.System.Data.DataColumn("TotNorme", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotNorme)
            Me.columnTotPericoli = New Global.System.Data.DataColumn("TotPericoli", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotPericoli)
            Me.columnTotRequisiti = New Global.System.Data.DataColumn("TotRequisiti", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotRequisiti)
            Me.columnTotAllegati = New Global.System.Data.DataColumn("TotAllegati", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotAllegati)
            Me.columnPericoloGUID.AllowDBNull = false
            Me.columnPericoloTipo.MaxLength = 3
            Me.columnPericoloCI.MaxLength = 20
            Me.columnPericoloTitolo.MaxLength = 2147483647
            Me.columnPericoloDS.MaxLength = 2147483647
            Me.columnNormaGUID.ReadOnly = true
            Me.columnSchedaTipo.MaxLength = 3
            Me.columnSchedaFirma.MaxLength = 255
            Me.columnSchedaMansione.MaxLength = 255
            Me.columnARCI.MaxLength = 20
            Me.columnCampoTipo.MaxLength = 3
            Me.columnCampoFormato.MaxLength = 3
            Me.columnCampoStato.MaxLength = 3
            Me.columnCampoTitolo.MaxLength = 512
            Me.columnCampoDS.MaxLength = 2147483647
            Me.columnCampoValore.MaxLength = 2147483647
            Me.columnCampoNote.MaxLength = 2147483647
            Me.columnTotCartelli.ReadOnly = true
            Me.columnTotNorme.ReadOnly = true
            Me.columnTotPericoli.ReadOnly = true
            Me.columnTotRequisiti.ReadOnly = true
            Me.columnTotAllegati.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewdocFTVR2ViewRow() As docFTVR2ViewRow
            Return CType(Me.NewRow,docFTVR2ViewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New docFTVR2ViewRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(docFTVR2ViewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.docFTVR2ViewRowChangedEvent) Is Nothing) Then
                RaiseEvent docFTVR2ViewRowChanged(Me, New docFTVR2ViewRowChangeEvent(CType(e.Row,docFTVR2ViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.docFTVR2ViewRowChangingEvent) Is Nothing) Then
                RaiseEvent docFTVR2ViewRowChanging(Me, New docFTVR2ViewRowChangeEvent(CType(e.Row,docFTVR2ViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.docFTVR2ViewRowDeletedEvent) Is Nothing) Then
                RaiseEvent docFTVR2ViewRowDeleted(Me, New docFTVR2ViewRowChangeEvent(CType(e.Row,docFTVR2ViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.docFTVR2ViewRowDeletingEvent) Is Nothing) Then
                RaiseEvent docFTVR2ViewRowDeleting(Me, New docFTVR2ViewRowChangeEvent(CType(e.Row,docFTVR2ViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovedocFTVR2ViewRow(ByVal row As docFTVR2ViewRow)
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
            attribute2.FixedValue = "docFTVR2ViewDataTable"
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
    Partial Public Class docFTVR1ViewDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTVR1ViewRow)
        
        Private columnRequisitoGUID As Global.System.Data.DataColumn
        
        Private columnRequisitoTipo As Global.System.Data.DataColumn
        
        Private columnRequisitoCI As Global.System.Data.DataColumn
        
        Private columnRequisitoTitolo As Global.System.Data.DataColumn
        
        Private columnRequisitoScheda As Global.System.Data.DataColumn
        
        Private columnRequisitoDS As Global.System.Data.DataColumn
        
        Private columnRequisitoNodoSX As Global.System.Data.DataColumn
        
        Private columnRequisitoNodoDX As Global.System.Data.DataColumn
        
        Private columnSchedaGUID As Global.System.Data.DataColumn
        
        Private columnSchedaGUIDP_DOC As Global.System.Data.DataColumn
        
        Private columnNormaGUID As Global.System.Data.DataColumn
        
        Private columnSchedaTipo As Global.System.Data.DataColumn
        
        Private columnSchedaApplicabile As Global.System.Data.DataColumn
        
        Private columnSchedaConforme As Global.System.Data.DataColumn
        
        Private columnSchedaDtScheda As Global.System.Data.DataColumn
        
        Private columnSchedaFirma As Global.System.Data.DataColumn
        
        Private columnSchedaMansione As Global.System.Data.DataColumn
        
        Private columnARGUID As Global.System.Data.DataColumn
        
        Private columnARCI As Global.System.Data.DataColumn
        
        Private columnCampoGUID As Global.System.Data.DataColumn
        
        Private columnCampoTipo As Global.System.Data.DataColumn
        
        Private columnCampoFormato As Global.System.Data.DataColumn
        
        Private columnCampoStato As Global.System.Data.DataColumn
        
        Private columnCampoOrdine As Global.System.Data.DataColumn
        
        Private columnCampoTitolo As Global.System.Data.DataColumn
        
        Private columnCampoDS As Global.System.Data.DataColumn
        
        Private columnCampoValore As Global.System.Data.DataColumn
        
        Private columnCampoNote As Global.System.Data.DataColumn
        
        Private columnTotCartelli As Global.System.Data.DataColumn
        
        Private columnTotNorme As Global.System.Data.DataColumn
        
        Private columnTotPericoli As Global.System.Data.DataColumn
        
        Private columnTotRequisiti As Global.System.Data.DataColumn
        
        Private columnTotAllegati As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "docFTVR1View"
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
        Public ReadOnly Property RequisitoGUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoTipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoTipo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoCIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoCI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoTitoloColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoTitolo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoSchedaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoScheda
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoNodoSXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoNodoSX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RequisitoNodoDXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRequisitoNodoDX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaGUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaGUIDP_DOCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaGUIDP_DOC
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NormaGUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormaGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaTipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaTipo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaApplicabileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaApplicabile
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaConformeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaConforme
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaDtSchedaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaDtScheda
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaFirmaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaFirma
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property SchedaMansioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedaMansione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ARGUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnARGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ARCIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnARCI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoGUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoTipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoTipo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property CampoFormatoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampoFormato
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTVR1ViewRowChanging As docFTVR1ViewRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTVR1ViewRowChanged As docFTVR1ViewRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTVR1ViewRowDeleting As docFTVR1ViewRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTVR1ViewRowDeleted As docFTVR1ViewRowChangeEventHandler
        
    End Class
    
End Class
