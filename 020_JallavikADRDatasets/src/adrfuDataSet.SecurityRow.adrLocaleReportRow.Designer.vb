Option Strict Off
Option Explicit On

Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SecurityRow
        Inherits Global.System.Data.DataRow
        
        Private tableSecurity As SecurityDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property flColli() As Boolean
            Get
                Return CType(Me(Me.tableSecurity.flColliColumn),Boolean)
            End Get
            Set
                Me(Me.tableSecurity.flColliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Valore2() As String
            Get
                Try 
                    Return CType(Me(Me.tableSecurity.Valore2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Valore2' nella tabella 'Security' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSecurity.Valore2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property flRinfusa() As Boolean
            Get
                Return CType(Me(Me.tableSecurity.flRinfusaColumn),Boolean)
            End Get
            Set
                Me(Me.tableSecurity.flRinfusaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Valore3() As String
            Get
                Try 
                    Return CType(Me(Me.tableSecurity.Valore3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Valore3' nella tabella 'Security' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSecurity.Valore3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IDRevisione() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSecurity.IDRevisioneColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'IDRevisione' nella tabella 'Security' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSecurity.IDRevisioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ONURow() As ONURow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_Security_ONU")),ONURow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_Security_ONU"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsValore1Null() As Boolean
            Return Me.IsNull(Me.tableSecurity.Valore1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetValore1Null()
            Me(Me.tableSecurity.Valore1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsValore2Null() As Boolean
            Return Me.IsNull(Me.tableSecurity.Valore2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetValore2Null()
            Me(Me.tableSecurity.Valore2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsValore3Null() As Boolean
            Return Me.IsNull(Me.tableSecurity.Valore3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetValore3Null()
            Me(Me.tableSecurity.Valore3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIDRevisioneNull() As Boolean
            Return Me.IsNull(Me.tableSecurity.IDRevisioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIDRevisioneNull()
            Me(Me.tableSecurity.IDRevisioneColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class adrLocaleReportRow
        Inherits Global.System.Data.DataRow
        
        Private tableadrLocaleReport As adrLocaleReportDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableadrLocaleReport = CType(Me.Table,adrLocaleReportDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ID() As Integer
            Get
                Return CType(Me(Me.tableadrLocaleReport.IDColumn),Integer)
            End Get
            Set
                Me(Me.tableadrLocaleReport.IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Locale() As String
            Get
                Return CType(Me(Me.tableadrLocaleReport.LocaleColumn),String)
            End Get
            Set
                Me(Me.tableadrLocaleReport.LocaleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IDReport() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.IDReportColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'IDReport' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.IDReportColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo010() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo010Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo010' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo010Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo020() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo020Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo020' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo020Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo030() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo030Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo030' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo030Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo040() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo040Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo040' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo040Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo050() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo050Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo050' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo050Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo060() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo060Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo060' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo060Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo070() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo070Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo070' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo070Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo080() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo080Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo080' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo080Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo090() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo090Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo090' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo090Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo100() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo100Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo100' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo100Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo110() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo110Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo110' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo110Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo120() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo120Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo120' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo120Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo130() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo130Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo130' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo130Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo140() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo140Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo140' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo140Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo150() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo150Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo150' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo150Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo160() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo160Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo160' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo160Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo170() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo170Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo170' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo170Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo180() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo180Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo180' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo180Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo190() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo190Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo190' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo190Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo200() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo200Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo200' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo200Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo210() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo210Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo210' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo210Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo220() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo220Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo220' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo220Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo230() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo230Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo230' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo230Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo240() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo240Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo240' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo240Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo250() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo250Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo250' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo250Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo260() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo260Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo260' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo260Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Campo270() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo270Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo270' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo270Column) = value
            End Set
        End Property
        
    End Class
    
End Class
