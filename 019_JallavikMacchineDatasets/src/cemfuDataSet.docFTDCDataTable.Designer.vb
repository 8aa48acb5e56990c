Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docFTDCDataTable
        Inherits Global.System.Data.TypedTableBase(Of docFTDCRow)
        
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
        
        Private columnflNorma01 As Global.System.Data.DataColumn
        
        Private columnflNorma02 As Global.System.Data.DataColumn
        
        Private columnOrgNome As Global.System.Data.DataColumn
        
        Private columnOrgIndirizzo As Global.System.Data.DataColumn
        
        Private columnOrgCE As Global.System.Data.DataColumn
        
        Private columnOrgFTTRasm As Global.System.Data.DataColumn
        
        Private columnOrgFTVerifica As Global.System.Data.DataColumn
        
        Private columnOrgNumero As Global.System.Data.DataColumn
        
        Private columnOrgScelta As Global.System.Data.DataColumn
        
        Private columnMacchine As Global.System.Data.DataColumn
        
        Private columnComponenti As Global.System.Data.DataColumn
        
        Private columnUteNome As Global.System.Data.DataColumn
        
        Private columnUteIndirizzo As Global.System.Data.DataColumn
        
        Private columnUteCitta As Global.System.Data.DataColumn
        
        Private columnUteCAP As Global.System.Data.DataColumn
        
        Private columnUteProvincia As Global.System.Data.DataColumn
        
        Private columnUteNazione As Global.System.Data.DataColumn
        
        Private columnAltreDirettive As Global.System.Data.DataColumn
        
        Private columnflNorma03 As Global.System.Data.DataColumn
        
        Private columnflNorma04 As Global.System.Data.DataColumn
        
        Private columnRintracciabilita As Global.System.Data.DataColumn
        
        Private columnModuloH As Global.System.Data.DataColumn
        
        Private columnLegislazione As Global.System.Data.DataColumn
        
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
        Public ReadOnly Property LuogoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLuogo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NormeTDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormeTDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property NormeNDSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNormeNDS
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property flNorma01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnflNorma01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property flNorma02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnflNorma02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgNomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgNome
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgIndirizzoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgIndirizzo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgCEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgCE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgFTTRasmColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgFTTRasm
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgFTVerificaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgFTVerifica
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgNumeroColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgNumero
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property OrgSceltaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrgScelta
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UteNomeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUteNome
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UteIndirizzoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUteIndirizzo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UteCittaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUteCitta
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UteCAPColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUteCAP
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UteProvinciaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUteProvincia
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property UteNazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUteNazione
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property AltreDirettiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAltreDirettive
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property flNorma03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnflNorma03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property flNorma04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnflNorma04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property RintracciabilitaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRintracciabilita
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property ModuloHColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnModuloH
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property LegislazioneColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLegislazione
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As docFTDCRow
            Get
                Return CType(Me.Rows(index),docFTDCRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTDCRowChanging As docFTDCRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTDCRowChanged As docFTDCRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTDCRowDeleting As docFTDCRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event docFTDCRowDeleted As docFTDCRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AdddocFTDCRow(ByVal row As docFTDCRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AdddocFTDCRow( _
                    ByVal parentFascicoloTecnicoRowByFK_docFTDC_FascicoloTecnico As FascicoloTecnicoRow,  _
                    ByVal parentNormaRowByFK_docFTDC_Norma As NormaRow,  _
                    ByVal dtDoc As Date,  _
                    ByVal dtFine As Date,  _
                    ByVal Firma As String,  _
                    ByVal Mansione As String,  _
                    ByVal Matricola As String,  _
                    ByVal Uso As String,  _
                    ByVal DenoCommerciale As String,  _
                    ByVal Luogo As String,  _
                    ByVal NormeTDS As String,  _
                    ByVal NormeNDS As String,  _
                    ByVal flNorma01 As Boolean,  _
                    ByVal flNorma02 As Boolean,  _
                    ByVal OrgNome As String,  _
                    ByVal OrgIndirizzo As String,  _
                    ByVal OrgCE As String,  _
                    ByVal OrgFTTRasm As String,  _
                    ByVal OrgFTVerifica As String,  _
                    ByVal OrgNumero As String,  _
                    ByVal OrgScelta As Integer,  _
                    ByVal Macchine As String,  _
                    ByVal Componenti As Integer,  _
                    ByVal UteNome As String,  _
                    ByVal UteIndirizzo As String,  _
                    ByVal UteCitta As String,  _
                    ByVal UteCAP As String,  _
                    ByVal UteProvincia As String,  _
                    ByVal UteNazione As String,  _
                    ByVal AltreDirettive As String,  _
                    ByVal flNorma03 As Boolean,  _
                    ByVal flNorma04 As Boolean,  _
                    ByVal Rintracciabilita As String,  _
                    ByVal ModuloH As String,  _
                    ByVal Legislazione As String) As docFTDCRow
            Dim rowdocFTDCRow As docFTDCRow = CType(Me.NewRow,docFTDCRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, dtDoc, dtFine, Firma, Mansione, Matricola, Uso, DenoCommerciale, Luogo, NormeTDS, NormeNDS, flNorma01, flNorma02, OrgNome, OrgIndirizzo, OrgCE, OrgFTTRasm, OrgFTVerifica, OrgNumero, OrgScelta, Macchine, Componenti, UteNome, UteIndirizzo, UteCitta, UteCAP, UteProvincia, UteNazione, AltreDirettive, flNorma03, flNorma04, Rintracciabilita, ModuloH, Legislazione}
            If (Not (parentFascicoloTecnicoRowByFK_docFTDC_FascicoloTecnico) Is Nothing) Then
                columnValuesArray(0) = parentFascicoloTecnicoRowByFK_docFTDC_FascicoloTecnico(0)
            End If
            If (Not (parentNormaRowByFK_docFTDC_Norma) Is Nothing) Then
                columnValuesArray(1) = parentNormaRowByFK_docFTDC_Norma(0)
            End If
            rowdocFTDCRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowdocFTDCRow)
            Return rowdocFTDCRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByGUID(ByVal GUID As System.Guid) As docFTDCRow
            Return CType(Me.Rows.Find(New Object() {GUID}),docFTDCRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As docFTDCDataTable = CType(MyBase.Clone,docFTDCDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New docFTDCDataTable()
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
            Me.columnLuogo = MyBase.Columns("Luogo")
            Me.columnNormeTDS = MyBase.Columns("NormeTDS")
            Me.columnNormeNDS = MyBase.Columns("NormeNDS")
            Me.columnflNorma01 = MyBase.Columns("flNorma01")
            Me.columnflNorma02 = MyBase.Columns("flNorma02")
            Me.columnOrgNome = MyBase.Columns("OrgNome")
            Me.columnOrgIndirizzo = MyBase.Columns("OrgIndirizzo")
            Me.columnOrgCE = MyBase.Columns("OrgCE")
            Me.columnOrgFTTRasm = MyBase.Columns("OrgFTTRasm")
            Me.columnOrgFTVerifica = MyBase.Columns("OrgFTVerifica")
            Me.columnOrgNumero = MyBase.Columns("OrgNumero")
            Me.columnOrgScelta = MyBase.Columns("OrgScelta")
            Me.columnMacchine = MyBase.Columns("Macchine")
            Me.columnComponenti = MyBase.Columns("Componenti")
            Me.columnUteNome = MyBase.Columns("UteNome")
            Me.columnUteIndirizzo = MyBase.Columns("UteIndirizzo")
            Me.columnUteCitta = MyBase.Columns("UteCitta")
            Me.columnUteCAP = MyBase.Columns("UteCAP")
            Me.columnUteProvincia = MyBase.Columns("UteProvincia")
            Me.columnUteNazione = MyBase.Columns("UteNazione")
            Me.columnAltreDirettive = MyBase.Columns("AltreDirettive")
            Me.columnflNorma03 = MyBase.Columns("flNorma03")
            Me.columnflNorma04 = MyBase.Columns("flNorma04")
            Me.columnRintracciabilita = MyBase.Columns("Rintracciabilita")
            Me.columnModuloH = MyBase.Columns("ModuloH")
            Me.columnLegislazione = MyBase.Columns("Legislazione")
        End Sub
        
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
            Me.columnflNorma01 = New Global.System.Data.DataColumn("flNorma01", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflNorma01)
            Me.columnflNorma02 = New Global.System.Data.DataColumn("flNorma02", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflNorma02)
            Me.columnOrgNome = New Global.System.Data.DataColumn("OrgNome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgNome)
            Me.columnOrgIndirizzo = New Global.System.Data.DataColumn("OrgIndirizzo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgIndirizzo)
            Me.columnOrgCE = New Global.System.Data.DataColumn("OrgCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgCE)
            Me.columnOrgFTTRasm = New Global.System.Data.DataColumn("OrgFTTRasm", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgFTTRasm)
            Me.columnOrgFTVerifica = New Global.System.Data.DataColumn("OrgFTVerifica", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgFTVerifica)
            Me.columnOrgNumero = New Global.System.Data.DataColumn("OrgNumero", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgNumero)
            Me.columnOrgScelta = New Global.System.Data.DataColumn("OrgScelta", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrgScelta)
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
            Me.columnAltreDirettive = New Global.System.Data.DataColumn("AltreDirettive", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAltreDirettive)
            Me.columnflNorma03 = New Global.System.Data.DataColumn("flNorma03", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflNorma03)
            Me.columnflNorma04 = New Global.System.Data.DataColumn("flNorma04", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflNorma04)
            Me.columnRintracciabilita = New Global.System.Data.DataColumn("Rintracciabilita", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRintracciabilita)
            Me.columnModuloH = New Global.System.Data.DataColumn("ModuloH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnModuloH)
            Me.columnLegislazione = New Global.System.Data.DataColumn("Legislazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLegislazione)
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
            Me.columnOrgNome.MaxLength = 255
            Me.columnOrgIndirizzo.MaxLength = 255
            Me.columnOrgCE.MaxLength = 50
            Me.columnOrgFTTRasm.MaxLength = 50
            Me.columnOrgFTVerifica.MaxLength = 50
            Me.columnOrgNumero.MaxLength = 16
            Me.columnMacchine.MaxLength = 2147483647
            Me.columnUteNome.MaxLength = 255
            Me.columnUteIndirizzo.MaxLength = 255
            Me.columnUteCitta.MaxLength = 150
            Me.columnUteCAP.MaxLength = 10
            Me.columnUteProvincia.MaxLength = 2
            Me.columnUteNazione.MaxLength = 50
            Me.columnAltreDirettive.MaxLength = 2147483647
            Me.columnRintracciabilita.MaxLength = 2147483647
            Me.columnModuloH.MaxLength = 50
            Me.columnLegislazione.MaxLength = 2147483647
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewdocFTDCRow() As docFTDCRow
            Return CType(Me.NewRow,docFTDCRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New docFTDCRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(docFTDCRow)
        End Function
        
    End Class
    
End Class
