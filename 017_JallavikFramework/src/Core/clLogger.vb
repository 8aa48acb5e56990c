' Accumulates log text in one lazily created StringBuilder and notifies subscribers through
' LogChanged whenever text is added or inserted. Each Append overload writes one or more lines.
' The DataTable and DbCommand overloads format their input and feed it line by line through the
' string overloads, so they raise the event once per line written. LogText and ToString read the
' whole buffer, and Save writes it to a file. The event's delegate lives in an EventHandlerList
' under the key "LogChanged", which the event accessors and OnLogChanged all read.
Imports System.ComponentModel
Imports System.Text

Namespace Jallavik.Framework.Core
    ''' <summary>
    ''' Rappresenta un log_
    ''' </summary>
    Public Class clLogger

#Region "Event"
        ''' <summary>
        ''' Protected so derived classes share the same handler store; the event's handlers are kept
        ''' here under the "LogChanged" key rather than in a delegate field.
        ''' </summary>
        Protected ReadOnly Events As New EventHandlerList

        Public Custom Event LogChanged As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim eh As EventHandler(Of EventArgs) = CType(Me.Events("LogChanged"), EventHandler(Of EventArgs))
                If eh Is Nothing Then
                    Me.Events.AddHandler("LogChanged", value)
                Else
                    ' A handler already exists, so the new one is combined into a multicast
                    ' delegate and written back under the same key.
                    Me.Events("LogChanged") = CType([Delegate].Combine(eh, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim eh As EventHandler(Of EventArgs) = CType(Me.Events("LogChanged"), EventHandler(Of EventArgs))
                If eh Is Nothing Then
                    Me.Events.RemoveHandler("LogChanged", value)
                Else
                    ' Delegate.Remove yields Nothing once the last handler is gone, which leaves
                    ' the entry empty so OnLogChanged stops raising.
                    Me.Events("LogChanged") = CType([Delegate].Remove(eh, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim eh As EventHandler(Of EventArgs) = CType(Me.Events("LogChanged"), EventHandler(Of EventArgs))
                If eh IsNot Nothing Then
                    eh.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raises only when the list holds a delegate; every mutating method calls this after
        ''' changing the buffer, passing Me as sender and empty arguments.
        ''' </summary>
        Protected Sub OnLogChanged()
            If Me.Events("LogChanged") IsNot Nothing Then
                RaiseEvent LogChanged(Me, New EventArgs())
            End If
        End Sub
#End Region

#Region "Property"
        Private sbLog As StringBuilder

        ''' <summary>
        ''' Reads through Log, so it yields an empty string rather than Nothing before anything is
        ''' written.
        ''' </summary>
        Public ReadOnly Property LogText() As String
            Get
                Return Log.ToString
            End Get
        End Property
#End Region

#Region "Override"
        Public Overrides Function ToString() As String
            Return LogText
        End Function
#End Region

#Region "Methods"
        ''' <summary>
        ''' Writes four lines: a fixed Italian header, then the message, source and stack trace of
        ''' the exception.
        ''' </summary>
        Public Overridable Sub Append(ex As Exception)
            Log.AppendLine("Si è verificata un'eccezione")
            Log.AppendLine(ex.Message)
            Log.AppendLine(ex.Source)
            Log.AppendLine(ex.StackTrace)

            OnLogChanged()
        End Sub
        Public Overridable Sub Append(ByVal sString As String)
            Log.AppendLine(sString)

            OnLogChanged()
        End Sub
        Public Overridable Sub Append(ByVal sString As String, ParamArray sPara() As String)
            Log.AppendFormat(sString, sPara)
            Log.AppendLine()

            OnLogChanged()
        End Sub
        Public Overridable Sub Append(ByVal sb As StringBuilder)
            Log.AppendLine(sb.ToString)

            OnLogChanged()
        End Sub
        ''' <summary>
        ''' Renders the table as a text grid bordered by +---+ lines; returns without writing for a
        ''' missing table or one without columns, and swallows any exception, so a failure while
        ''' printing can leave a partial grid.
        ''' </summary>
        Public Overridable Sub Append(table As DataTable)
            Try
                If table Is Nothing OrElse table.Columns.Count <= 0 Then Return

                Dim OpenCloseString As String = "+"
                Dim ContentLine As String = "|"
                Dim OpenCloseCounter As Integer = 0
                Dim RowCounter As Integer = 0

                ' tutto quello che verrà inserito è avvolto da (|) con all'inizio e alla fine dei trattini 
                Dim rows As New List(Of List(Of String))(table.Rows.Count)

                ' rows(0) collects the column names and rows(i) the values of data row i; the grid
                ' is filled column by column, each pass appending one cell to every entry.
                For Each col As DataColumn In table.Columns
                    ' Starts at 1 because index 0 of rows holds the header.
                    Dim colCounter As Integer = 1
                    Dim colWidth As Integer = col.ColumnName.Length
                    ' Counts down once per numeric value, so it reaches 0 only when every value in
                    ' the column is numeric, or when the table has no rows.
                    Dim rowLength As Integer = table.Rows.Count
                    Dim rowString As String = String.Empty
                    Dim row As List(Of String)

                    ' aggiunge il nome della colonna che si sta trattando
                    row = If(rows.Count > 0, rows.Item(0), New List(Of String)(table.Columns.Count))
                    row.Add(col.ColumnName)
                    If rows.Count = 0 Then rows.Add(row)

                    For Each r As DataRow In table.Rows
                        Dim colRow As List(Of String)
                        Dim colRowString As String

                        ' formatta la stringa per rimuovere eventuali caratteri speciali
                        colRow = If(rows.Count > colCounter, rows.Item(colCounter), New List(Of String)(table.Columns.Count))
                        ' Nulls print as "<null>"; CR LF pairs and tabs are then stripped so each
                        ' cell stays on one line and the column stays aligned.
                        colRowString = If(r.IsNull(col), "<null>", r.Item(col).ToString)

                        If colRowString.Contains(vbCrLf) Then colRowString = colRowString.Replace(vbCrLf, String.Empty)
                        If colRowString.Contains(vbTab) Then colRowString = colRowString.Replace(vbTab, String.Empty)

                        ' cerca la massima larghezza di colonna
                        If colRowString.Length > colWidth Then colWidth = colRowString.Length

                        ' cerca se occorre allineare a sx o a dx
                        If IsNumeric(colRowString) Then rowLength -= 1

                        ' aggiunge alle prossime due collezioni
                        colRow.Add(colRowString)
                        If rows.Count <= colCounter Then rows.Add(colRow)

                        ' sposta il contatore per la prossima riga
                        colCounter += 1
                    Next

                    ' aggiunta alla stringhe base
                    If rowLength = 0 Then
                        ' All-numeric columns are right-aligned and others left-aligned, padded to
                        ' the widest name or value; e.g. column "Id" with values 1, 22 and 333
                        ' gives width 3, "{0,3}|" and border "---+".
                        rowString = "{" & OpenCloseCounter & "," & colWidth & "}|"
                    Else
                        rowString = "{" & OpenCloseCounter & ",-" & colWidth & "}|"
                    End If

                    OpenCloseString &= New String("-"c, colWidth) & "+"
                    ContentLine &= rowString

                    ' incrementa counter prossimo ciclo
                    OpenCloseCounter += 1
                Next

                'stampa
                RowCounter = 0
                ' Prints the top border, the header row, a border under the header, each data row,
                ' then a closing border; each line raises LogChanged.
                Append(OpenCloseString)
                For Each aRow As List(Of String) In rows
                    Append(ContentLine, aRow.ToArray)
                    If RowCounter = 0 Then Append(OpenCloseString)

                    RowCounter += 1
                Next
                Append(OpenCloseString)
            Catch ex As Exception
                ' non fare nulla se si verifica un errore qui 
            End Try
        End Sub
        ''' <summary>
        ''' Writes the command text, then one line per parameter with the name left-aligned in 20
        ''' characters; exceptions are swallowed.
        ''' </summary>
        Public Overridable Sub Append(cmd As Common.DbCommand)
            Const sParaString As String = "{0,-20} : {1}"
            Try
                Append(cmd.CommandText)
                For Each Para As Common.DbParameter In cmd.Parameters
                    Append(sParaString, Para.ParameterName, Convert.ToString(Para.Value))
                Next
            Catch ex As Exception
                ' non fare nulla se si verifica un'eccezione qui
            End Try
        End Sub
        Public Overridable Sub Append()
            Log.AppendLine()

            OnLogChanged()
        End Sub
        ''' <summary>
        ''' StringBuilder.Insert places sString at that character position without adding a line
        ''' break; an index outside 0 to the current length throws.
        ''' </summary>
        Public Overridable Sub Insert(ByVal iIndex As Integer, ByVal sString As String)
            Log.Insert(iIndex, sString)

            OnLogChanged()
        End Sub
        ''' <summary>
        ''' Overwrites the file with the whole log and reports failure by returning False instead of
        ''' throwing.
        ''' </summary>
        Public Overridable Function Save(ByVal sFileName As String) As Boolean
            Dim bReturn As Boolean = False
            Try
                Using sw As New System.IO.StreamWriter(sFileName, False)
                    sw.Write(LogText)
                End Using

                bReturn = True
            Catch ex As Exception
                bReturn = False
            End Try

            Return bReturn
        End Function
#End Region

#Region "Property"
        ''' <summary>
        ''' Creates the buffer on first use with an initial capacity of 1024 characters, so every
        ''' reader and writer shares one instance.
        ''' </summary>
        Protected ReadOnly Property Log() As StringBuilder
            Get
                If sbLog Is Nothing Then
                    sbLog = New StringBuilder(1024)
                End If

                Return sbLog
            End Get
        End Property
#End Region

#Region "Constructor"
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Copies the given builder's text as the first line through Append, which also raises
        ''' LogChanged.
        ''' </summary>
        Public Sub New(ByVal sb As StringBuilder)
            Me.Append(sb)
        End Sub

#End Region

    End Class

End Namespace
