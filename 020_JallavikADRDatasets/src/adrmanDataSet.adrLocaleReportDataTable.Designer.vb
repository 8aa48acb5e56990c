Option Strict Off
Option Explicit On

Partial Public Class adrmanDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class adrLocaleReportDataTable
        Inherits Global.System.Data.TypedTableBase(Of adrLocaleReportRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo340Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo340
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo350Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo350
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo360Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo360
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo370Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo370
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo380Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo380
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo381Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo381
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo382Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo382
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo390Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo390
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo400Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo400
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo410Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo410
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo420Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo420
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo430Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo430
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo440Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo440
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public ReadOnly Property Campo450Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnCampo450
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As adrLocaleReportRow
            Get
                Return CType(Me.Rows(index),adrLocaleReportRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event adrLocaleReportRowChanging As adrLocaleReportRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event adrLocaleReportRowChanged As adrLocaleReportRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event adrLocaleReportRowDeleting As adrLocaleReportRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Event adrLocaleReportRowDeleted As adrLocaleReportRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Sub AddadrLocaleReportRow(ByVal row As adrLocaleReportRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overloads Function AddadrLocaleReportRow( _
                    ByVal Locale As String,  _
                    ByVal IDReport As Integer,  _
                    ByVal Campo010 As String,  _
                    ByVal Campo020 As String,  _
                    ByVal Campo030 As String,  _
                    ByVal Campo040 As String,  _
                    ByVal Campo050 As String,  _
                    ByVal Campo060 As String,  _
                    ByVal Campo070 As String,  _
                    ByVal Campo080 As String,  _
                    ByVal Campo090 As String,  _
                    ByVal Campo100 As String,  _
                    ByVal Campo110 As String,  _
                    ByVal Campo120 As String,  _
                    ByVal Campo130 As String,  _
                    ByVal Campo140 As String,  _
                    ByVal Campo150 As String,  _
                    ByVal Campo160 As String,  _
                    ByVal Campo170 As String,  _
                    ByVal Campo180 As String,  _
                    ByVal Campo190 As String,  _
                    ByVal Campo200 As String,  _
                    ByVal Campo210 As String,  _
                    ByVal Campo220 As String,  _
                    ByVal Campo230 As String,  _
                    ByVal Campo240 As String,  _
                    ByVal Campo250 As String,  _
                    ByVal Campo260 As String,  _
                    ByVal Campo270 As String,  _
                    ByVal Campo280 As String,  _
                    ByVal Campo290 As String,  _
                    ByVal Campo300 As String,  _
                    ByVal Campo310 As String,  _
                    ByVal Campo320 As String,  _
                    ByVal Campo330 As String,  _
                    ByVal Campo340 As String,  _
                    ByVal Campo350 As String,  _
                    ByVal Campo360 As String,  _
                    ByVal Campo370 As String,  _
                    ByVal Campo380 As String,  _
                    ByVal Campo381 As String,  _
                    ByVal Campo382 As String,  _
                    ByVal Campo390 As String,  _
                    ByVal Campo400 As String,  _
                    ByVal Campo410 As String,  _
                    ByVal Campo420 As String,  _
                    ByVal Campo430 As String,  _
                    ByVal Campo440 As String,  _
                    ByVal Campo450 As String) As adrLocaleReportRow
            Dim rowadrLocaleReportRow As adrLocaleReportRow = CType(Me.NewRow,adrLocaleReportRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Locale, IDReport, Campo010, Campo020, Campo030, Campo040, Campo050, Campo060, Campo070, Campo080, Campo090, Campo100, Campo110, Campo120, Campo130, Campo140, Campo150, Campo160, Campo170, Campo180, Campo190, Campo200, Campo210, Campo220, Campo230, Campo240, Campo250, Campo260, Campo270, Campo280, Campo290, Campo300, Campo310, Campo320, Campo330, Campo340, Campo350, Campo360, Campo370, Campo380, Campo381, Campo382, Campo390, Campo400, Campo410, Campo420, Campo430, Campo440, Campo450}
            rowadrLocaleReportRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowadrLocaleReportRow)
            Return rowadrLocaleReportRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function FindByID(ByVal ID As Integer) As adrLocaleReportRow
            Return CType(Me.Rows.Find(New Object() {ID}),adrLocaleReportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As adrLocaleReportDataTable = CType(MyBase.Clone,adrLocaleReportDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New adrLocaleReportDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnLocale = MyBase.Columns("Locale")
            Me.columnIDReport = MyBase.Columns("IDReport")
            Me.columnCampo010 = MyBase.Columns("Campo010")
            Me.columnCampo020 = MyBase.Columns("Campo020")
            Me.columnCampo030 = MyBase.Columns("Campo030")
            Me.columnCampo040 = MyBase.Columns("Campo040")
            Me.columnCampo050 = MyBase.Columns("Campo050")
            Me.columnCampo060 = MyBase.Columns("Campo060")
            Me.columnCampo070 = MyBase.Columns("Campo070")
            Me.columnCampo080 = MyBase.Columns("Campo080")
            Me.columnCampo090 = MyBase.Columns("Campo090")
            Me.columnCampo100 = MyBase.Columns("Campo100")
            Me.columnCampo110 = MyBase.Columns("Campo110")
            Me.columnCampo120 = MyBase.Columns("Campo120")
            Me.columnCampo130 = MyBase.Columns("Campo130")
            Me.columnCampo140 = MyBase.Columns("Campo140")
            Me.columnCampo150 = MyBase.Columns("Campo150")
            Me.columnCampo160 = MyBase.Columns("Campo160")
            Me.columnCampo170 = MyBase.Columns("Campo170")
            Me.columnCampo180 = MyBase.Columns("Campo180")
            Me.columnCampo190 = MyBase.Columns("Campo190")
            Me.columnCampo200 = MyBase.Columns("Campo200")
            Me.columnCampo210 = MyBase.Columns("Campo210")
            Me.columnCampo220 = MyBase.Columns("Campo220")
            Me.columnCampo230 = MyBase.Columns("Campo230")
            Me.columnCampo240 = MyBase.Columns("Campo240")
            Me.columnCampo250 = MyBase.Columns("Campo250")
            Me.columnCampo260 = MyBase.Columns("Campo260")
            Me.columnCampo270 = MyBase.Columns("Campo270")
            Me.columnCampo280 = MyBase.Columns("Campo280")
            Me.columnCampo290 = MyBase.Columns("Campo290")
            Me.columnCampo300 = MyBase.Columns("Campo300")
            Me.columnCampo310 = MyBase.Columns("Campo310")
            Me.columnCampo320 = MyBase.Columns("Campo320")
            Me.columnCampo330 = MyBase.Columns("Campo330")
            Me.columnCampo340 = MyBase.Columns("Campo340")
            Me.columnCampo350 = MyBase.Columns("Campo350")
            Me.columnCampo360 = MyBase.Columns("Campo360")
            Me.columnCampo370 = MyBase.Columns("Campo370")
            Me.columnCampo380 = MyBase.Columns("Campo380")
            Me.columnCampo381 = MyBase.Columns("Campo381")
            Me.columnCampo382 = MyBase.Columns("Campo382")
            Me.columnCampo390 = MyBase.Columns("Campo390")
            Me.columnCampo400 = MyBase.Columns("Campo400")
            Me.columnCampo410 = MyBase.Columns("Campo410")
            Me.columnCampo420 = MyBase.Columns("Campo420")
            Me.columnCampo430 = MyBase.Columns("Campo430")
            Me.columnCampo440 = MyBase.Columns("Campo440")
            Me.columnCampo450 = MyBase.Columns("Campo450")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnLocale = New Global.System.Data.DataColumn("Locale", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocale)
            Me.columnIDReport = New Global.System.Data.DataColumn("IDReport", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIDReport)
            Me.columnCampo010 = New Global.System.Data.DataColumn("Campo010", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo010)
            Me.columnCampo020 = New Global.System.Data.DataColumn("Campo020", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo020)
            Me.columnCampo030 = New Global.System.Data.DataColumn("Campo030", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo030)
            Me.columnCampo040 = New Global.System.Data.DataColumn("Campo040", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo040)
            Me.columnCampo050 = New Global.System.Data.DataColumn("Campo050", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo050)
            Me.columnCampo060 = New Global.System.Data.DataColumn("Campo060", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo060)
            Me.columnCampo070 = New Global.System.Data.DataColumn("Campo070", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo070)
            Me.columnCampo080 = New Global.System.Data.DataColumn("Campo080", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo080)
            Me.columnCampo090 = New Global.System.Data.DataColumn("Campo090", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo090)
            Me.columnCampo100 = New Global.System.Data.DataColumn("Campo100", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo100)
            Me.columnCampo110 = New Global.System.Data.DataColumn("Campo110", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo110)
            Me.columnCampo120 = New Global.System.Data.DataColumn("Campo120", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo120)
            Me.columnCampo130 = New Global.System.Data.DataColumn("Campo130", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo130)
            Me.columnCampo140 = New Global.System.Data.DataColumn("Campo140", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo140)
            Me.columnCampo150 = New Global.System.Data.DataColumn("Campo150", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo150)
            Me.columnCampo160 = New Global.System.Data.DataColumn("Campo160", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo160)
            Me.columnCampo170 = New Global.System.Data.DataColumn("Campo170", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo170)
            Me.columnCampo180 = New Global.System.Data.DataColumn("Campo180", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo180)
            Me.columnCampo190 = New Global.System.Data.DataColumn("Campo190", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo190)
            Me.columnCampo200 = New Global.System.Data.DataColumn("Campo200", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo200)
            Me.columnCampo210 = New Global.System.Data.DataColumn("Campo210", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo210)
            Me.columnCampo220 = New Global.System.Data.DataColumn("Campo220", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo220)
            Me.columnCampo230 = New Global.System.Data.DataColumn("Campo230", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo230)
            Me.columnCampo240 = New Global.System.Data.DataColumn("Campo240", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo240)
            Me.columnCampo250 = New Global.System.Data.DataColumn("Campo250", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo250)
            Me.columnCampo260 = New Global.System.Data.DataColumn("Campo260", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo260)
            Me.columnCampo270 = New Global.System.Data.DataColumn("Campo270", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo270)
            Me.columnCampo280 = New Global.System.Data.DataColumn("Campo280", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo280)
            Me.columnCampo290 = New Global.System.Data.DataColumn("Campo290", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo290)
            Me.columnCampo300 = New Global.System.Data.DataColumn("Campo300", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo300)
            Me.columnCampo310 = New Global.System.Data.DataColumn("Campo310", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo310)
            Me.columnCampo320 = New Global.System.Data.DataColumn("Campo320", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo320)
            Me.columnCampo330 = New Global.System.Data.DataColumn("Campo330", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo330)
            Me.columnCampo340 = New Global.System.Data.DataColumn("Campo340", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo340)
            Me.columnCampo350 = New Global.System.Data.DataColumn("Campo350", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo350)
            Me.columnCampo360 = New Global.System.Data.DataColumn("Campo360", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo360)
            Me.columnCampo370 = New Global.System.Data.DataColumn("Campo370", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo370)
            Me.columnCampo380 = New Global.System.Data.DataColumn("Campo380", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo380)
            Me.columnCampo381 = New Global.System.Data.DataColumn("Campo381", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo381)
            Me.columnCampo382 = New Global.System.Data.DataColumn("Campo382", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo382)
            Me.columnCampo390 = New Global.System.Data.DataColumn("Campo390", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo390)
            Me.columnCampo400 = New Global.System.Data.DataColumn("Campo400", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo400)
            Me.columnCampo410 = New Global.System.Data.DataColumn("Campo410", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo410)
            Me.columnCampo420 = New Global.System.Data.DataColumn("Campo420", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo420)
            Me.columnCampo430 = New Global.System.Data.DataColumn("Campo430", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo430)
            Me.columnCampo440 = New Global.System.Data.DataColumn("Campo440", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo440)
            Me.columnCampo450 = New Global.System.Data.DataColumn("Campo450", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCampo450)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AutoIncrement = true
            Me.columnID.AutoIncrementSeed = -1
            Me.columnID.AutoIncrementStep = -1
            Me.columnID.AllowDBNull = false
            Me.columnID.ReadOnly = true
            Me.columnID.Unique = true
            Me.columnLocale.AllowDBNull = false
            Me.columnLocale.MaxLength = 2
            Me.columnCampo010.MaxLength = 255
            Me.columnCampo020.MaxLength = 255
            Me.columnCampo030.MaxLength = 255
            Me.columnCampo040.MaxLength = 255
            Me.columnCampo050.MaxLength = 255
            Me.columnCampo060.MaxLength = 255
            Me.columnCampo070.MaxLength = 255
            Me.columnCampo080.MaxLength = 255
            Me.columnCampo090.MaxLength = 255
            Me.columnCampo100.MaxLength = 255
            Me.columnCampo110.MaxLength = 255
            Me.columnCampo120.MaxLength = 255
            Me.columnCampo130.MaxLength = 255
            Me.columnCampo140.MaxLength = 255
            Me.columnCampo150.MaxLength = 255
            Me.columnCampo160.MaxLength = 255
            Me.columnCampo170.MaxLength = 255
            Me.columnCampo180.MaxLength = 255
            Me.columnCampo190.MaxLength = 255
            Me.columnCampo200.MaxLength = 255
            Me.columnCampo210.MaxLength = 255
            Me.columnCampo220.MaxLength = 255
            Me.columnCampo230.MaxLength = 255
            Me.columnCampo240.MaxLength = 255
            Me.columnCampo250.MaxLength = 255
            Me.columnCampo260.MaxLength = 255
            Me.columnCampo270.MaxLength = 255
            Me.columnCampo280.MaxLength = 255
            Me.columnCampo290.MaxLength = 255
            Me.columnCampo300.MaxLength = 255
            Me.columnCampo310.MaxLength = 255
            Me.columnCampo320.MaxLength = 255
            Me.columnCampo330.MaxLength = 2147483647
            Me.columnCampo340.MaxLength = 255
            Me.columnCampo350.MaxLength = 255
            Me.columnCampo360.MaxLength = 2147483647
            Me.columnCampo370.MaxLength = 2147483647
            Me.columnCampo380.MaxLength = 2147483647
            Me.columnCampo381.MaxLength = 255
            Me.columnCampo382.MaxLength = 255
            Me.columnCampo390.MaxLength = 2147483647
            Me.columnCampo400.MaxLength = 2147483647
            Me.columnCampo410.MaxLength = 2147483647
            Me.columnCampo420.MaxLength = 2147483647
            Me.columnCampo430.MaxLength = 255
            Me.columnCampo440.MaxLength = 255
            Me.columnCampo450.MaxLength = 255
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewadrLocaleReportRow() As adrLocaleReportRow
            Return CType(Me.NewRow,adrLocaleReportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New adrLocaleReportRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(adrLocaleReportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.adrLocaleReportRowChangedEvent) Is Nothing) Then
                RaiseEvent adrLocaleReportRowChanged(Me, New adrLocaleReportRowChangeEvent(CType(e.Row,adrLocaleReportRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
