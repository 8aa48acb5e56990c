Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class FascicoloTecnicoRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function GetdocFTEsternoRows() As docFTEsternoRow()
            If (Me.Table.ChildRelations("FK_docFTEsterno_FascicoloTecnico") Is Nothing) Then
                Return New docFTEsternoRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_docFTEsterno_FascicoloTecnico")),docFTEsternoRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function GetdocFTDCRows() As docFTDCRow()
            If (Me.Table.ChildRelations("FK_docFTDC_FascicoloTecnico") Is Nothing) Then
                Return New docFTDCRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_docFTDC_FascicoloTecnico")),docFTDCRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function GetdocFTDFRows() As docFTDFRow()
            If (Me.Table.ChildRelations("FK_docFTDF_FascicoloTecnico") Is Nothing) Then
                Return New docFTDFRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_docFTDF_FascicoloTecnico")),docFTDFRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function GetdocFTMCRows() As docFTMCRow()
            If (Me.Table.ChildRelations("FK_docFTMC_FascicoloTecnico") Is Nothing) Then
                Return New docFTMCRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_docFTMC_FascicoloTecnico")),docFTMCRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function GetdocFTVRRows() As docFTVRRow()
            If (Me.Table.ChildRelations("FK_docFTVR_FascicoloTecnico") Is Nothing) Then
                Return New docFTVRRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_docFTVR_FascicoloTecnico")),docFTVRRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function GetdocFTLMRows() As docFTLMRow()
            If (Me.Table.ChildRelations("FK_docFTLM_FascicoloTecnico") Is Nothing) Then
                Return New docFTLMRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_docFTLM_FascicoloTecnico")),docFTLMRow())
            End If
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class MacchinaRow
        Inherits Global.System.Data.DataRow
        
        Private tableMacchina As MacchinaDataTable

        Public Overridable ReadOnly Property FullName As String
            Get
                Dim strTMP As StringBuilder = Nothing
                Try
                    If Not IsCINull() Then
                        strTMP = New StringBuilder(CI)
                        If Not IsTipoNull() AndAlso Not CI.EndsWith(Tipo) Then
                            strTMP.AppendFormat(" ""{0}""", Tipo)
                        End If

                        If Not IsMatricolaNull() AndAlso Matricola.Length > 1 Then
                            strTMP.AppendFormat(" ({0})", Matricola)
                        End If

                        If Not IsRevisioneNull() Then
                            strTMP.AppendFormat(" rev. {0}", Revisione)
                        End If
                    End If
                Catch ex As Exception
                    strTMP = Nothing
                End Try
                If strTMP IsNot Nothing Then
                    Return strTMP.ToString()
                End If
                Return String.Empty
            End Get
        End Property

        Public Overridable ReadOnly Property ProcedureDisponibili() As System.Tuple(Of String, String)()
            Get
                Dim lstResult As New List(Of System.Tuple(Of String, String))(5)

                Try
                    Dim bFlagAllegatoIV As Boolean = (Not IsflAllegatoIVNull() AndAlso flAllegatoIV)
                    Dim bFlagNormeArm As Boolean = (Not IsflNormeANull() AndAlso flNormeA)
                    Dim gDir As Guid = If(IsGUIDDirettivaNull(), Guid.Empty, GUIDDirettiva)

                    If gDir = Guid.Empty OrElse gDir = New Guid("d2b152f0-f6e7-44db-ac36-d1d35eb460cc") Then

                        If bFlagAllegatoIV Then

                            lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Organismo notificato"))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Esame per la certificazione Allegato VI"))

                            End If
                        Else

                            lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Autocertificazione"))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Autocertificazione"))

                            End If

                        End If

                    ElseIf gDir = New Guid("e4dec147-5484-4515-8c5a-f87bd4d7ea0d") OrElse gDir = New Guid("68e00512-d3bb-457c-8f78-44461c2a1fd9") Then

                        If bFlagAllegatoIV Then

                            lstResult.Add(New Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                                lstResult.Add(New Tuple(Of String, String)("2.", "Esame per la certificazione CE del tipo di cui all'All. IX."))
                                lstResult.Add(New Tuple(Of String, String)("3.", "Garanzia qualità totale di cui all'All. X."))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Esame per la certificazione CE del tipo di cui all'All. IX."))
                                lstResult.Add(New Tuple(Of String, String)("2.", "Garanzia qualità totale di cui all'All. X."))

                            End If

                        Else

                            lstResult.Add(New Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato IV"))

                            If bFlagNormeArm Then

                                lstResult.Add(New Tuple(Of String, String)("1.", "Controllo interno della fabbricazione della macchina di cui all'All. VIII."))

                            Else

                                lstResult.Add(New Tuple(Of String, String)("1.", "Controllo interno della fabbricazione della macchina di cui all'All. VIII."))

                            End If

                        End If
                    Else


                        If bFlagAllegatoIV Then

                            Dim gPar As Guid = If(IsGUIDAllegatoIVNull(), Guid.Empty, GUIDAllegatoIV)

                            If Not IsGUIDAllegatoIVNull() Then

                                If gPar.ToString().Substring(0, 1).ToUpperInvariant() = "A" Then

                                    lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato I Parte A"))

                                    lstResult.Add(New System.Tuple(Of String, String)("-", "Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII."))

                                Else

                                    lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina rientra in Allegato I Parte B"))

                                    lstResult.Add(New System.Tuple(Of String, String)("-", "Controllo interno produzione (modulo A) allegato VI."))
                                    lstResult.Add(New System.Tuple(Of String, String)("-", "Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII."))

                                End If

                                lstResult.Add(New System.Tuple(Of String, String)("-", "Garanzia qualità totale (modulo H) allegato IX."))
                                lstResult.Add(New System.Tuple(Of String, String)("-", "Verifica di un unico prodotto (modulo G) di cui all'allegato X."))

                            Else

                                lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato I"))
                                lstResult.Add(New System.Tuple(Of String, String)("-", "Controllo interno produzione (modulo A) allegato VI."))

                            End If

                        Else

                            lstResult.Add(New System.Tuple(Of String, String)(String.Empty, "La macchina non rientra in Allegato I"))
                            lstResult.Add(New System.Tuple(Of String, String)("-", "Controllo interno produzione (modulo A) allegato VI."))

                        End If

                    End If


                Catch ex As Exception
                    lstResult.Clear()
                End Try

                Return lstResult.ToArray()
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMacchina = CType(Me.Table,MacchinaDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUID() As Global.System.Guid
            Get
                Return CType(Me(Me.tableMacchina.GUIDColumn),Global.System.Guid)
            End Get
            Set
                Me(Me.tableMacchina.GUIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDP_Progetto() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.GUIDP_ProgettoColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDP_Progetto' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.GUIDP_ProgettoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property CI() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.CIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CI' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.CIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Stato() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.StatoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Stato' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.StatoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Tipo() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.TipoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Tipo' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.TipoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Matricola() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.MatricolaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Matricola' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.MatricolaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Revisione() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.RevisioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Revisione' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.RevisioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Anno() As Short
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.AnnoColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Anno' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.AnnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property dtRevisione() As Date
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.dtRevisioneColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'dtRevisione' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.dtRevisioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DS() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.DSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DS' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.DSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Uso() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.UsoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Uso' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.UsoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DenoCommerciale() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.DenoCommercialeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DenoCommerciale' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.DenoCommercialeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flAllegatoIV() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.flAllegatoIVColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flAllegatoIV' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.flAllegatoIVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flNormeA() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.flNormeAColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flNormeA' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.flNormeAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDAllegatoIV() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.GUIDAllegatoIVColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDAllegatoIV' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.GUIDAllegatoIVColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flLinea() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.flLineaColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flLinea' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.flLineaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDP_Macchina() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.GUIDP_MacchinaColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDP_Macchina' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.GUIDP_MacchinaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Marchio() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.MarchioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Marchio' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.MarchioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDDirettiva() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.GUIDDirettivaColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDDirettiva' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.GUIDDirettivaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property SchemaFT() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.SchemaFTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'SchemaFT' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.SchemaFTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TipoProdotto() As String
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.TipoProdottoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'TipoProdotto' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.TipoProdottoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUID_SchemaVR() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.GUID_SchemaVRColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUID_SchemaVR' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.GUID_SchemaVRColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDF_fraBlob() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tableMacchina.GUIDF_fraBlobColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDF_fraBlob' nella tabella 'Macchina' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableMacchina.GUIDF_fraBlobColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property MacchinaRowParent() As MacchinaRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_Macchina_Macchina")),MacchinaRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_Macchina_Macchina"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property ProgettoRow() As ProgettoRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_Macchina_Progetto")),ProgettoRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_Macchina_Progetto"))
            End Set
        End Property
    End Class
    
End Class
