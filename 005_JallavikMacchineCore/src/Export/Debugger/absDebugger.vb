' Checks a set of source rows in two modes and reports the outcome through the application's event
' manager. FastDebug asks only the document-level hooks, in fatal, critical, warning order, and
' the first one that answers fixes the severity. FullDebug runs the document-level fatal hook
' once, then all four per-row hooks on every source row, and gathers the returned rows into the
' Results table. Both modes turn the severity into a code through the default ErrorCode property,
' and a positive code raises an event carrying ReportTitle and CI. Derived classes add checks by
' overriding the proDebug hooks, which return Nothing by default, and they usually build result
' rows with proGetLastError so the rows share the Results schema.
Imports System.Collections.Generic
Imports System.Data
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI

Namespace Export.Debugger
    ''' <remarks>
    ''' Le derived class concrete esistenti sono:
    '''     * docFTVR -> Core.clDebuggerVR(Of TDataRow)
    '''     * docFTVRScheda -> (vedi innestata VR in absDebuggerVR(Of TDataRow)
    '''     * Core.clDebuggerRI(Of TDataRow).
    '''     * docFT2RM.
    '''     * docFT2MD.
    ''' </remarks>
    Public MustInherit Class absDebugger(Of TDataRow As DataRow)
        Implements IDocumentDebugger(Of TDataRow)

#Region " Constants "

        ''' <summary>
        ''' Serves both as the name of the Results table and as the source key passed to the global
        ''' logger, for exceptions and progress-bar calls in both debug methods.
        ''' </summary>
        Public Const DOCUMENT_DEBUGGER_TABLENAME As String = "DocumentDebugger"

#End Region

#Region " Attributes "

        ' State.
        ' -> Objects.
        Private rowsSource As TDataRow()

        ' -> Strings & Ints.
        Private sCI As String
        Private sReportTitle As String

        ' Internal.
        Private tableResults As DataTable
        ''' <summary>
        ''' Stays Nothing until the first non-Nothing value is stored through Parameters; the getter
        ''' copes with that by returning Nothing.
        ''' </summary>
        Private dicParameters As Dictionary(Of String, Object)

#End Region

#Region " Properties "

        ''' <summary>
        ''' Only derived classes can set it; the constructor fills it, and both debug methods read
        ''' it through this overridable property rather than the field.
        ''' </summary>
        Public Overridable Property Source() As TDataRow()
            Get
                Return rowsSource
            End Get
            Protected Set(ByVal value As TDataRow())
                rowsSource = value
            End Set
        End Property

        Public Overridable Property CI() As String Implements IDocumentDebugger(Of TDataRow).CI
            Get
                Return sCI
            End Get
            Set(ByVal value As String)
                sCI = value
            End Set
        End Property

        Public Overridable Property ReportTitle() As String Implements IDocumentDebugger(Of TDataRow).ReportTitle
            Get
                Return sReportTitle
            End Get
            Set(ByVal value As String)
                sReportTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Built on first read, so a debugger that never records a result never allocates a table;
        ''' proGetLastError makes its rows from this schema, and FullDebug attaches its collected
        ''' rows here.
        ''' </summary>
        Public Overridable Property Results() As DataTable Implements IDocumentDebugger(Of TDataRow).Results
            Get
                If (tableResults Is Nothing) Then
                    tableResults = New DataTable(DOCUMENT_DEBUGGER_TABLENAME)
                    tableResults.Columns.Add("IDRif", GetType(Integer))
                    tableResults.Columns.Add("DisplayedPrompt", GetType(String))
                    tableResults.Columns.Add("Severity", GetType(enGlobalLoggerSeverity))
                    tableResults.Columns.Add("WhereDS", GetType(String))
                    ' Typed Object, so whatever proGetLastError receives as objWhere is stored
                    ' without conversion.
                    tableResults.Columns.Add("Where", GetType(Object))
                End If
                Return tableResults
            End Get
            Protected Set(ByVal value As DataTable)
                tableResults = value
            End Set
        End Property
        ''' <summary>
        ''' Default indexed property: Me(severity) gives the code handed to EventMan.Generate, and
        ''' both debug methods raise an event only when that code is above 0.
        ''' </summary>
        Default Public Overridable ReadOnly Property ErrorCode(ByVal bySeverity As enGlobalLoggerSeverity) As Integer
            Get
                ' Each debug severity shares its code with the plain one, e.g. DBGCritical and
                ' Critical both give 269; Question, Info and every other value give 0, so no event
                ' follows.
                Select Case (bySeverity)
                    Case enGlobalLoggerSeverity.DBGFatal, enGlobalLoggerSeverity.Fatal
                        Return 260
                    Case enGlobalLoggerSeverity.DBGCritical, enGlobalLoggerSeverity.Critical
                        Return 269
                    Case enGlobalLoggerSeverity.DBGWarning, enGlobalLoggerSeverity.Warning
                        Return 268
                    Case enGlobalLoggerSeverity.Question
                        Return 0
                    Case enGlobalLoggerSeverity.Fatal
                        Return 0
                    Case Else
                        Return 0
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Storing Nothing removes the key, so reading it back gives Nothing, the same as for a key
        ''' that was never set.
        ''' </summary>
        Public Overridable Property Parameters(ByVal sKey As String) As Object Implements IDocumentDebugger(Of TDataRow).Parameters
            Get
                Dim obj As Object = Nothing
                If (dicParameters IsNot Nothing AndAlso dicParameters.Count > 0) Then
                    If (dicParameters.TryGetValue(sKey, obj) = False) Then
                        obj = Nothing
                    End If
                End If
                Return obj
            End Get
            Set(ByVal value As Object)
                ' The first non-Nothing value creates the dictionary holding just that entry;
                ' storing Nothing before that point leaves the dictionary unallocated.
                If (dicParameters Is Nothing AndAlso value IsNot Nothing) Then
                    dicParameters = New Dictionary(Of String, Object) From {{sKey, value}}
                ElseIf (dicParameters IsNot Nothing) Then
                    ' Remove then Add replaces an existing entry, and with a Nothing value the key
                    ' is only removed, e.g. Parameters("X") = Nothing deletes X.
                    If (dicParameters.ContainsKey(sKey)) Then dicParameters.Remove(sKey)
                    If (value IsNot Nothing) Then dicParameters.Add(sKey, value)
                End If
            End Set
        End Property

#End Region

#Region " Methods and Functions [Public] "

        ''' <summary>
        ''' Per-row hooks aren't called here, and nothing is added to Results; the ElseIf chain
        ''' stops at the first document-level hook that returns a row.
        ''' </summary>
        Public Overridable Function FastDebug() As Boolean Implements IDocumentDebugger(Of TDataRow).FastDebug
            ' Initiallizations.
            Dim boRet As Boolean = True
            Dim iErrorCode As Integer = 0

            Try
                ' Initialization.
                Dim bySeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.Fatal

                '
                ' DEBUG.
                '
                If (Source IsNot Nothing AndAlso Source.Length > 0) Then
                    If (proDebugFatal() IsNot Nothing) Then
                        ' Documenti fatal error.
                        bySeverity = enGlobalLoggerSeverity.Fatal
                    ElseIf (proDebugCritical() IsNot Nothing) Then
                        ' Documenti incompleti.
                        bySeverity = enGlobalLoggerSeverity.Critical
                    ElseIf (proDebugWarning() IsNot Nothing) Then
                        ' Documenti riserva.
                        bySeverity = enGlobalLoggerSeverity.Warning
                    End If
                Else
                    ' Nessun documento selezionato, quindi semantica fatal.
                    bySeverity = enGlobalLoggerSeverity.Fatal
                End If

                ' Else -> Nessun errore.
                iErrorCode = ErrorCode(bySeverity)

            Catch ex As Exception
                ' The exception is logged under the debugger table name; iErrorCode is then still
                ' 0, so Finally raises no event and the method returns True.
                BaseApp.Current.GlobalLogger.Append(DOCUMENT_DEBUGGER_TABLENAME, ex)

            Finally
                If (iErrorCode > 0) Then
                    ' The method returns the negation of Generate's result; an empty ReportTitle
                    ' or CI is sent as the text <null>.
                    boRet = Not BaseApp.Current.EventMan.Generate(iErrorCode, If(String.IsNullOrEmpty(ReportTitle), "<null>", ReportTitle), If(String.IsNullOrEmpty(CI), "<null>", CI))
                End If
            End Try

            ' Return.
            Return boRet
        End Function

        ''' <summary>
        ''' Clears earlier results, runs the document-level fatal hook once, then every per-row hook
        ''' on each source row, and copies all collected rows into Results before the severity is
        ''' mapped to an event.
        ''' </summary>
        Public Overridable Function FullDebug() As Boolean Implements IDocumentDebugger(Of TDataRow).FullDebug
            ' Initializations.
            Dim boRet As Boolean = True
            Dim iErrorCode As Integer = 0

            Try
                ' Initialization.
                Dim bySeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.Fatal
                ' Rows are gathered here first and attached to Results only at the end, after
                ' every hook has run.
                Dim lstResults As New List(Of DataRow)(10)

                ' Clear.
                If (tableResults IsNot Nothing) Then tableResults.Clear()

                '
                ' DEBUG.
                '
                ' -> FATAL.
                Dim row As DataRow = proDebugFatal()
                If (row IsNot Nothing) Then
                    bySeverity = enGlobalLoggerSeverity.Fatal
                    lstResults.Add(row)
                End If

                ' -> N-RIGHE.
                If (Source IsNot Nothing AndAlso Source.Length > 0) Then
                    ' Set the ProgressBar.
                    BaseApp.Current.GlobalLogger.LogFirstProgressBar(DOCUMENT_DEBUGGER_TABLENAME, String.Empty, 0, Source.Length)

                    ' Cycle thru the array.
                    Dim rows() As DataRow
                    ' Each row goes through all four hooks whatever the earlier findings, so one
                    ' row can contribute fatal, critical, warning and info rows together.
                    For Each rowSource As TDataRow In Source
                        ' C1. Errori fatali.
                        rows = proDebugFatal(rowSource)
                        If (rows IsNot Nothing AndAlso rows.Length <> 0) Then
                            ' A fatal finding always overwrites the severity, while the checks
                            ' below only raise it when the current value sorts lower in the enum.
                            bySeverity = enGlobalLoggerSeverity.Fatal
                            lstResults.AddRange(rows)
                        End If

                        ' C2. Errori standard.
                        rows = proDebugCritical(rowSource)
                        If (rows IsNot Nothing AndAlso rows.Length <> 0) Then
                            ' Moves the severity to Critical only if its current value sorts below
                            ' Critical in the enum, so a value already at or above Critical is
                            ' kept.
                            If (bySeverity < enGlobalLoggerSeverity.Critical) Then bySeverity = enGlobalLoggerSeverity.Critical
                            lstResults.AddRange(rows)
                        End If

                        ' C3. Errori warning.
                        rows = proDebugWarning(rowSource)
                        If (rows IsNot Nothing AndAlso rows.Length <> 0) Then
                            If (bySeverity < enGlobalLoggerSeverity.Warning) Then bySeverity = enGlobalLoggerSeverity.Warning
                            lstResults.AddRange(rows)
                        End If

                        ' C4. Info.
                        rows = proDebugInfo(rowSource)
                        If (rows IsNot Nothing AndAlso rows.Length <> 0) Then
                            ' The default ErrorCode maps Info to 0, so reaching Info raises no
                            ' event.
                            If (bySeverity < enGlobalLoggerSeverity.Info) Then bySeverity = enGlobalLoggerSeverity.Info
                            lstResults.AddRange(rows)
                        End If

                        ' Progress.
                        BaseApp.Current.GlobalLogger.LogFirstProgressBar(DOCUMENT_DEBUGGER_TABLENAME, String.Empty, 1, Source.Length)
                    Next

                    ' Hide the ProgressBar.
                    BaseApp.Current.GlobalLogger.LogFirstProgressBar(DOCUMENT_DEBUGGER_TABLENAME, String.Empty)
                End If

                ' LstResults -> tableResults DS.
                If (lstResults.Count <> 0) Then
                    For Each oRow As DataRow In lstResults
                        ' A row from Results.NewRow stays Detached until it is added, and after
                        ' that it is no longer Detached; so a row listed twice is added only once,
                        ' and Nothing entries are skipped.
                        If (oRow IsNot Nothing AndAlso oRow.RowState = DataRowState.Detached) Then Results.Rows.Add(oRow)
                    Next
                End If

                ' Else -> Nessun errore.
                iErrorCode = ErrorCode(bySeverity)

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(DOCUMENT_DEBUGGER_TABLENAME, ex)

            Finally
                If (iErrorCode > 0) Then
                    boRet = Not BaseApp.Current.EventMan.Generate(iErrorCode, If(String.IsNullOrEmpty(ReportTitle), "<null>", ReportTitle), If(String.IsNullOrEmpty(CI), "<null>", CI))
                End If
            End Try

            ' Return.
            Return boRet
        End Function

#End Region

#Region " Methods [Protected] "

        ''' <summary>
        ''' Shortcuts for the three-argument overload: WhereDS defaults to an empty string and Where
        ''' to Nothing.
        ''' </summary>
        Protected Overridable Function proGetLastError() As DataRow
            Return proGetLastError(String.Empty, Nothing)
        End Function

        Protected Overridable Function proGetLastError(ByVal sWhereDS As String) As DataRow
            Return proGetLastError(sWhereDS, Nothing)
        End Function

        ''' <summary>
        ''' Builds a detached Results row from EventMan.LastError plus the caller's location data;
        ''' on any failure it logs and returns Nothing, which FullDebug skips.
        ''' </summary>
        Protected Overridable Function proGetLastError(ByVal sWhereDS As String, ByVal objWhere As Object) As DataRow
            Dim rowRet As DataRow = Nothing
            Try
                ' Initialization.
                rowRet = Results.NewRow

                ' Assign last error.
                rowRet("IDRif") = BaseApp.Current.EventMan.LastError.IDRif
                rowRet("DisplayedPrompt") = BaseApp.Current.EventMan.LastError.DisplayedPrompt
                rowRet("Severity") = BaseApp.Current.EventMan.LastError.Severity
                rowRet("WhereDS") = sWhereDS
                rowRet("Where") = objWhere
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                rowRet = Nothing
            End Try

            ' Return.
            Return rowRet
        End Function

        ''' <summary>
        ''' Document-level hooks: FastDebug calls all three, FullDebug only proDebugFatal, and the
        ''' default Nothing means no finding.
        ''' </summary>
        Protected Overridable Function proDebugFatal() As DataRow
            Return Nothing
        End Function
        ''' <summary>
        ''' Per-row hooks called by FullDebug on every source row; Nothing or an empty array means
        ''' no finding for that row.
        ''' </summary>
        Protected Overridable Function proDebugFatal(ByVal rowSource As TDataRow) As DataRow()
            Return Nothing
        End Function

        Protected Overridable Function proDebugCritical() As DataRow
            Return Nothing
        End Function
        Protected Overridable Function proDebugCritical(ByVal rowSource As TDataRow) As DataRow()
            Return Nothing
        End Function

        Protected Overridable Function proDebugWarning() As DataRow
            Return Nothing
        End Function
        Protected Overridable Function proDebugWarning(ByVal rowSource As TDataRow) As DataRow()
            Return Nothing
        End Function

        ''' <summary>
        ''' Info has only a per-row form, and only FullDebug calls it.
        ''' </summary>
        Protected Overridable Function proDebugInfo(ByVal rowSource As TDataRow) As DataRow()
            Return Nothing
        End Function

#End Region

#Region " Constructors & the Like "

        ''' <summary>
        ''' Source may be Nothing or empty; FastDebug then takes its fatal branch, and FullDebug
        ''' skips the per-row loop.
        ''' </summary>
        Protected Sub New(ByVal rowsSourceNEW As TDataRow())
            ' State.
            ' -> Objects.
            Me.rowsSource = rowsSourceNEW

            ' -> Strings & Ints.
            Me.sCI = String.Empty
            Me.sReportTitle = String.Empty

            ' Internal.
            Me.dicParameters = Nothing
            ' The results table and the parameter dictionary are both created on first use.
            Me.tableResults = Nothing
        End Sub

#End Region

    End Class ' END absDebugger

End Namespace
