Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docFTASViewDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTASViewRow)
        
        Private columnRequisitoGUID As Global.System.Data.DataColumn
        
        Private columnTipo As Global.System.Data.DataColumn
        
        Private columnCI As Global.System.Data.DataColumn
        
        Private columnTitolo As Global.System.Data.DataColumn
        
        Private columnScheda As Global.System.Data.DataColumn
        
        Private columndocFTASSchedaGUID As Global.System.Data.DataColumn
        
        Private columnGUIDP_DOC As Global.System.Data.DataColumn
        
        Private columnGUIDP_Norma As Global.System.Data.DataColumn
        
        Private columnApplicabile As Global.System.Data.DataColumn
        
        Private columnConforme As Global.System.Data.DataColumn
        
        Private columndtScheda As Global.System.Data.DataColumn
        
        Private columnFirma As Global.System.Data.DataColumn
        
        Private columnMansione As Global.System.Data.DataColumn
        
        Private columnNote As Global.System.Data.DataColumn
        
        Private columnNormeBC As Global.System.Data.DataColumn
        
        Private columndocFTASSchedaVRCI As Global.System.Data.DataColumn
        
        Private columnRevisione As Global.System.Data.DataColumn
        
        Private columnflCondOp01 As Global.System.Data.DataColumn
        
        Private columnflCondOp02 As Global.System.Data.DataColumn
        
        Private columnflCondOp03 As Global.System.Data.DataColumn
        
        Private columnLocalizzazionePericolo As Global.System.Data.DataColumn
        
        Private columnProvvedimenti As Global.System.Data.DataColumn
        
        Private columnIndicazioniManuale As Global.System.Data.DataColumn
        
        Private columnStimaRischioIniziale As Global.System.Data.DataColumn
        
        Private columnStimaRischioFinale As Global.System.Data.DataColumn
        
        Private columnRischioResiduo As Global.System.Data.DataColumn
        
        Private columnCondizioni As Global.System.Data.DataColumn
        
        Private columnNoteStimaRischioIniziale As Global.System.Data.DataColumn
        
        Private columnNoteStimaRischioFinale As Global.System.Data.DataColumn
        
        Private columndocFTASSchedaVRGUID As Global.System.Data.DataColumn
        
        Private columndocFTASSchedaVRNote As Global.System.Data.DataColumn
        
        Private columnNormeA As Global.System.Data.DataColumn
        
        Private columnNormeC As Global.System.Data.DataColumn
        
        Private columnDS As Global.System.Data.DataColumn
        
        Private columnNodoSX As Global.System.Data.DataColumn
        
        Private columnNodoDX As Global.System.Data.DataColumn
        
        Private columnTotPericoli As Global.System.Data.DataColumn
        
        Private columnTotCartelli As Global.System.Data.DataColumn
        
        Private columnTotAllegati As Global.System.Data.DataColumn
        
        Private columnNormeCENELEC As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property docFTASSchedaVRGUIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndocFTASSchedaVRGUID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property docFTASSchedaVRNoteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndocFTASSchedaVRNote
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NormeAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormeA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NormeCColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormeC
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
        Public ReadOnly Property NodoSXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNodoSX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NodoDXColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNodoDX
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotPericoliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotPericoli
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotCartelliColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotCartelli
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property TotAllegatiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotAllegati
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NormeCENELECColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormeCENELEC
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As docFTASViewRow
            Get
                Return CType(Me.Rows(index),docFTASViewRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTASViewRowChanging As docFTASViewRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTASViewRowChanged As docFTASViewRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTASViewRowDeleting As docFTASViewRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTASViewRowDeleted As docFTASViewRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AdddocFTASViewRow(ByVal row As docFTASViewRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AdddocFTASViewRow( _
                    ByVal parentRequisitoRowByFK_Requisito_docFTASView As RequisitoRow,  _
                    ByVal Tipo As String,  _
                    ByVal CI As String,  _
                    ByVal Titolo As String,  _
                    ByVal Scheda As Short,  _
                    ByVal docFTASSchedaGUID As System.Guid,  _
                    ByVal parentdocFTASRowByFK_docFTAS_docFTASView As docFTASRow,  _
                    ByVal parentNormaRowByFK_Requisito_Norma1 As NormaRow,  _
                    ByVal Applicabile As Byte,  _
                    ByVal Conforme As Byte,  _
                    ByVal dtScheda As Date,  _
                    ByVal Firma As String,  _
                    ByVal Mansione As String,  _
                    ByVal Note As String,  _
                    ByVal NormeBC As String,  _
                    ByVal docFTASSchedaVRCI As String,  _
                    ByVal Revisione As String,  _
                    ByVal flCondOp01 As Boolean,  _
                    ByVal flCondOp02 As Boolean,  _
                    ByVal flCondOp03 As Boolean,  _
                    ByVal LocalizzazionePericolo As String,  _
                    ByVal Provvedimenti As String,  _
                    ByVal IndicazioniManuale As String,  _
                    ByVal StimaRischioIniziale As String,  _
                    ByVal StimaRischioFinale As String,  _
                    ByVal RischioResiduo As String,  _
                    ByVal Condizioni As String,  _
                    ByVal NoteStimaRischioIniziale As String,  _
                    ByVal NoteStimaRischioFinale As String,  _
                    ByVal docFTASSchedaVRGUID As Global.System.Guid,  _
                    ByVal docFTASSchedaVRNote As String,  _
                    ByVal NormeA As String,  _
                    ByVal NormeC As String,  _
                    ByVal DS As String,  _
                    ByVal NodoSX As Integer,  _
                    ByVal NodoDX As Integer,  _
                    ByVal TotPericoli As Integer,  _
                    ByVal TotCartelli As Integer,  _
                    ByVal TotAllegati As Integer,  _
                    ByVal NormeCENELEC As String) As docFTASViewRow
            Dim rowdocFTASViewRow As docFTASViewRow = CType(Me.NewRow,docFTASViewRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Tipo, CI, Titolo, Scheda, docFTASSchedaGUID, Nothing, Nothing, Applicabile, Conforme, dtScheda, Firma, Mansione, Note, NormeBC, docFTASSchedaVRCI, Revisione, flCondOp01, flCondOp02, flCondOp03, LocalizzazionePericolo, Provvedimenti, IndicazioniManuale, StimaRischioIniziale, StimaRischioFinale, RischioResiduo, Condizioni, NoteStimaRischioIniziale, NoteStimaRischioFinale, docFTASSchedaVRGUID, docFTASSchedaVRNote, NormeA, NormeC, DS, NodoSX, NodoDX, TotPericoli, TotCartelli, TotAllegati, NormeCENELEC}
            If (Not (parentRequisitoRowByFK_Requisito_docFTASView) Is Nothing) Then
                columnValuesArray(0) = parentRequisitoRowByFK_Requisito_docFTASView(0)
            End If
            If (Not (parentdocFTASRowByFK_docFTAS_docFTASView) Is Nothing) Then
                columnValuesArray(6) = parentdocFTASRowByFK_docFTAS_docFTASView(0)
            End If
            If (Not (parentNormaRowByFK_Requisito_Norma1) Is Nothing) Then
                columnValuesArray(7) = parentNormaRowByFK_Requisito_Norma1(0)
            End If
            rowdocFTASViewRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocFTASViewRow)
            Return rowdocFTASViewRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docFTASViewDataTable = CType(MyBase.Clone,docFTASViewDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docFTASViewDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnRequisitoGUID = MyBase.Columns("RequisitoGUID")
            Me.columnTipo = MyBase.Columns("Tipo")
            Me.columnCI = MyBase.Columns("CI")
            Me.columnTitolo = MyBase.Columns("Titolo")
            Me.columnScheda = MyBase.Columns("Scheda")
            Me.columndocFTASSchedaGUID = MyBase.Columns("docFTASSchedaGUID")
            Me.columnGUIDP_DOC = MyBase.Columns("GUIDP_DOC")
            Me.columnGUIDP_Norma = MyBase.Columns("GUIDP_Norma")
            Me.columnApplicabile = MyBase.Columns("Applicabile")
            Me.columnConforme = MyBase.Columns("Conforme")
            Me.columndtScheda = MyBase.Columns("dtScheda")
            Me.columnFirma = MyBase.Columns("Firma")
            Me.columnMansione = MyBase.Columns("Mansione")
            Me.columnNote = MyBase.Columns("Note")
            Me.columnNormeBC = MyBase.Columns("NormeBC")
            Me.columndocFTASSchedaVRCI = MyBase.Columns("docFTASSchedaVRCI")
            Me.columnRevisione = MyBase.Columns("Revisione")
            Me.columnflCondOp01 = MyBase.Columns("flCondOp01")
            Me.columnflCondOp02 = MyBase.Columns("flCondOp02")
            Me.columnflCondOp03 = MyBase.Columns("flCondOp03")
            Me.columnLocalizzazionePericolo = MyBase.Columns("LocalizzazionePericolo")
            Me.columnProvvedimenti = MyBase.Columns("Provvedimenti")
            Me.columnIndicazioniManuale = MyBase.Columns("IndicazioniManuale")
            Me.columnStimaRischioIniziale = MyBase.Columns("StimaRischioIniziale")
            Me.columnStimaRischioFinale = MyBase.Columns("StimaRischioFinale")
            Me.columnRischioResiduo = MyBase.Columns("RischioResiduo")
            Me.columnCondizioni = MyBase.Columns("Condizioni")
            Me.columnNoteStimaRischioIniziale = MyBase.Columns("NoteStimaRischioIniziale")
            Me.columnNoteStimaRischioFinale = MyBase.Columns("NoteStimaRischioFinale")
            Me.columndocFTASSchedaVRGUID = MyBase.Columns("docFTASSchedaVRGUID")
            Me.columndocFTASSchedaVRNote = MyBase.Columns("docFTASSchedaVRNote")
            Me.columnNormeA = MyBase.Columns("NormeA")
            Me.columnNormeC = MyBase.Columns("NormeC")
            Me.columnDS = MyBase.Columns("DS")
            Me.columnNodoSX = MyBase.Columns("NodoSX")
            Me.columnNodoDX = MyBase.Columns("NodoDX")
            Me.columnTotPericoli = MyBase.Columns("TotPericoli")
            Me.columnTotCartelli = MyBase.Columns("TotCartelli")
            Me.columnTotAllegati = MyBase.Columns("TotAllegati")
            Me.columnNormeCENELEC = MyBase.Columns("NormeCENELEC")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnRequisitoGUID = New Global.System.Data.DataColumn("RequisitoGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRequisitoGUID)
            Me.columnTipo = New Global.System.Data.DataColumn("Tipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipo)
            Me.columnCI = New Global.System.Data.DataColumn("CI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCI)
            Me.columnTitolo = New Global.System.Data.DataColumn("Titolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTitolo)
            Me.columnScheda = New Global.System.Data.DataColumn("Scheda", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnScheda)
            Me.columndocFTASSchedaGUID = New Global.System.Data.DataColumn("docFTASSchedaGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndocFTASSchedaGUID)
            Me.columnGUIDP_DOC = New Global.System.Data.DataColumn("GUIDP_DOC", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_DOC)
            Me.columnGUIDP_Norma = New Global.System.Data.DataColumn("GUIDP_Norma", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Norma)
            Me.columnApplicabile = New Global.System.Data.DataColumn("Applicabile", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnApplicabile)
            Me.columnConforme = New Global.System.Data.DataColumn("Conforme", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConforme)
            Me.columndtScheda = New Global.System.Data.DataColumn("dtScheda", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtScheda)
            Me.columnFirma = New Global.System.Data.DataColumn("Firma", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFirma)
            Me.columnMansione = New Global.System.Data.DataColumn("Mansione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMansione)
            Me.columnNote = New Global.System.Data.DataColumn("Note", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNote)
            Me.columnNormeBC = New Global.System.Data.DataColumn("NormeBC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeBC)
            Me.columndocFTASSchedaVRCI = New Global.System.Data.DataColumn("docFTASSchedaVRCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndocFTASSchedaVRCI)
            Me.columnRevisione = New Global.System.Data.DataColumn("Revisione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRevisione)
            Me.columnflCondOp01 = New Global.System.Data.DataColumn("flCondOp01", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflCondOp01)
            Me.columnflCondOp02 = New Global.System.Data.DataColumn("flCondOp02", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflCondOp02)
            Me.columnflCondOp03 = New Global.System.Data.DataColumn("flCondOp03", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflCondOp03)
            Me.columnLocalizzazionePericolo = New Global.System.Data.DataColumn("LocalizzazionePericolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocalizzazionePericolo)
            Me.columnProvvedimenti = New Global.System.Data.DataColumn("Provvedimenti", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProvvedimenti)
            Me.columnIndicazioniManuale = New Global.System.Data.DataColumn("IndicazioniManuale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndicazioniManuale)
            Me.columnStimaRischioIniziale = New Global.System.Data.DataColumn("StimaRischioIniziale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStimaRischioIniziale)
            Me.columnStimaRischioFinale = New Global.System.Data.DataColumn("StimaRischioFinale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStimaRischioFinale)
            Me.columnRischioResiduo = New Global.System.Data.DataColumn("RischioResiduo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRischioResiduo)
            Me.columnCondizioni = New Global.System.Data.DataColumn("Condizioni", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCondizioni)
            Me.columnNoteStimaRischioIniziale = New Global.System.Data.DataColumn("NoteStimaRischioIniziale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNoteStimaRischioIniziale)
            Me.columnNoteStimaRischioFinale = New Global.System.Data.DataColumn("NoteStimaRischioFinale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNoteStimaRischioFinale)
            Me.columndocFTASSchedaVRGUID = New Global.System.Data.DataColumn("docFTASSchedaVRGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndocFTASSchedaVRGUID)
            Me.columndocFTASSchedaVRNote = New Global.System.Data.DataColumn("docFTASSchedaVRNote", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndocFTASSchedaVRNote)
            Me.columnNormeA = New Global.System.Data.DataColumn("NormeA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeA)
            Me.columnNormeC = New Global.System.Data.DataColumn("NormeC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeC)
            Me.columnDS = New Global.System.Data.DataColumn("DS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDS)
            Me.columnNodoSX = New Global.System.Data.DataColumn("NodoSX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNodoSX)
            Me.columnNodoDX = New Global.System.Data.DataColumn("NodoDX", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNodoDX)
            Me.columnTotPericoli = New Global.System.Data.DataColumn("TotPericoli", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotPericoli)
            Me.columnTotCartelli = New Global.System.Data.DataColumn("TotCartelli", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotCartelli)
            Me.columnTotAllegati = New Global.System.Data.DataColumn("TotAllegati", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTotAllegati)
            Me.columnNormeCENELEC = New Global.System.Data.DataColumn("NormeCENELEC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNormeCENELEC)
            Me.columnRequisitoGUID.AllowDBNull = false
            Me.columnTipo.MaxLength = 3
            Me.columnCI.MaxLength = 20
            Me.columnTitolo.MaxLength = 255
            Me.columnGUIDP_Norma.AllowDBNull = false
            Me.columnFirma.MaxLength = 255
            Me.columnMansione.MaxLength = 255
            Me.columnNote.MaxLength = 2147483647
            Me.columnNormeBC.MaxLength = 2147483647
            Me.columndocFTASSchedaVRCI.MaxLength = 20
            Me.columnRevisione.MaxLength = 2
            Me.columnLocalizzazionePericolo.MaxLength = 2147483647
            Me.columnProvvedimenti.MaxLength = 2147483647
            Me.columnIndicazioniManuale.MaxLength = 2147483647
            Me.columnStimaRischioIniziale.MaxLength = 255
            Me.columnStimaRischioFinale.MaxLength = 255
            Me.columnRischioResiduo.MaxLength = 2147483647
            Me.columnCondizioni.MaxLength = 2147483647
            Me.columnNoteStimaRischioIniziale.MaxLength = 2147483647
            Me.columnNoteStimaRischioFinale.MaxLength = 2147483647
            Me.columndocFTASSchedaVRNote.MaxLength = 2147483647
            Me.columnNormeA.MaxLength = 2147483647
            Me.columnNormeC.MaxLength = 2147483647
            Me.columnDS.MaxLength = 2147483647
            Me.columnNormeCENELEC.MaxLength = 2147483647
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewdocFTASViewRow() As docFTASViewRow
            Return CType(Me.NewRow,docFTASViewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New docFTASViewRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(docFTASViewRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.docFTASViewRowChangedEvent) Is Nothing) Then
                RaiseEvent docFTASViewRowChanged(Me, New docFTASViewRowChangeEvent(CType(e.Row,docFTASViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.docFTASViewRowChangingEvent) Is Nothing) Then
                RaiseEvent docFTASViewRowChanging(Me, New docFTASViewRowChangeEvent(CType(e.Row,docFTASViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.docFTASViewRowDeletedEvent) Is Nothing) Then
                RaiseEvent docFTASViewRowDeleted(Me, New docFTASViewRowChangeEvent(CType(e.Row,docFTASViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.docFTASViewRowDeletingEvent) Is Nothing) Then
                RaiseEvent docFTASViewRowDeleting(Me, New docFTASViewRowChangeEvent(CType(e.Row,docFTASViewRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovedocFTASViewRow(ByVal row As docFTASViewRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
