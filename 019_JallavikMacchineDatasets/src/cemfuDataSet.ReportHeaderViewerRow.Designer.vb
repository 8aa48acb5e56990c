Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ReportHeaderViewerRow
        Inherits Global.System.Data.DataRow
        
        Private tableReportHeaderViewer As ReportHeaderViewerDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flAllegatoIV() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.flAllegatoIVColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flAllegatoIV' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.flAllegatoIVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flNormeA() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.flNormeAColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flNormeA' nella tabella 'ReportHeaderViewer' è DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.flNormeAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDAllegatoIV() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.GUIDAllegatoIVColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDAllegatoIV' nella tabella 'ReportHeaderViewer' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.GUIDAllegatoIVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flLinea() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.flLineaColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flLinea' nella tabella 'ReportHeaderViewer' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.flLineaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDP_Macchina() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.GUIDP_MacchinaColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDP_Macchina' nella tabella 'ReportHeaderViewer' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.GUIDP_MacchinaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Marchio() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.MarchioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Marchio' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.MarchioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDDirettiva() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.GUIDDirettivaColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDDirettiva' nella tabella 'ReportHeaderViewer' è D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.GUIDDirettivaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ProgettoCI() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.ProgettoCIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ProgettoCI' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.ProgettoCIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ProgettoDS() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.ProgettoDSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ProgettoDS' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.ProgettoDSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaRagioneSociale() As String
            Get
                Return CType(Me(Me.tableReportHeaderViewer.AziendaRagioneSocialeColumn),String)
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaRagioneSocialeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaPIVA() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaPIVAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaPIVA' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaPIVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaIndirizzo() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaIndirizzoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaIndirizzo' nella tabella 'ReportHeaderViewer' è"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaIndirizzoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaCitta() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaCittaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaCitta' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaCittaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaCAP() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaCAPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaCAP' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaCAPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaProvincia() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaProvinciaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaProvincia' nella tabella 'ReportHeaderViewer' è"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaProvinciaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaNazione() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaNazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaNazione' nella tabella 'ReportHeaderViewer' è D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaNazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaTel() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaTelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaTel' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaTelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaFax' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaFaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaEmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaEmail' nella tabella 'ReportHeaderViewer' è DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaEmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaSito() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaSitoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaSito' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaSitoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaLogoGUID() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaLogoGUIDColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaLogoGUID' nella tabella 'ReportHeaderViewer' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaLogoGUIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property AziendaLogoOggetto() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.AziendaLogoOggettoColumn),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'AziendaLogoOggetto' nella tabella 'ReportHeaderViewer' è"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.AziendaLogoOggettoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaRagioneSociale() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaRagioneSocialeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaRagioneSociale' nella tabella 'ReportHeaderViewe"& _ 
                            "r' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaRagioneSocialeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaPIVA() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaPIVAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaPIVA' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaPIVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaIndirizzo() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaIndirizzoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaIndirizzo' nella tabella 'ReportHeaderViewer' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaIndirizzoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaCitta() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaCittaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaCitta' nella tabella 'ReportHeaderViewer' è DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaCittaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaCAP() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaCAPColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaCAP' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaCAPColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaProvincia() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaProvinciaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaProvincia' nella tabella 'ReportHeaderViewer' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaProvinciaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaNazione() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaNazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaNazione' nella tabella 'ReportHeaderViewer' è D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaNazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaTel() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaTelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaTel' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaTelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaFax' nella tabella 'ReportHeaderViewer' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaFaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaEmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaEmail' nella tabella 'ReportHeaderViewer' è DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaEmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaSito() As String
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaSitoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaSito' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaSitoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaLogoGUID() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaLogoGUIDColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaLogoGUID' nella tabella 'ReportHeaderViewer' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaLogoGUIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SocietaLogo() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableReportHeaderViewer.SocietaLogoColumn),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SocietaLogo' nella tabella 'ReportHeaderViewer' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableReportHeaderViewer.SocietaLogoColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
