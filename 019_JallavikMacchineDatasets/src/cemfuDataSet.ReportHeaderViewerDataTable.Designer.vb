Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ReportHeaderViewerDataTable
        Inherits Global.System.Data.TypedTableBase(Of ReportHeaderViewerRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ReportHeaderViewerRowChanged As ReportHeaderViewerRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ReportHeaderViewerRowDeleting As ReportHeaderViewerRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event ReportHeaderViewerRowDeleted As ReportHeaderViewerRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddReportHeaderViewerRow(ByVal row As ReportHeaderViewerRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddReportHeaderViewerRow( _
                    ByVal MacchinaCI As String,  _
                    ByVal MacchinaTipo As String,  _
                    ByVal MacchinaMatricola As String,  _
                    ByVal MacchinaRevisione As String,  _
                    ByVal MacchinaAnno As Short,  _
                    ByVal dtRevisione As Date,  _
                    ByVal MacchinaDS As String,  _
                    ByVal MacchinaUso As String,  _
                    ByVal DenoCommerciale As String,  _
                    ByVal flAllegatoIV As Boolean,  _
                    ByVal flNormeA As Boolean,  _
                    ByVal GUIDAllegatoIV As System.Guid,  _
                    ByVal flLinea As Boolean,  _
                    ByVal GUIDP_Macchina As System.Guid,  _
                    ByVal Marchio As String,  _
                    ByVal GUIDDirettiva As System.Guid,  _
                    ByVal ProgettoCI As String,  _
                    ByVal ProgettoDS As String,  _
                    ByVal AziendaRagioneSociale As String,  _
                    ByVal AziendaPIVA As String,  _
                    ByVal AziendaIndirizzo As String,  _
                    ByVal AziendaCitta As String,  _
                    ByVal AziendaCAP As String,  _
                    ByVal AziendaProvincia As String,  _
                    ByVal AziendaNazione As String,  _
                    ByVal AziendaTel As String,  _
                    ByVal AziendaFax As String,  _
                    ByVal AziendaEmail As String,  _
                    ByVal AziendaSito As String,  _
                    ByVal AziendaLogoGUID As System.Guid,  _
                    ByVal AziendaLogoOggetto() As Byte,  _
                    ByVal SocietaRagioneSociale As String,  _
                    ByVal SocietaPIVA As String,  _
                    ByVal SocietaIndirizzo As String,  _
                    ByVal SocietaCitta As String,  _
                    ByVal SocietaCAP As String,  _
                    ByVal SocietaProvincia As String,  _
                    ByVal SocietaNazione As String,  _
                    ByVal SocietaTel As String,  _
                    ByVal SocietaFax As String,  _
                    ByVal SocietaEmail As String,  _
                    ByVal SocietaSito As String,  _
                    ByVal SocietaLogoGUID As System.Guid,  _
                    ByVal SocietaLogo() As Byte,  _
                    ByVal DocGUID As System.Guid,  _
                    ByVal DocCI As String,  _
                    ByVal MacchinaGUID As System.Guid,  _
                    ByVal DocTitolo As String,  _
                    ByVal MacchinaTipoProdotto As String,  _
                    ByVal DocLocalizzazione As String,  _
                    ByVal MacchinaLogoGUID As System.Guid,  _
                    ByVal MacchinaLogoTipo As String,  _
                    ByVal MacchinaLogo() As Byte) As ReportHeaderViewerRow
            Dim rowReportHeaderViewerRow As ReportHeaderViewerRow = CType(Me.NewRow,ReportHeaderViewerRow)
            Dim columnValuesArray() As Object = New Object() {MacchinaCI, MacchinaTipo, MacchinaMatricola, MacchinaRevisione, MacchinaAnno, dtRevisione, MacchinaDS, MacchinaUso, DenoCommerciale, flAllegatoIV, flNormeA, GUIDAllegatoIV, flLinea, GUIDP_Macchina, Marchio, GUIDDirettiva, ProgettoCI, ProgettoDS, AziendaRagioneSociale, AziendaPIVA, AziendaIndirizzo, AziendaCitta, AziendaCAP, AziendaProvincia, AziendaNazione, AziendaTel, AziendaFax, AziendaEmail, AziendaSito, AziendaLogoGUID, AziendaLogoOggetto, SocietaRagioneSociale, SocietaPIVA, SocietaIndirizzo, SocietaCitta, SocietaCAP, SocietaProvincia, SocietaNazione, SocietaTel, SocietaFax, SocietaEmail, SocietaSito, SocietaLogoGUID, SocietaLogo, DocGUID, DocCI, MacchinaGUID, DocTitolo, MacchinaTipoProdotto, DocLocalizzazione, MacchinaLogoGUID, MacchinaLogoTipo, MacchinaLogo}
            rowReportHeaderViewerRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowReportHeaderViewerRow)
            Return rowReportHeaderViewerRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByDocGUID(ByVal DocGUID As Global.System.Guid) As ReportHeaderViewerRow
            Return CType(Me.Rows.Find(New Object() {DocGUID}),ReportHeaderViewerRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ReportHeaderViewerDataTable = CType(MyBase.Clone,ReportHeaderViewerDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ReportHeaderViewerDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnMacchinaCI = MyBase.Columns("MacchinaCI")
            Me.columnMacchinaTipo = MyBase.Columns("MacchinaTipo")
            Me.columnMacchinaMatricola = MyBase.Columns("MacchinaMatricola")
            Me.columnMacchinaRevisione = MyBase.Columns("MacchinaRevisione")
            Me.columnMacchinaAnno = MyBase.Columns("MacchinaAnno")
            Me.columndtRevisione = MyBase.Columns("dtRevisione")
            Me.columnMacchinaDS = MyBase.Columns("MacchinaDS")
            Me.columnMacchinaUso = MyBase.Columns("MacchinaUso")
            Me.columnDenoCommerciale = MyBase.Columns("DenoCommerciale")
            Me.columnflAllegatoIV = MyBase.Columns("flAllegatoIV")
            Me.columnflNormeA = MyBase.Columns("flNormeA")
            Me.columnGUIDAllegatoIV = MyBase.Columns("GUIDAllegatoIV")
            Me.columnflLinea = MyBase.Columns("flLinea")
            Me.columnGUIDP_Macchina = MyBase.Columns("GUIDP_Macchina")
            Me.columnMarchio = MyBase.Columns("Marchio")
            Me.columnGUIDDirettiva = MyBase.Columns("GUIDDirettiva")
            Me.columnProgettoCI = MyBase.Columns("ProgettoCI")
            Me.columnProgettoDS = MyBase.Columns("ProgettoDS")
            Me.columnAziendaRagioneSociale = MyBase.Columns("AziendaRagioneSociale")
            Me.columnAziendaPIVA = MyBase.Columns("AziendaPIVA")
            Me.columnAziendaIndirizzo = MyBase.Columns("AziendaIndirizzo")
            Me.columnAziendaCitta = MyBase.Columns("AziendaCitta")
            Me.columnAziendaCAP = MyBase.Columns("AziendaCAP")
            Me.columnAziendaProvincia = MyBase.Columns("AziendaProvincia")
            Me.columnAziendaNazione = MyBase.Columns("AziendaNazione")
            Me.columnAziendaTel = MyBase.Columns("AziendaTel")
            Me.columnAziendaFax = MyBase.Columns("AziendaFax")
            Me.columnAziendaEmail = MyBase.Columns("AziendaEmail")
            Me.columnAziendaSito = MyBase.Columns("AziendaSito")
            Me.columnAziendaLogoGUID = MyBase.Columns("AziendaLogoGUID")
            Me.columnAziendaLogoOggetto = MyBase.Columns("AziendaLogoOggetto")
            Me.columnSocietaRagioneSociale = MyBase.Columns("SocietaRagioneSociale")
            Me.columnSocietaPIVA = MyBase.Columns("SocietaPIVA")
            Me.columnSocietaIndirizzo = MyBase.Columns("SocietaIndirizzo")
            Me.columnSocietaCitta = MyBase.Columns("SocietaCitta")
            Me.columnSocietaCAP = MyBase.Columns("SocietaCAP")
            Me.columnSocietaProvincia = MyBase.Columns("SocietaProvincia")
            Me.columnSocietaNazione = MyBase.Columns("SocietaNazione")
            Me.columnSocietaTel = MyBase.Columns("SocietaTel")
            Me.columnSocietaFax = MyBase.Columns("SocietaFax")
            Me.columnSocietaEmail = MyBase.Columns("SocietaEmail")
            Me.columnSocietaSito = MyBase.Columns("SocietaSito")
            Me.columnSocietaLogoGUID = MyBase.Columns("SocietaLogoGUID")
            Me.columnSocietaLogo = MyBase.Columns("SocietaLogo")
            Me.columnDocGUID = MyBase.Columns("DocGUID")
            Me.columnDocCI = MyBase.Columns("DocCI")
            Me.columnMacchinaGUID = MyBase.Columns("MacchinaGUID")
            Me.columnDocTitolo = MyBase.Columns("DocTitolo")
            Me.columnMacchinaTipoProdotto = MyBase.Columns("MacchinaTipoProdotto")
            Me.columnDocLocalizzazione = MyBase.Columns("DocLocalizzazione")
            Me.columnMacchinaLogoGUID = MyBase.Columns("MacchinaLogoGUID")
            Me.columnMacchinaLogoTipo = MyBase.Columns("MacchinaLogoTipo")
            Me.columnMacchinaLogo = MyBase.Columns("MacchinaLogo")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnMacchinaCI = New Global.System.Data.DataColumn("MacchinaCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaCI)
            Me.columnMacchinaTipo = New Global.System.Data.DataColumn("MacchinaTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaTipo)
            Me.columnMacchinaMatricola = New Global.System.Data.DataColumn("MacchinaMatricola", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaMatricola)
            Me.columnMacchinaRevisione = New Global.System.Data.DataColumn("MacchinaRevisione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaRevisione)
            Me.columnMacchinaAnno = New Global.System.Data.DataColumn("MacchinaAnno", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaAnno)
            Me.columndtRevisione = New Global.System.Data.DataColumn("dtRevisione", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndtRevisione)
            Me.columnMacchinaDS = New Global.System.Data.DataColumn("MacchinaDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaDS)
            Me.columnMacchinaUso = New Global.System.Data.DataColumn("MacchinaUso", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaUso)
            Me.columnDenoCommerciale = New Global.System.Data.DataColumn("DenoCommerciale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDenoCommerciale)
            Me.columnflAllegatoIV = New Global.System.Data.DataColumn("flAllegatoIV", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflAllegatoIV)
            Me.columnflNormeA = New Global.System.Data.DataColumn("flNormeA", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflNormeA)
            Me.columnGUIDAllegatoIV = New Global.System.Data.DataColumn("GUIDAllegatoIV", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDAllegatoIV)
            Me.columnflLinea = New Global.System.Data.DataColumn("flLinea", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnflLinea)
            Me.columnGUIDP_Macchina = New Global.System.Data.DataColumn("GUIDP_Macchina", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDP_Macchina)
            Me.columnMarchio = New Global.System.Data.DataColumn("Marchio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMarchio)
            Me.columnGUIDDirettiva = New Global.System.Data.DataColumn("GUIDDirettiva", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGUIDDirettiva)
            Me.columnProgettoCI = New Global.System.Data.DataColumn("ProgettoCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProgettoCI)
            Me.columnProgettoDS = New Global.System.Data.DataColumn("ProgettoDS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProgettoDS)
            Me.columnAziendaRagioneSociale = New Global.System.Data.DataColumn("AziendaRagioneSociale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaRagioneSociale)
            Me.columnAziendaPIVA = New Global.System.Data.DataColumn("AziendaPIVA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaPIVA)
            Me.columnAziendaIndirizzo = New Global.System.Data.DataColumn("AziendaIndirizzo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaIndirizzo)
            Me.columnAziendaCitta = New Global.System.Data.DataColumn("AziendaCitta", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaCitta)
            Me.columnAziendaCAP = New Global.System.Data.DataColumn("AziendaCAP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaCAP)
            Me.columnAziendaProvincia = New Global.System.Data.DataColumn("AziendaProvincia", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaProvincia)
            Me.columnAziendaNazione = New Global.System.Data.DataColumn("AziendaNazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaNazione)
            Me.columnAziendaTel = New Global.System.Data.DataColumn("AziendaTel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaTel)
            Me.columnAziendaFax = New Global.System.Data.DataColumn("AziendaFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaFax)
            Me.columnAziendaEmail = New Global.System.Data.DataColumn("AziendaEmail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaEmail)
            Me.columnAziendaSito = New Global.System.Data.DataColumn("AziendaSito", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaSito)
            Me.columnAziendaLogoGUID = New Global.System.Data.DataColumn("AziendaLogoGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaLogoGUID)
            Me.columnAziendaLogoOggetto = New Global.System.Data.DataColumn("AziendaLogoOggetto", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAziendaLogoOggetto)
            Me.columnSocietaRagioneSociale = New Global.System.Data.DataColumn("SocietaRagioneSociale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaRagioneSociale)
            Me.columnSocietaPIVA = New Global.System.Data.DataColumn("SocietaPIVA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaPIVA)
            Me.columnSocietaIndirizzo = New Global.System.Data.DataColumn("SocietaIndirizzo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaIndirizzo)
            Me.columnSocietaCitta = New Global.System.Data.DataColumn("SocietaCitta", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaCitta)
            Me.columnSocietaCAP = New Global.System.Data.DataColumn("SocietaCAP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaCAP)
            Me.columnSocietaProvincia = New Global.System.Data.DataColumn("SocietaProvincia", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaProvincia)
            Me.columnSocietaNazione = New Global.System.Data.DataColumn("SocietaNazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaNazione)
            Me.columnSocietaTel = New Global.System.Data.DataColumn("SocietaTel", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaTel)
            Me.columnSocietaFax = New Global.System.Data.DataColumn("SocietaFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaFax)
            Me.columnSocietaEmail = New Global.System.Data.DataColumn("SocietaEmail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaEmail)
            Me.columnSocietaSito = New Global.System.Data.DataColumn("SocietaSito", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaSito)
            Me.columnSocietaLogoGUID = New Global.System.Data.DataColumn("SocietaLogoGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaLogoGUID)
            Me.columnSocietaLogo = New Global.System.Data.DataColumn("SocietaLogo", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSocietaLogo)
            Me.columnDocGUID = New Global.System.Data.DataColumn("DocGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDocGUID)
            Me.columnDocCI = New Global.System.Data.DataColumn("DocCI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDocCI)
            Me.columnMacchinaGUID = New Global.System.Data.DataColumn("MacchinaGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaGUID)
            Me.columnDocTitolo = New Global.System.Data.DataColumn("DocTitolo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDocTitolo)
            Me.columnMacchinaTipoProdotto = New Global.System.Data.DataColumn("MacchinaTipoProdotto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaTipoProdotto)
            Me.columnDocLocalizzazione = New Global.System.Data.DataColumn("DocLocalizzazione", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDocLocalizzazione)
            Me.columnMacchinaLogoGUID = New Global.System.Data.DataColumn("MacchinaLogoGUID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaLogoGUID)
            Me.columnMacchinaLogoTipo = New Global.System.Data.DataColumn("MacchinaLogoTipo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaLogoTipo)
            Me.columnMacchinaLogo = New Global.System.Data.DataColumn("MacchinaLogo", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMacchinaLogo)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("ReportHeaderViewerKey1", New Global.System.Data.DataColumn() {Me.columnDocGUID}, true))
            Me.columnMacchinaCI.MaxLength = 100
            Me.columnMacchinaTipo.MaxLength = 50
            Me.columnMacchinaMatricola.MaxLength = 50
            Me.columnMacchinaRevisione.MaxLength = 2
            Me.columnMacchinaDS.MaxLength = 255
            Me.columnMacchinaUso.MaxLength = 255
            Me.columnDenoCommerciale.MaxLength = 255
            Me.columnMarchio.MaxLength = 255
            Me.columnProgettoCI.MaxLength = 30
            Me.columnProgettoDS.MaxLength = 255
            Me.columnAziendaRagioneSociale.AllowDBNull = false
            Me.columnAziendaRagioneSociale.MaxLength = 255
            Me.columnAziendaPIVA.MaxLength = 20
            Me.columnAziendaIndirizzo.MaxLength = 255
            Me.columnAziendaCitta.MaxLength = 150
            Me.columnAziendaCAP.MaxLength = 10
            Me.columnAziendaProvincia.MaxLength = 2
            Me.columnAziendaNazione.MaxLength = 50
            Me.columnAziendaTel.MaxLength = 30
            Me.columnAziendaFax.MaxLength = 30
            Me.columnAziendaEmail.MaxLength = 100
            Me.columnAziendaSito.MaxLength = 255
            Me.columnSocietaRagioneSociale.MaxLength = 255
            Me.columnSocietaPIVA.MaxLength = 20
            Me.columnSocietaIndirizzo.MaxLength = 255
            Me.columnSocietaCitta.MaxLength = 150
            Me.columnSocietaCAP.MaxLength = 10
            Me.columnSocietaProvincia.MaxLength = 2
            Me.columnSocietaNazione.MaxLength = 50
            Me.columnSocietaTel.MaxLength = 30
            Me.columnSocietaFax.MaxLength = 30
            Me.columnSocietaEmail.MaxLength = 100
            Me.columnSocietaSito.MaxLength = 255
            Me.columnDocGUID.AllowDBNull = false
            Me.columnDocGUID.Unique = true
            Me.columnDocCI.MaxLength = 20
            Me.columnMacchinaGUID.AllowDBNull = false
            Me.columnDocTitolo.MaxLength = 255
            Me.columnMacchinaTipoProdotto.MaxLength = 255
            Me.columnDocLocalizzazione.MaxLength = 4
            Me.columnMacchinaLogoTipo.MaxLength = 3
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewReportHeaderViewerRow() As ReportHeaderViewerRow
            Return CType(Me.NewRow,ReportHeaderViewerRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ReportHeaderViewerRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ReportHeaderViewerRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ReportHeaderViewerRowChangedEvent) Is Nothing) Then
                RaiseEvent ReportHeaderViewerRowChanged(Me, New ReportHeaderViewerRowChangeEvent(CType(e.Row,ReportHeaderViewerRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ReportHeaderViewerRowChangingEvent) Is Nothing) Then
                RaiseEvent ReportHeaderViewerRowChanging(Me, New ReportHeaderViewerRowChangeEvent(CType(e.Row,ReportHeaderViewerRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ReportHeaderViewerRowDeletedEvent) Is Nothing) Then
                RaiseEvent ReportHeaderViewerRowDeleted(Me, New ReportHeaderViewerRowChangeEvent(CType(e.Row,ReportHeaderViewerRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ReportHeaderViewerRowDeletingEvent) Is Nothing) Then
                RaiseEvent ReportHeaderViewerRowDeleting(Me, New ReportHeaderViewerRowChangeEvent(CType(e.Row,ReportHeaderViewerRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemoveReportHeaderViewerRow(ByVal row As ReportHeaderViewerRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
