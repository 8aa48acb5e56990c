' Exposes the columns of one docFTASView row as typed properties, so callers read and write Guid,
' Byte, Date, String, Boolean and Integer values instead of Object. Every column property fetches
' its DataColumn through the private table reference and then goes through the DataRow indexer, so
' all of them share the row's stored values, versions and change events. Most getters cast the
' stored value and turn the InvalidCastException caused by a DBNull cell into a
' StrongTypingException, while GUIDP_Norma tolerates null. Three properties move to parent rows
' through named relations, and the Is...Null and Set...Null members test or store DBNull for
' single columns.
Option Strict Off
Option Explicit On

Partial Public Class cemfuDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class docFTASViewRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Typed table this row belongs to; every column accessor takes its DataColumn object from
        ''' here instead of looking the column up by name. It must refer to the owning table before
        ''' any property is used, because a Nothing reference makes each accessor fail with
        ''' NullReferenceException rather than StrongTypingException.
        ''' </summary>
        Private tabledocFTASView As docFTASViewDataTable
        
        ''' <summary>
        ''' Typed access to the GUIDP_DOC column. Reading needs a non-null Guid in the cell. Writing
        ''' goes through the DataRow indexer, so the table's column type, constraints and
        ''' ColumnChanging/ColumnChanged events all apply to the new value. DebuggerNonUserCode
        ''' makes the debugger step over these accessors by default.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDP_DOC() As System.Guid
            Get
                ' Only InvalidCastException is translated; any other exception raised while
                ' reading, such as DeletedRowInaccessibleException for a deleted row, reaches the
                ' caller unchanged.
                Try 
                    ' The indexer returns Object; unboxing it to Guid throws InvalidCastException
                    ' when the cell holds DBNull.Value, and that exception is how a null cell is
                    ' detected here.
                    Return CType(Me(Me.tabledocFTASView.GUIDP_DOCColumn),System.Guid)
                Catch e As Global.System.InvalidCastException
                    ' The cast exception is kept as the inner exception, and the Italian message
                    ' names both the column and the table, so callers can catch
                    ' StrongTypingException uniformly for the strict getters of this row.
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'GUIDP_DOC' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                ' The typed setter always stores a Guid value, so this property by itself can
                ' never return the column to DBNull.
                Me(Me.tabledocFTASView.GUIDP_DOCColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed access to GUIDP_Norma. Unlike GUIDP_DOC, a null cell does not raise
        ''' StrongTypingException on read, so code that relies on that exception to detect nulls
        ''' gets no signal from this column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property GUIDP_Norma() As System.Guid
            Get
                ' This getter does not follow the pattern of the others. It has no Try block, so a
                ' failed conversion reaches the caller as the raw exception instead of a
                ' StrongTypingException. When the indexer yields Nothing or DBNull, it returns a
                ' new Guid rather than throwing.
                Dim value As Object
                ' The cell is read once into a local, so the null test and the cast below work on
                ' the same object instead of indexing the row twice.
                value = Me(Me.tabledocFTASView.GUIDP_NormaColumn)
                If (value Is Nothing OrElse value Is Global.System.DBNull.Value) Then
                    Return New System.Guid()
                Else
                    Return CType(value,System.Guid)
                End If
            End Get
            Set
                ' Because the getter maps DBNull to New System.Guid(), writing New System.Guid()
                ' here and reading it back looks the same to callers as a null cell, even though
                ' the row now stores a real value.
                Me(Me.tabledocFTASView.GUIDP_NormaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed access to Applicabile as a Byte, range 0 to 255. A caller compiled with Option
        ''' Strict Off, as this file is, may assign an Integer: 1 narrows to Byte 1, while 300
        ''' raises OverflowException before the row is touched.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Applicabile() As Byte
            Get
                Try 
                    ' CType converts the boxed cell value to Byte; a DBNull cell raises
                    ' InvalidCastException, which the handler below wraps.
                    Return CType(Me(Me.tabledocFTASView.ApplicabileColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Applicabile' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.ApplicabileColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same Byte handling as Applicabile. Reading a DBNull cell throws instead of returning 0,
        ''' so a 0 read back is always a stored value.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Conforme() As Byte
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.ConformeColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Conforme' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.ConformeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed access to dtScheda as a Date (System.DateTime). A null cell throws
        ''' StrongTypingException rather than yielding Date.MinValue, so code that must allow a
        ''' missing date has to check for DBNull before reading.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property dtScheda() As Date
            Get
                Try 
                    ' Date is a value type with no Nothing to return for DBNull, so the failed
                    ' conversion is the only null signal this getter can give.
                    Return CType(Me(Me.tabledocFTASView.dtSchedaColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'dtScheda' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.dtSchedaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed access to the Firma text. An empty string is a stored value and is distinct from
        ''' DBNull: a cell holding "" returns "", while a DBNull cell throws StrongTypingException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Firma() As String
            Get
                Try 
                    ' In Visual Basic, converting DBNull to String with CType raises
                    ' InvalidCastException, which is why string columns use the same Try pattern
                    ' as value types instead of returning Nothing.
                    Return CType(Me(Me.tabledocFTASView.FirmaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Firma' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.FirmaColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to Mansione. Each call re-reads the row, so changes made earlier
        ''' through the indexer or another reference to the same row are seen at once.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Mansione() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.MansioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Mansione' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.MansioneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to Note. The indexer reads the row's default version, so while the row
        ''' is inside BeginEdit a proposed value, once set, is what this getter returns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Note() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Note' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NoteColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to NormeBC. NormeA, NormeC and NormeCENELEC are separate string
        ''' columns, each with its own null check on read, so one can be null while the others read
        ''' normally.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NormeBC() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NormeBCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NormeBC' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NormeBCColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property docFTASSchedaVRCI() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.docFTASSchedaVRCIColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' The message is two literals joined with & across a line continuation; they
                    ' form one string, so the text matches the single-line messages of the other
                    ' getters.
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'docFTASSchedaVRCI' nella tabella 'docFTASView' è DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.docFTASSchedaVRCIColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to Revisione; the value comes back exactly as stored, with no trimming
        ''' or parsing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Revisione() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.RevisioneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Revisione' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.RevisioneColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed access to flCondOp01 as Boolean. A DBNull cell throws StrongTypingException
        ''' instead of reading as False, so False read back always means a stored False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flCondOp01() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.flCondOp01Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flCondOp01' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.flCondOp01Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' flCondOp02 follows the same rule as flCondOp01; the flag columns are independent, with
        ''' no validation linking their values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flCondOp02() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.flCondOp02Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flCondOp02' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.flCondOp02Column) = value
            End Set
        End Property
        
        ''' <summary>
        ''' A caller compiled with Option Strict Off may assign an Integer to this setter; it is
        ''' converted first, so 0 stores False and any non-zero value, such as 2, stores True.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property flCondOp03() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.flCondOp03Column),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'flCondOp03' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.flCondOp03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property LocalizzazionePericolo() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.LocalizzazionePericoloColumn),String)
                Catch e As Global.System.InvalidCastException
                    ' Another split literal; it still yields one message naming the column and the
                    ' table.
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'LocalizzazionePericolo' nella tabella 'docFTASView' è D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.LocalizzazionePericoloColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to Provvedimenti, read and written like the other string columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Provvedimenti() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.ProvvedimentiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Provvedimenti' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.ProvvedimentiColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to IndicazioniManuale; a DBNull cell throws on read, so callers that
        ''' accept missing text must test the cell for DBNull first.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property IndicazioniManuale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.IndicazioniManualeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'IndicazioniManuale' nella tabella 'docFTASView' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.IndicazioniManualeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' StimaRischioIniziale is held as String and the getter does no parsing, so any numeric
        ''' use of it needs an explicit conversion by the caller.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property StimaRischioIniziale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.StimaRischioInizialeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'StimaRischioIniziale' nella tabella 'docFTASView' è DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.StimaRischioInizialeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' StimaRischioFinale is read separately from StimaRischioIniziale; nothing here checks one
        ''' against the other, and either may be null on its own.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property StimaRischioFinale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.StimaRischioFinaleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'StimaRischioFinale' nella tabella 'docFTASView' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.StimaRischioFinaleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to RischioResiduo; it is a stored value in its own column, not derived
        ''' here from the two risk estimates.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property RischioResiduo() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.RischioResiduoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'RischioResiduo' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.RischioResiduoColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to Condizioni, with the same DBNull-to-StrongTypingException rule as
        ''' the other text columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property Condizioni() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.CondizioniColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'Condizioni' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.CondizioniColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each note has its own null check: a row may hold an initial estimate with a DBNull note,
        ''' and then reading StimaRischioIniziale succeeds while reading this note throws
        ''' StrongTypingException.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NoteStimaRischioIniziale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NoteStimaRischioInizialeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NoteStimaRischioIniziale' nella tabella 'docFTASView' è "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NoteStimaRischioInizialeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as the initial note, applied to the final estimate's note column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NoteStimaRischioFinale() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NoteStimaRischioFinaleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NoteStimaRischioFinale' nella tabella 'docFTASView' è DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NoteStimaRischioFinaleColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Guid column read with the strict pattern: a null cell throws StrongTypingException,
        ''' unlike GUIDP_Norma.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property docFTASSchedaVRGUID() As System.Guid
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.docFTASSchedaVRGUIDColumn),System.Guid)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'docFTASSchedaVRGUID' nella tabella 'docFTASView' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.docFTASSchedaVRGUIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to docFTASSchedaVRNote, read and written like the other string
        ''' columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property docFTASSchedaVRNote() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.docFTASSchedaVRNoteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'docFTASSchedaVRNote' nella tabella 'docFTASView' è DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.docFTASSchedaVRNoteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NormeA() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NormeAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NormeA' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NormeAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NormeC() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NormeCColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NormeC' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NormeCColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to the DS column, with the same read and write behavior as the other
        ''' string columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property DS() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.DSColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'DS' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.DSColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed access to NodoSX as Integer. Zero and negative numbers are returned as stored;
        ''' only a DBNull cell produces the exception.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NodoSX() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NodoSXColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NodoSX' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NodoSXColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' NodoDX is read and written separately from NodoSX; this row enforces no relation between
        ''' the two values.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NodoDX() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NodoDXColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NodoDX' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NodoDXColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' TotPericoli is a stored Integer, not computed here from related rows; a cell holding 3
        ''' reads as 3 whatever the related data currently holds.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TotPericoli() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.TotPericoliColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'TotPericoli' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.TotPericoliColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' TotCartelli is also a stored count, read and written without any check against other
        ''' rows.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TotCartelli() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.TotCartelliColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'TotCartelli' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.TotCartelliColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' TotAllegati follows the same stored-count rule; assigning a value here changes only this
        ''' cell.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property TotAllegati() As Integer
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.TotAllegatiColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'TotAllegati' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.TotAllegatiColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typed text access to NormeCENELEC, one of the separate norm text columns with
        ''' independent null handling.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NormeCENELEC() As String
            Get
                Try 
                    Return CType(Me(Me.tabledocFTASView.NormeCENELECColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Il valore della colonna 'NormeCENELEC' nella tabella 'docFTASView' è DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tabledocFTASView.NormeCENELECColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the parent NormaRow through the relation FK_Requisito_Norma1 in this table's
        ''' ParentRelations. GetParentRow returns Nothing when no parent row matches this row's key
        ''' values, for example when those key columns are DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property NormaRow() As NormaRow
            Get
                ' The relation is looked up by name on each call, so renaming it in the dataset
                ' schema means changing this literal as well.
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_Requisito_Norma1")),NormaRow)
            End Get
            Set
                ' SetParentRow copies the parent's key values into this row's child key columns;
                ' passing Nothing sets those columns to DBNull, which detaches the row from any
                ' parent through this relation.
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_Requisito_Norma1"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property RequisitoRow() As RequisitoRow
            Get
                ' Parent navigation through FK_Requisito_docFTASView, with the same
                ' Nothing-on-no-match behavior as NormaRow.
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_Requisito_docFTASView")),RequisitoRow)
            End Get
            Set
                ' The row passed in must belong to the parent table of this relation; SetParentRow
                ' throws for a row from another table.
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_Requisito_docFTASView"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property docFTASRow() As docFTASRow
            Get
                ' CType of a Nothing result gives Nothing, so a missing docFTAS parent reaches
                ' callers as Nothing rather than as an exception.
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_docFTAS_docFTASView")),docFTASRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_docFTAS_docFTASView"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function IsTipoNull() As Boolean
            ' DataRow.IsNull reads the default version, so inside an edit it reports on the
            ' proposed Tipo value, not the original one.
            Return Me.IsNull(Me.tabledocFTASView.TipoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub SetTipoNull()
            ' Convert.DBNull is the same object as DBNull.Value, so after this call IsTipoNull
            ' returns True.
            Me(Me.tabledocFTASView.TipoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function IsCINull() As Boolean
            ' Returns True when the CI cell holds DBNull, by the same DataRow.IsNull test used for
            ' Tipo.
            Return Me.IsNull(Me.tabledocFTASView.CIColumn)
        End Function
        
    End Class
    
End Class
