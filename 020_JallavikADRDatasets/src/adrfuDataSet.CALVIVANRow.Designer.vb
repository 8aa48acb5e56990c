Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class CALVIVANRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H2_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H2_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H2_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H2_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H3A_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H3A_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H3A_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H3A_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H3B_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H3B_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H3B_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H3B_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H4_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H4_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H4_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H4_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H5_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H5_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H5_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H5_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H6_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H6_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H6_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H6_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H7_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H7_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H7_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H7_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H8_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H8_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H8_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H8_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H9_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H9_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H9_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H9_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H10_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H10_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H10_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H10_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H11_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H11_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H11_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H11_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H12_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H12_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H12_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H12_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H13_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H13_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H13_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H13_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H14_S() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H14_SColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H14_S' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H14_SColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H1_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H1_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H1_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H1_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H2_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H2_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H2_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H2_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H3A_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H3A_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H3A_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H3A_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H3B_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H3B_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H3B_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H3B_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H4_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H4_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H4_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H4_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H5_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H5_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H5_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H5_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H6_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H6_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H6_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H6_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H7_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H7_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H7_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H7_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H8_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H8_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H8_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H8_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H9_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H9_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H9_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H9_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H10_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H10_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H10_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H10_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H11_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H11_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H11_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H11_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H12_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H12_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H12_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H12_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H13_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H13_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H13_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H13_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CP_H14_L() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.CP_H14_LColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CP_H14_L' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.CP_H14_LColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClassEN() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.ClassENColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ClassEN' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.ClassENColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SubClass() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.SubClassColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SubClass' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.SubClassColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Waste() As String
            Get
                Try 
                    Return CType(Me(Me.tableCALVIVAN.WasteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Waste' nella tabella 'CALVIVAN' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCALVIVAN.WasteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCALVIVANNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.CALVIVANColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCALVIVANNull()
            Me(Me.tableCALVIVAN.CALVIVANColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsClasseNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.ClasseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetClasseNull()
            Me(Me.tableCALVIVAN.ClasseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsSottoClasseNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.SottoClasseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetSottoClasseNull()
            Me(Me.tableCALVIVAN.SottoClasseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRifiutoNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.RifiutoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRifiutoNull()
            Me(Me.tableCALVIVAN.RifiutoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsStatoFisicoNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.StatoFisicoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetStatoFisicoNull()
            Me(Me.tableCALVIVAN.StatoFisicoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCP_H1_SNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.CP_H1_SColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCP_H1_SNull()
            Me(Me.tableCALVIVAN.CP_H1_SColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCP_H2_SNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.CP_H2_SColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCP_H2_SNull()
            Me(Me.tableCALVIVAN.CP_H2_SColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCP_H3A_SNull() As Boolean
            Return Me.IsNull(Me.tableCALVIVAN.CP_H3A_SColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCP_H3A_SNull()
            Me(Me.tableCALVIVAN.CP_H3A_SColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
