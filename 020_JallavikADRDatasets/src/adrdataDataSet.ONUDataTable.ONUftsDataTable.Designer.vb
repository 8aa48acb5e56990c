Option Strict Off
Option Explicit On

Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ONUDataTable
        Inherits Global.System.Data.TypedTableBase(Of ONURow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function AddONURow(ByVal ID As Long, ByVal ONU As String, ByVal ONUDS As String, ByVal Classe As String, ByVal CodiceClassificazione As String, ByVal GI As String, ByVal Kemler As String, ByVal Etichetta1 As String, ByVal Etichetta2 As String, ByVal Etichetta3 As String, ByVal Etichetta4 As String, ByVal DisposizioniSpeciali As String, ByVal QTALimitate As String, ByVal QTAEsenti As String, ByVal ImballaggioIstruzioni As String, ByVal ImballaggioDisposizioniSpeciali As String, ByVal ImballaggioDisposizioniInComune As String, ByVal CisterneIstruzioni As String, ByVal CisterneDisposizioniSpeciali As String, ByVal CisterneADRCodice As String, ByVal CisterneADRDisposizioniSpeciali As String, ByVal VeicoliTrasportoInCisterna As String, ByVal CT As Long, ByVal CodiceRestrizioneGalleria As String, ByVal DisposizioniSpecialiColli As String, ByVal DisposizioniSpecialiRinfusa As String, ByVal DisposizioniSpecialiCaricoScarico As String, ByVal DisposizioniSpecialiEsercizio As String, ByVal Coefficiente As String, ByVal QTAMax As String, ByVal Divieto As Long, ByVal Description As String, ByVal IDRevisione As Long) As ONURow
            Dim rowONURow As ONURow = CType(Me.NewRow,ONURow)
            Dim columnValuesArray() As Object = New Object() {ID, ONU, ONUDS, Classe, CodiceClassificazione, GI, Kemler, Etichetta1, Etichetta2, Etichetta3, Etichetta4, DisposizioniSpeciali, QTALimitate, QTAEsenti, ImballaggioIstruzioni, ImballaggioDisposizioniSpeciali, ImballaggioDisposizioniInComune, CisterneIstruzioni, CisterneDisposizioniSpeciali, CisterneADRCodice, CisterneADRDisposizioniSpeciali, VeicoliTrasportoInCisterna, CT, CodiceRestrizioneGalleria, DisposizioniSpecialiColli, DisposizioniSpecialiRinfusa, DisposizioniSpecialiCaricoScarico, DisposizioniSpecialiEsercizio, Coefficiente, QTAMax, Divieto, Description, IDRevisione}
            rowONURow.ItemArray = columnValuesArray
            Me.Rows.Add(rowONURow)
            Return rowONURow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByID(ByVal ID As Long) As ONURow
            Return CType(Me.Rows.Find(New Object() {ID}),ONURow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ONUDataTable = CType(MyBase.Clone,ONUDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ONUDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnONU = MyBase.Columns("ONU")
            Me.columnONUDS = MyBase.Columns("ONUDS")
            Me.columnClasse = MyBase.Columns("Classe")
            Me.columnCodiceClassificazione = MyBase.Columns("CodiceClassificazione")
            Me.columnGI = MyBase.Columns("GI")
            Me.columnKemler = MyBase.Columns("Kemler")
            Me.columnEtichetta1 = MyBase.Columns("Etichetta1")
            Me.columnEtichetta2 = MyBase.Columns("Etichetta2")
            Me.columnEtichetta3 = MyBase.Columns("Etichetta3")
            Me.columnEtichetta4 = MyBase.Columns("Etichetta4")
            Me.columnDisposizioniSpeciali = MyBase.Columns("DisposizioniSpeciali")
            Me.columnQTALimitate = MyBase.Columns("QTALimitate")
            Me.columnQTAEsenti = MyBase.Columns("QTAEsenti")
            Me.columnImballaggioIstruzioni = MyBase.Columns("ImballaggioIstruzioni")
            Me.columnImballaggioDisposizioniSpeciali = MyBase.Columns("ImballaggioDisposizioniSpeciali")
            Me.columnImballaggioDisposizioniInComune = MyBase.Columns("ImballaggioDisposizioniInComune")
            Me.columnCisterneIstruzioni = MyBase.Columns("CisterneIstruzioni")
            Me.columnCisterneDisposizioniSpeciali = MyBase.Columns("CisterneDisposizioniSpeciali")
            Me.columnCisterneADRCodice = MyBase.Columns("CisterneADRCodice")
            Me.columnCisterneADRDisposizioniSpeciali = MyBase.Columns("CisterneADRDisposizioniSpeciali")
            Me.columnVeicoliTrasportoInCisterna = MyBase.Columns("VeicoliTrasportoInCisterna")
            Me.columnCT = MyBase.Columns("CT")
            Me.columnCodiceRestrizioneGalleria = MyBase.Columns("CodiceRestrizioneGalleria")
            Me.columnDisposizioniSpecialiColli = MyBase.Columns("DisposizioniSpecialiColli")
            Me.columnDisposizioniSpecialiRinfusa = MyBase.Columns("DisposizioniSpecialiRinfusa")
            Me.columnDisposizioniSpecialiCaricoScarico = MyBase.Columns("DisposizioniSpecialiCaricoScarico")
            Me.columnDisposizioniSpecialiEsercizio = MyBase.Columns("DisposizioniSpecialiEsercizio")
            Me.columnCoefficiente = MyBase.Columns("Coefficiente")
            Me.columnQTAMax = MyBase.Columns("QTAMax")
            Me.columnDivieto = MyBase.Columns("Divieto")
            Me.columnDescription = MyBase.Columns("Description")
            Me.columnIDRevisione = MyBase.Columns("IDRevisione")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnONU = New Global.System.Data.DataColumn("ONU", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONU)
            Me.columnONUDS = New Global.System.Data.DataColumn("ONUDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONUDS)
            Me.columnClasse = New Global.System.Data.DataColumn("Classe", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClasse)
            Me.columnCodiceClassificazione = New Global.System.Data.DataColumn("CodiceClassificazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodiceClassificazione)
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
            Me.columnDisposizioniSpeciali = New Global.System.Data.DataColumn("DisposizioniSpeciali", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpeciali)
            Me.columnQTALimitate = New Global.System.Data.DataColumn("QTALimitate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTALimitate)
            Me.columnQTAEsenti = New Global.System.Data.DataColumn("QTAEsenti", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTAEsenti)
            Me.columnImballaggioIstruzioni = New Global.System.Data.DataColumn("ImballaggioIstruzioni", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImballaggioIstruzioni)
            Me.columnImballaggioDisposizioniSpeciali = New Global.System.Data.DataColumn("ImballaggioDisposizioniSpeciali", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImballaggioDisposizioniSpeciali)
            Me.columnImballaggioDisposizioniInComune = New Global.System.Data.DataColumn("ImballaggioDisposizioniInComune", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImballaggioDisposizioniInComune)
            Me.columnCisterneIstruzioni = New Global.System.Data.DataColumn("CisterneIstruzioni", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneIstruzioni)
            Me.columnCisterneDisposizioniSpeciali = New Global.System.Data.DataColumn("CisterneDisposizioniSpeciali", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneDisposizioniSpeciali)
            Me.columnCisterneADRCodice = New Global.System.Data.DataColumn("CisterneADRCodice", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneADRCodice)
            Me.columnCisterneADRDisposizioniSpeciali = New Global.System.Data.DataColumn("CisterneADRDisposizioniSpeciali", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneADRDisposizioniSpeciali)
            Me.columnVeicoliTrasportoInCisterna = New Global.System.Data.DataColumn("VeicoliTrasportoInCisterna", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVeicoliTrasportoInCisterna)
            Me.columnCT = New Global.System.Data.DataColumn("CT", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCT)
            Me.columnCodiceRestrizioneGalleria = New Global.System.Data.DataColumn("CodiceRestrizioneGalleria", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodiceRestrizioneGalleria)
            Me.columnDisposizioniSpecialiColli = New Global.System.Data.DataColumn("DisposizioniSpecialiColli", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiColli)
            Me.columnDisposizioniSpecialiRinfusa = New Global.System.Data.DataColumn("DisposizioniSpecialiRinfusa", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiRinfusa)
            Me.columnDisposizioniSpecialiCaricoScarico = New Global.System.Data.DataColumn("DisposizioniSpecialiCaricoScarico", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiCaricoScarico)
            Me.columnDisposizioniSpecialiEsercizio = New Global.System.Data.DataColumn("DisposizioniSpecialiEsercizio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiEsercizio)
            Me.columnCoefficiente = New Global.System.Data.DataColumn("Coefficiente", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoefficiente)
            Me.columnQTAMax = New Global.System.Data.DataColumn("QTAMax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTAMax)
            Me.columnDivieto = New Global.System.Data.DataColumn("Divieto", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDivieto)
            Me.columnDescription = New Global.System.Data.DataColumn("Description", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescription)
            Me.columnIDRevisione = New Global.System.Data.DataColumn("IDRevisione", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDRevisione)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AllowDBNull = false
            Me.columnID.Unique = true
            Me.columnONU.AllowDBNull = false
            Me.columnONU.MaxLength = 2147483647
            Me.columnONUDS.AllowDBNull = false
            Me.columnONUDS.MaxLength = 2147483647
            Me.columnClasse.MaxLength = 2147483647
            Me.columnCodiceClassificazione.MaxLength = 2147483647
            Me.columnGI.MaxLength = 2147483647
            Me.columnKemler.MaxLength = 2147483647
            Me.columnEtichetta1.MaxLength = 2147483647
            Me.columnEtichetta2.MaxLength = 2147483647
            Me.columnEtichetta3.MaxLength = 2147483647
            Me.columnEtichetta4.MaxLength = 2147483647
            Me.columnDisposizioniSpeciali.MaxLength = 2147483647
            Me.columnQTALimitate.MaxLength = 2147483647
            Me.columnQTAEsenti.MaxLength = 2147483647
            Me.columnImballaggioIstruzioni.MaxLength = 2147483647
            Me.columnImballaggioDisposizioniSpeciali.MaxLength = 2147483647
            Me.columnImballaggioDisposizioniInComune.MaxLength = 2147483647
            Me.columnCisterneIstruzioni.MaxLength = 2147483647
            Me.columnCisterneDisposizioniSpeciali.MaxLength = 2147483647
            Me.columnCisterneADRCodice.MaxLength = 2147483647
            Me.columnCisterneADRDisposizioniSpeciali.MaxLength = 2147483647
            Me.columnVeicoliTrasportoInCisterna.MaxLength = 2147483647
            Me.columnCodiceRestrizioneGalleria.MaxLength = 2147483647
            Me.columnDisposizioniSpecialiColli.MaxLength = 2147483647
            Me.columnDisposizioniSpecialiRinfusa.MaxLength = 2147483647
            Me.columnDisposizioniSpecialiCaricoScarico.MaxLength = 2147483647
            Me.columnDisposizioniSpecialiEsercizio.MaxLength = 2147483647
            Me.columnCoefficiente.MaxLength = 2147483647
            Me.columnQTAMax.MaxLength = 2147483647
            Me.columnDescription.MaxLength = 2147483647
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewONURow() As ONURow
            Return CType(Me.NewRow,ONURow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ONURow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ONURow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ONURowChangedEvent) Is Nothing) Then
                RaiseEvent ONURowChanged(Me, New ONURowChangeEvent(CType(e.Row,ONURow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ONURowChangingEvent) Is Nothing) Then
                RaiseEvent ONURowChanging(Me, New ONURowChangeEvent(CType(e.Row,ONURow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ONURowDeletedEvent) Is Nothing) Then
                RaiseEvent ONURowDeleted(Me, New ONURowChangeEvent(CType(e.Row,ONURow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ONURowDeletingEvent) Is Nothing) Then
                RaiseEvent ONURowDeleting(Me, New ONURowChangeEvent(CType(e.Row,ONURow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveONURow(ByVal row As ONURow)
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
            attribute2.FixedValue = "ONUDataTable"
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
    Partial Public Class ONUftsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ONUftsRow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnONU As Global.System.Data.DataColumn
        
        Private columnONUDS As Global.System.Data.DataColumn
        
        Private columnClasse As Global.System.Data.DataColumn
        
        Private columnCodiceClassificazione As Global.System.Data.DataColumn
        
        Private columnGI As Global.System.Data.DataColumn
        
        Private columnKemler As Global.System.Data.DataColumn
        
        Private columnEtichetta1 As Global.System.Data.DataColumn
        
        Private columnEtichetta2 As Global.System.Data.DataColumn
        
        Private columnEtichetta3 As Global.System.Data.DataColumn
        
        Private columnEtichetta4 As Global.System.Data.DataColumn
        
        Private columnDisposizioniSpeciali As Global.System.Data.DataColumn
        
        Private columnQTALimitate As Global.System.Data.DataColumn
        
        Private columnQTAEsenti As Global.System.Data.DataColumn
        
        Private columnImballaggioIstruzioni As Global.System.Data.DataColumn
        
        Private columnImballaggioDisposizioniSpeciali As Global.System.Data.DataColumn
        
        Private columnImballaggioDisposizioniInComune As Global.System.Data.DataColumn
        
        Private columnCisterneIstruzioni As Global.System.Data.DataColumn
        
        Private columnCisterneDisposizioniSpeciali As Global.System.Data.DataColumn
        
        Private columnCisterneADRCodice As Global.System.Data.DataColumn
        
        Private columnCisterneADRDisposizioniSpeciali As Global.System.Data.DataColumn
        
        Private columnVeicoliTrasportoInCisterna As Global.System.Data.DataColumn
        
        Private columnCT As Global.System.Data.DataColumn
        
        Private columnCodiceRestrizioneGalleria As Global.System.Data.DataColumn
        
        Private columnDisposizioniSpecialiColli As Global.System.Data.DataColumn
        
        Private columnDisposizioniSpecialiRinfusa As Global.System.Data.DataColumn
        
        Private columnDisposizioniSpecialiCaricoScarico As Global.System.Data.DataColumn
        
        Private columnDisposizioniSpecialiEsercizio As Global.System.Data.DataColumn
        
        Private columnCoefficiente As Global.System.Data.DataColumn
        
        Private columnQTAMax As Global.System.Data.DataColumn
        
        Private columnDivieto As Global.System.Data.DataColumn
        
        Private columnDescription As Global.System.Data.DataColumn
        
        Private columnIDRevisione As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ONUfts"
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
        Public ReadOnly Property CodiceClassificazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodiceClassificazione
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
        Public ReadOnly Property DisposizioniSpecialiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisposizioniSpeciali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTALimitateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTALimitate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property QTAEsentiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTAEsenti
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ImballaggioIstruzioniColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnImballaggioIstruzioni
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ImballaggioDisposizioniSpecialiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnImballaggioDisposizioniSpeciali
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUftsRowChanging As ONUftsRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUftsRowChanged As ONUftsRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUftsRowDeleting As ONUftsRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONUftsRowDeleted As ONUftsRowChangeEventHandler
        
    End Class
    
End Class
