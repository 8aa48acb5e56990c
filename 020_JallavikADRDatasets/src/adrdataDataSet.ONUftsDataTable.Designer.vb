Option Strict Off
Option Explicit On

Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ONUftsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ONUftsRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ImballaggioDisposizioniInComuneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnImballaggioDisposizioniInComune
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CisterneIstruzioniColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCisterneIstruzioni
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CisterneDisposizioniSpecialiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCisterneDisposizioniSpeciali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CisterneADRCodiceColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCisterneADRCodice
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CisterneADRDisposizioniSpecialiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCisterneADRDisposizioniSpeciali
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VeicoliTrasportoInCisternaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVeicoliTrasportoInCisterna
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
        Public ReadOnly Property CodiceRestrizioneGalleriaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodiceRestrizioneGalleria
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DisposizioniSpecialiColliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisposizioniSpecialiColli
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DisposizioniSpecialiRinfusaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisposizioniSpecialiRinfusa
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DisposizioniSpecialiCaricoScaricoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisposizioniSpecialiCaricoScarico
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DisposizioniSpecialiEsercizioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDisposizioniSpecialiEsercizio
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
        Public ReadOnly Property QTAMaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnQTAMax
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
        Public ReadOnly Property DescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDescription
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IDRevisioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIDRevisione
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ONUftsRow
            Get
                Return CType(Me.Rows(index),ONUftsRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddONUftsRow(ByVal row As ONUftsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddONUftsRow(ByVal ID As Object, ByVal ONU As Object, ByVal ONUDS As Object, ByVal Classe As Object, ByVal CodiceClassificazione As Object, ByVal GI As Object, ByVal Kemler As Object, ByVal Etichetta1 As Object, ByVal Etichetta2 As Object, ByVal Etichetta3 As Object, ByVal Etichetta4 As Object, ByVal DisposizioniSpeciali As Object, ByVal QTALimitate As Object, ByVal QTAEsenti As Object, ByVal ImballaggioIstruzioni As Object, ByVal ImballaggioDisposizioniSpeciali As Object, ByVal ImballaggioDisposizioniInComune As Object, ByVal CisterneIstruzioni As Object, ByVal CisterneDisposizioniSpeciali As Object, ByVal CisterneADRCodice As Object, ByVal CisterneADRDisposizioniSpeciali As Object, ByVal VeicoliTrasportoInCisterna As Object, ByVal CT As Object, ByVal CodiceRestrizioneGalleria As Object, ByVal DisposizioniSpecialiColli As Object, ByVal DisposizioniSpecialiRinfusa As Object, ByVal DisposizioniSpecialiCaricoScarico As Object, ByVal DisposizioniSpecialiEsercizio As Object, ByVal Coefficiente As Object, ByVal QTAMax As Object, ByVal Divieto As Object, ByVal Description As Object, ByVal IDRevisione As Object) As ONUftsRow
            Dim rowONUftsRow As ONUftsRow = CType(Me.NewRow,ONUftsRow)
            Dim columnValuesArray() As Object = New Object() {ID, ONU, ONUDS, Classe, CodiceClassificazione, GI, Kemler, Etichetta1, Etichetta2, Etichetta3, Etichetta4, DisposizioniSpeciali, QTALimitate, QTAEsenti, ImballaggioIstruzioni, ImballaggioDisposizioniSpeciali, ImballaggioDisposizioniInComune, CisterneIstruzioni, CisterneDisposizioniSpeciali, CisterneADRCodice, CisterneADRDisposizioniSpeciali, VeicoliTrasportoInCisterna, CT, CodiceRestrizioneGalleria, DisposizioniSpecialiColli, DisposizioniSpecialiRinfusa, DisposizioniSpecialiCaricoScarico, DisposizioniSpecialiEsercizio, Coefficiente, QTAMax, Divieto, Description, IDRevisione}
            rowONUftsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowONUftsRow)
            Return rowONUftsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ONUftsDataTable = CType(MyBase.Clone,ONUftsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ONUftsDataTable()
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
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnONU = New Global.System.Data.DataColumn("ONU", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONU)
            Me.columnONUDS = New Global.System.Data.DataColumn("ONUDS", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnONUDS)
            Me.columnClasse = New Global.System.Data.DataColumn("Classe", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClasse)
            Me.columnCodiceClassificazione = New Global.System.Data.DataColumn("CodiceClassificazione", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodiceClassificazione)
            Me.columnGI = New Global.System.Data.DataColumn("GI", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGI)
            Me.columnKemler = New Global.System.Data.DataColumn("Kemler", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKemler)
            Me.columnEtichetta1 = New Global.System.Data.DataColumn("Etichetta1", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta1)
            Me.columnEtichetta2 = New Global.System.Data.DataColumn("Etichetta2", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta2)
            Me.columnEtichetta3 = New Global.System.Data.DataColumn("Etichetta3", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta3)
            Me.columnEtichetta4 = New Global.System.Data.DataColumn("Etichetta4", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEtichetta4)
            Me.columnDisposizioniSpeciali = New Global.System.Data.DataColumn("DisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpeciali)
            Me.columnQTALimitate = New Global.System.Data.DataColumn("QTALimitate", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTALimitate)
            Me.columnQTAEsenti = New Global.System.Data.DataColumn("QTAEsenti", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTAEsenti)
            Me.columnImballaggioIstruzioni = New Global.System.Data.DataColumn("ImballaggioIstruzioni", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImballaggioIstruzioni)
            Me.columnImballaggioDisposizioniSpeciali = New Global.System.Data.DataColumn("ImballaggioDisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImballaggioDisposizioniSpeciali)
            Me.columnImballaggioDisposizioniInComune = New Global.System.Data.DataColumn("ImballaggioDisposizioniInComune", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnImballaggioDisposizioniInComune)
            Me.columnCisterneIstruzioni = New Global.System.Data.DataColumn("CisterneIstruzioni", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneIstruzioni)
            Me.columnCisterneDisposizioniSpeciali = New Global.System.Data.DataColumn("CisterneDisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneDisposizioniSpeciali)
            Me.columnCisterneADRCodice = New Global.System.Data.DataColumn("CisterneADRCodice", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneADRCodice)
            Me.columnCisterneADRDisposizioniSpeciali = New Global.System.Data.DataColumn("CisterneADRDisposizioniSpeciali", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCisterneADRDisposizioniSpeciali)
            Me.columnVeicoliTrasportoInCisterna = New Global.System.Data.DataColumn("VeicoliTrasportoInCisterna", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVeicoliTrasportoInCisterna)
            Me.columnCT = New Global.System.Data.DataColumn("CT", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCT)
            Me.columnCodiceRestrizioneGalleria = New Global.System.Data.DataColumn("CodiceRestrizioneGalleria", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodiceRestrizioneGalleria)
            Me.columnDisposizioniSpecialiColli = New Global.System.Data.DataColumn("DisposizioniSpecialiColli", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiColli)
            Me.columnDisposizioniSpecialiRinfusa = New Global.System.Data.DataColumn("DisposizioniSpecialiRinfusa", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiRinfusa)
            Me.columnDisposizioniSpecialiCaricoScarico = New Global.System.Data.DataColumn("DisposizioniSpecialiCaricoScarico", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiCaricoScarico)
            Me.columnDisposizioniSpecialiEsercizio = New Global.System.Data.DataColumn("DisposizioniSpecialiEsercizio", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDisposizioniSpecialiEsercizio)
            Me.columnCoefficiente = New Global.System.Data.DataColumn("Coefficiente", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCoefficiente)
            Me.columnQTAMax = New Global.System.Data.DataColumn("QTAMax", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQTAMax)
            Me.columnDivieto = New Global.System.Data.DataColumn("Divieto", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDivieto)
            Me.columnDescription = New Global.System.Data.DataColumn("Description", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescription)
            Me.columnIDRevisione = New Global.System.Data.DataColumn("IDRevisione", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDRevisione)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewONUftsRow() As ONUftsRow
            Return CType(Me.NewRow,ONUftsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ONUftsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ONUftsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ONUftsRowChangedEvent) Is Nothing) Then
                RaiseEvent ONUftsRowChanged(Me, New ONUftsRowChangeEvent(CType(e.Row,ONUftsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ONUftsRowChangingEvent) Is Nothing) Then
                RaiseEvent ONUftsRowChanging(Me, New ONUftsRowChangeEvent(CType(e.Row,ONUftsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ONUftsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ONUftsRowDeleted(Me, New ONUftsRowChangeEvent(CType(e.Row,ONUftsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ONUftsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ONUftsRowDeleting(Me, New ONUftsRowChangeEvent(CType(e.Row,ONUftsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveONUftsRow(ByVal row As ONUftsRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
