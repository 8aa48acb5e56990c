Option Strict Off
Option Explicit On

Partial Public Class adrdataDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ONUftsRow
        Inherits Global.System.Data.DataRow
        
        Private tableONUfts As ONUftsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ONUDS() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.ONUDSColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ONUDS' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.ONUDSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Classe() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.ClasseColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Classe' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.ClasseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodiceClassificazione() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CodiceClassificazioneColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CodiceClassificazione' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CodiceClassificazioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GI() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.GIColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GI' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.GIColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Kemler() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.KemlerColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Kemler' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.KemlerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta1() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.Etichetta1Column),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta1' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.Etichetta1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta2() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.Etichetta2Column),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta2' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.Etichetta2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta3() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.Etichetta3Column),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta3' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.Etichetta3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Etichetta4() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.Etichetta4Column),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Etichetta4' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.Etichetta4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisposizioniSpeciali() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DisposizioniSpecialiColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DisposizioniSpeciali' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DisposizioniSpecialiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property QTALimitate() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.QTALimitateColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'QTALimitate' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.QTALimitateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property QTAEsenti() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.QTAEsentiColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'QTAEsenti' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.QTAEsentiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ImballaggioIstruzioni() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.ImballaggioIstruzioniColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ImballaggioIstruzioni' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.ImballaggioIstruzioniColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ImballaggioDisposizioniSpeciali() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.ImballaggioDisposizioniSpecialiColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ImballaggioDisposizioniSpeciali' nella tabella 'ONUfts' è D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.ImballaggioDisposizioniSpecialiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ImballaggioDisposizioniInComune() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.ImballaggioDisposizioniInComuneColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'ImballaggioDisposizioniInComune' nella tabella 'ONUfts' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.ImballaggioDisposizioniInComuneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CisterneIstruzioni() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CisterneIstruzioniColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CisterneIstruzioni' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CisterneIstruzioniColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CisterneDisposizioniSpeciali() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CisterneDisposizioniSpecialiColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CisterneDisposizioniSpeciali' nella tabella 'ONUfts' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CisterneDisposizioniSpecialiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CisterneADRCodice() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CisterneADRCodiceColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CisterneADRCodice' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CisterneADRCodiceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CisterneADRDisposizioniSpeciali() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CisterneADRDisposizioniSpecialiColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CisterneADRDisposizioniSpeciali' nella tabella 'ONUfts' è DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CisterneADRDisposizioniSpecialiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property VeicoliTrasportoInCisterna() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.VeicoliTrasportoInCisternaColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'VeicoliTrasportoInCisterna' nella tabella 'ONUfts' è DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.VeicoliTrasportoInCisternaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CT() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CTColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CT' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CTColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodiceRestrizioneGalleria() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CodiceRestrizioneGalleriaColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'CodiceRestrizioneGalleria' nella tabella 'ONUfts' è DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CodiceRestrizioneGalleriaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisposizioniSpecialiColli() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DisposizioniSpecialiColliColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DisposizioniSpecialiColli' nella tabella 'ONUfts' è DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DisposizioniSpecialiColliColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisposizioniSpecialiRinfusa() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DisposizioniSpecialiRinfusaColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DisposizioniSpecialiRinfusa' nella tabella 'ONUfts' è DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DisposizioniSpecialiRinfusaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisposizioniSpecialiCaricoScarico() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DisposizioniSpecialiCaricoScaricoColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DisposizioniSpecialiCaricoScarico' nella tabella 'ONUfts' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DisposizioniSpecialiCaricoScaricoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DisposizioniSpecialiEsercizio() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DisposizioniSpecialiEsercizioColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DisposizioniSpecialiEsercizio' nella tabella 'ONUfts' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DisposizioniSpecialiEsercizioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Coefficiente() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.CoefficienteColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Coefficiente' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.CoefficienteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property QTAMax() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.QTAMaxColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'QTAMax' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.QTAMaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Divieto() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DivietoColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Divieto' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DivietoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Description() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.DescriptionColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Description' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.DescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IDRevisione() As Object
            Get
                Try 
                    Return CType(Me(Me.tableONUfts.IDRevisioneColumn),Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'IDRevisione' nella tabella 'ONUfts' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableONUfts.IDRevisioneColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIDNull() As Boolean
            Return Me.IsNull(Me.tableONUfts.IDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIDNull()
            Me(Me.tableONUfts.IDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsONUNull() As Boolean
            Return Me.IsNull(Me.tableONUfts.ONUColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetONUNull()
            Me(Me.tableONUfts.ONUColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsONUDSNull() As Boolean
            Return Me.IsNull(Me.tableONUfts.ONUDSColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetONUDSNull()
            Me(Me.tableONUfts.ONUDSColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsClasseNull() As Boolean
            Return Me.IsNull(Me.tableONUfts.ClasseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetClasseNull()
            Me(Me.tableONUfts.ClasseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCodiceClassificazioneNull() As Boolean
            Return Me.IsNull(Me.tableONUfts.CodiceClassificazioneColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCodiceClassificazioneNull()
            Me(Me.tableONUfts.CodiceClassificazioneColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsGINull() As Boolean
            Return Me.IsNull(Me.tableONUfts.GIColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetGINull()
            Me(Me.tableONUfts.GIColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsKemlerNull() As Boolean
            Return Me.IsNull(Me.tableONUfts.KemlerColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetKemlerNull()
            Me(Me.tableONUfts.KemlerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEtichetta1Null() As Boolean
            Return Me.IsNull(Me.tableONUfts.Etichetta1Column)
        End Function
        
    End Class
    
End Class
