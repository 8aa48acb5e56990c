Option Strict Off
Option Explicit On

Partial Public Class adrmanDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class adrLocaleReportRow
        Inherits Global.System.Data.DataRow
        
        Private tableadrLocaleReport As adrLocaleReportDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo280() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo280Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo280' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo280Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo290() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo290Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo290' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo290Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo300() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo300Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo300' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo300Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo310() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo310Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo310' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo310Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo320() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo320Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo320' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo320Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo330() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo330Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo330' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo330Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo340() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo340Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo340' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo340Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo350() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo350Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo350' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo350Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo360() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo360Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo360' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo360Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo370() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo370Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo370' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo370Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo380() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo380Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo380' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo380Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo381() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo381Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo381' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo381Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo382() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo382Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo382' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo382Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo390() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo390Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo390' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo390Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo400() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo400Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo400' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo400Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo410() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo410Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo410' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo410Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo420() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo420Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo420' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo420Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Campo430() As String
            Get
                Try 
                    Return CType(Me(Me.tableadrLocaleReport.Campo430Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Campo430' nella tabella 'adrLocaleReport' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableadrLocaleReport.Campo430Column) = value
            End Set
        End Property
        
    End Class
    
End Class
