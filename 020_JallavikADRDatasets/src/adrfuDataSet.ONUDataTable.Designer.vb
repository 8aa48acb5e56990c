Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ONUDataTable
        Inherits Global.System.Data.TypedTableBase(Of ONURow)
        
        Private columnID As Global.System.Data.DataColumn
        
        Private columnStato As Global.System.Data.DataColumn
        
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
        
        Private columnNaturaPericolo As Global.System.Data.DataColumn
        
        Private columnProtIndividuale As Global.System.Data.DataColumn
        
        Private columnMisureGenerale As Global.System.Data.DataColumn
        
        Private columnMisureSupplementari As Global.System.Data.DataColumn
        
        Private columnIncendio As Global.System.Data.DataColumn
        
        Private columnPrimoSoccorso As Global.System.Data.DataColumn
        
        Private columnInfoComplementari As Global.System.Data.DataColumn
        
        Private columnIDRevisione As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MisureGeneraleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMisureGenerale
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MisureSupplementariColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMisureSupplementari
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IncendioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIncendio
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PrimoSoccorsoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPrimoSoccorso
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property InfoComplementariColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnInfoComplementari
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ONURow
            Get
                Return CType(Me.Rows(index),ONURow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONURowChanging As ONURowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONURowChanged As ONURowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONURowDeleting As ONURowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ONURowDeleted As ONURowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddONURow(ByVal row As ONURow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddONURow( _
                    ByVal Stato As String,  _
                    ByVal ONU As String,  _
                    ByVal ONUDS As String,  _
                    ByVal Classe As String,  _
                    ByVal CodiceClassificazione As String,  _
                    ByVal GI As String,  _
                    ByVal Kemler As String,  _
                    ByVal Etichetta1 As String,  _
                    ByVal Etichetta2 As String,  _
                    ByVal Etichetta3 As String,  _
                    ByVal Etichetta4 As String,  _
                    ByVal DisposizioniSpeciali As String,  _
                    ByVal QTALimitate As String,  _
                    ByVal QTAEsenti As String,  _
                    ByVal ImballaggioIstruzioni As String,  _
                    ByVal ImballaggioDisposizioniSpeciali As String,  _
                    ByVal ImballaggioDisposizioniInComune As String,  _
                    ByVal CisterneIstruzioni As String,  _
                    ByVal CisterneDisposizioniSpeciali As String,  _
                    ByVal CisterneADRCodice As String,  _
                    ByVal CisterneADRDisposizioniSpeciali As String,  _
                    ByVal VeicoliTrasportoInCisterna As String,  _
                    ByVal CT As Integer,  _
                    ByVal CodiceRestrizioneGalleria As String,  _
                    ByVal DisposizioniSpecialiColli As String,  _
                    ByVal DisposizioniSpecialiRinfusa As String,  _
                    ByVal DisposizioniSpecialiCaricoScarico As String,  _
                    ByVal DisposizioniSpecialiEsercizio As String,  _
                    ByVal Coefficiente As String,  _
                    ByVal QTAMax As String,  _
                    ByVal Divieto As Byte,  _
                    ByVal Description As String,  _
                    ByVal NaturaPericolo As String,  _
                    ByVal ProtIndividuale As String,  _
                    ByVal MisureGenerale As String,  _
                    ByVal MisureSupplementari As String,  _
                    ByVal Incendio As String,  _
                    ByVal PrimoSoccorso As String,  _
                    ByVal InfoComplementari As String,  _
                    ByVal IDRevisione As Integer) As ONURow
            Dim rowONURow As ONURow = CType(Me.NewRow,ONURow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Stato, ONU, ONUDS, Classe, CodiceClassificazione, GI, Kemler, Etichetta1, Etichetta2, Etichetta3, Etichetta4, DisposizioniSpeciali, QTALimitate, QTAEsenti, ImballaggioIstruzioni, ImballaggioDisposizioniSpeciali, ImballaggioDisposizioniInComune, CisterneIstruzioni, CisterneDisposizioniSpeciali, CisterneADRCodice, CisterneADRDisposizioniSpeciali, VeicoliTrasportoInCisterna, CT, CodiceRestrizioneGalleria, DisposizioniSpecialiColli, DisposizioniSpecialiRinfusa, DisposizioniSpecialiCaricoScarico, DisposizioniSpecialiEsercizio, Coefficiente, QTAMax, Divieto, Description, NaturaPericolo, ProtIndividuale, MisureGenerale, MisureSupplementari, Incendio, PrimoSoccorso, InfoComplementari, IDRevisione}
            rowONURow.ItemArray = columnValuesArray
            Me.Rows.Add(rowONURow)
            Return rowONURow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByID(ByVal ID As Integer) As ONURow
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
            Me.columnStato = MyBase.Columns("Stato")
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
            Me.columnNaturaPericolo = MyBase.Columns("NaturaPericolo")
            Me.columnProtIndividuale = MyBase.Columns("ProtIndividuale")
            Me.columnMisureGenerale = MyBase.Columns("MisureGenerale")
            Me.columnMisureSupplementari = MyBase.Columns("MisureSupplementari")
            Me.columnIncendio = MyBase.Columns("Incendio")
            Me.columnPrimoSoccorso = MyBase.Columns("PrimoSoccorso")
            Me.columnInfoComplementari = MyBase.Columns("InfoComplementari")
            Me.columnIDRevisione = MyBase.Columns("IDRevisione")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnStato = New Global.System.Data.DataColumn("Stato", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStato)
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
            Me.columnCT = New Global.System.Data.DataColumn("CT", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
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
            Me.columnDivieto = New Global.System.Data.DataColumn("Divieto", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDivieto)
            Me.columnDescription = New Global.System.Data.DataColumn("Description", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDescription)
            Me.columnNaturaPericolo = New Global.System.Data.DataColumn("NaturaPericolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNaturaPericolo)
            Me.columnProtIndividuale = New Global.System.Data.DataColumn("ProtIndividuale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProtIndividuale)
            Me.columnMisureGenerale = New Global.System.Data.DataColumn("MisureGenerale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMisureGenerale)
            Me.columnMisureSupplementari = New Global.System.Data.DataColumn("MisureSupplementari", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMisureSupplementari)
            Me.columnIncendio = New Global.System.Data.DataColumn("Incendio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIncendio)
            Me.columnPrimoSoccorso = New Global.System.Data.DataColumn("PrimoSoccorso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPrimoSoccorso)
            Me.columnInfoComplementari = New Global.System.Data.DataColumn("InfoComplementari", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnInfoComplementari)
            Me.columnIDRevisione = New Global.System.Data.DataColumn("IDRevisione", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDRevisione)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AutoIncrement = true
            Me.columnID.AutoIncrementSeed = -1
            Me.columnID.AutoIncrementStep = -1
            Me.columnID.AllowDBNull = false
            Me.columnID.ReadOnly = true
            Me.columnID.Unique = true
            Me.columnStato.MaxLength = 3
            Me.columnONU.MaxLength = 4
            Me.columnONUDS.MaxLength = 2147483647
            Me.columnClasse.MaxLength = 5
            Me.columnCodiceClassificazione.MaxLength = 7
            Me.columnGI.MaxLength = 5
            Me.columnKemler.MaxLength = 10
            Me.columnEtichetta1.MaxLength = 5
            Me.columnEtichetta2.MaxLength = 5
            Me.columnEtichetta3.MaxLength = 5
            Me.columnEtichetta4.MaxLength = 5
            Me.columnDisposizioniSpeciali.MaxLength = 50
            Me.columnQTALimitate.MaxLength = 30
            Me.columnQTAEsenti.MaxLength = 50
            Me.columnImballaggioIstruzioni.MaxLength = 50
            Me.columnImballaggioDisposizioniSpeciali.MaxLength = 50
            Me.columnImballaggioDisposizioniInComune.MaxLength = 50
            Me.columnCisterneIstruzioni.MaxLength = 50
            Me.columnCisterneDisposizioniSpeciali.MaxLength = 50
            Me.columnCisterneADRCodice.MaxLength = 50
            Me.columnCisterneADRDisposizioniSpeciali.MaxLength = 50
            Me.columnVeicoliTrasportoInCisterna.MaxLength = 50
            Me.columnCodiceRestrizioneGalleria.MaxLength = 10
            Me.columnDisposizioniSpecialiColli.MaxLength = 50
            Me.columnDisposizioniSpecialiRinfusa.MaxLength = 50
            Me.columnDisposizioniSpecialiCaricoScarico.MaxLength = 50
            Me.columnDisposizioniSpecialiEsercizio.MaxLength = 50
            Me.columnCoefficiente.MaxLength = 50
            Me.columnQTAMax.MaxLength = 50
            Me.columnDescription.MaxLength = 2147483647
            Me.columnNaturaPericolo.MaxLength = 2147483647
            Me.columnProtIndividuale.MaxLength = 2147483647
            Me.columnMisureGenerale.MaxLength = 2147483647
            Me.columnMisureSupplementari.MaxLength = 2147483647
            Me.columnIncendio.MaxLength = 2147483647
            Me.columnPrimoSoccorso.MaxLength = 2147483647
            Me.columnInfoComplementari.MaxLength = 2147483647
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
        
    End Class
    
End Class
