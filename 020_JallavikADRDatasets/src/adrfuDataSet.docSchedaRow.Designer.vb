Option Strict Off
Option Explicit On

Partial Public Class adrfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docSchedaRow
        Inherits Global.System.Data.DataRow
        
        Private tabledocScheda As docSchedaDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ONUDS() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.ONUDSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ONUDS' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.ONUDSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Classe() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.ClasseColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Classe' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.ClasseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GI() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.GIColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GI' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.GIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Kemler() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.KemlerColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Kemler' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.KemlerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StatoFisico() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.StatoFisicoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'StatoFisico' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.StatoFisicoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Colore() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.ColoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Colore' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.ColoreColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Odore() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.OdoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Odore' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.OdoreColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NomeTecnico() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.NomeTecnicoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NomeTecnico' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.NomeTecnicoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ModTrasporto() As Byte
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.ModTrasportoColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ModTrasporto' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.ModTrasportoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta1() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.Etichetta1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta1' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.Etichetta1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta2() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.Etichetta2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta2' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.Etichetta2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta3() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.Etichetta3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta3' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.Etichetta3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta4() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.Etichetta4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta4' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.Etichetta4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NaturaPericolo() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.NaturaPericoloColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NaturaPericolo' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.NaturaPericoloColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ProtIndividuale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.ProtIndividualeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ProtIndividuale' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.ProtIndividualeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MisureGenerale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.MisureGeneraleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'MisureGenerale' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.MisureGeneraleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MisureSupplementari() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.MisureSupplementariColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'MisureSupplementari' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.MisureSupplementariColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Incendio() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.IncendioColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Incendio' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.IncendioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PrimoSoccorso() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.PrimoSoccorsoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'PrimoSoccorso' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.PrimoSoccorsoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property InfoComplementari() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.InfoComplementariColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'InfoComplementari' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.InfoComplementariColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Trasportatore() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.TrasportatoreColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Trasportatore' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.TrasportatoreColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UltInformazioni() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.UltInformazioniColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'UltInformazioni' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.UltInformazioniColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IDCER() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.IDCERColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'IDCER' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.IDCERColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IDONU() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.IDONUColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'IDONU' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.IDONUColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CaraPericolo() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.CaraPericoloColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CaraPericolo' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.CaraPericoloColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CaraPericoloSec() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.CaraPericoloSecColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CaraPericoloSec' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.CaraPericoloSecColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Locale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.LocaleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Locale' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.LocaleColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Lingua() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.LinguaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Lingua' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.LinguaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property dtCreazione() As Date
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.dtCreazioneColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'dtCreazione' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.dtCreazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodiceClassificazione() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.CodiceClassificazioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CodiceClassificazione' nella tabella 'docScheda' è DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.CodiceClassificazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisposizioniSpeciali() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.DisposizioniSpecialiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DisposizioniSpeciali' nella tabella 'docScheda' è DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.DisposizioniSpecialiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property QTALimitate() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.QTALimitateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'QTALimitate' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.QTALimitateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property QTAEsenti() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.QTAEsentiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'QTAEsenti' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.QTAEsentiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodiceRestrizioneGalleria() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.CodiceRestrizioneGalleriaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CodiceRestrizioneGalleria' nella tabella 'docScheda' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.CodiceRestrizioneGalleriaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GUID() As Global.System.Guid
            Get
                Return CType(Me(Me.tabledocScheda.GUIDColumn),Global.System.Guid)
            End Get
            Set
                Me(Me.tabledocScheda.GUIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GUIDP_Azienda() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.GUIDP_AziendaColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDP_Azienda' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.GUIDP_AziendaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GUIDRicerca() As Global.System.Guid
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.GUIDRicercaColumn),Global.System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDRicerca' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.GUIDRicercaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DDT() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocScheda.DDTColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DDT' nella tabella 'docScheda' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocScheda.DDTColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
