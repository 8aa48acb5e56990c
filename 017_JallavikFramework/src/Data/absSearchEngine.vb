Imports System.ComponentModel
Imports System.Text
Imports Jallavik.Framework.App
Imports Itenso.Rtf.Support

Namespace Jallavik.Framework.Data

    ''' <summary>
    ''' Base for search engines over configured tables. A subclass only supplies the page retriever.
    ''' The tables and columns to search come from SearchTables and SearchColumns, which are shared
    ''' through BaseApp.Current.LocaleDataSet. SearchedText is parsed into a small DataSet whose
    ''' computed Formula column decides, field by field, whether a value matches. Results are HTML
    ''' fragments collected in ResultsDataSet.
    ''' </summary>
    Public MustInherit Class absSearchEngine

#Region " Costanti "

        '-- max rows per query
        Public Const PAGE_SIZE As Integer = 10

        '-- key to logger
        Public Const AREA As String = "SearchEngine"

        '-- standard tables inside RESULTS_DATASET
        Public Const RESULTS_DATASET As String = "ResultsDataset"
        ''' <summary>
        ''' Per-table copies are named RESULTS_TABLE followed by the source table name.
        ''' </summary>
        Public Const RESULTS_TABLE As String = "ResultsTable"
        Public Const RESULTS_COUNT As String = "ResultsCount"
        Public Const SEARCH_TABLES As String = "SearchTables"


#End Region

#Region " Variabili "

        'comandi
        Private cEvents As EventHandlerList = Nothing

        Private sName As String = String.Empty

        ''' <summary>
        ''' Used both as the name of the columns table in LocaleDataSet and as the tokens-table
        ''' column that holds each token's parser column.
        ''' </summary>
        Protected Const SEARCH_COLUMNS As String = "SearchColumns"

        '-- search text
        Private sSearchedText As String = String.Empty

        '-- collection of tables to search in (empty = all)
        Private lisCriteriaTables As List(Of String) = Nothing

        '-- collection of allowed operators inside a search text
        Private lisOperators As List(Of String) = Nothing

        '-- current running state status
        Private sCurrentTableName As String = String.Empty
        Private sCurrentTableNameDS As String = String.Empty
        Private sCurrentColumnName As String = String.Empty

        ''' <summary>
        ''' CurrentRowIndex is 1-based while searching and spans all pages of a table.
        ''' </summary>
        Private iCurrentRowIndex As Integer = 0
        Private iCurrentRowCount As Integer = 0

        '-- current running state status
        Private byRunningState As enSearchEngineRunningState = enSearchEngineRunningState.None

        '-- last displayed page status
        Private sLastIndicate As String

        '-- results explorer: master dataset to hold different tables
        Private dsResultsDataSet As DataSet = Nothing
        ''' <summary>
        ''' Cache of ResultsTable within dsResultsDataSet, cleared whenever the dataset changes.
        ''' </summary>
        Private tableResultsTable As DataTable = Nothing

        '-- mask to use for results
        Private sResultFormatMask As String = String.Empty

        '-- mask to use for descriptions
        Private sDescriptionMask As String = String.Empty

        '-- max value found by substitutions functions
        Private iReplacesMax As Integer = 0
        Private iReplacesTot As Integer = 0

        '-- rtf converter
        Private txtConverter As Itenso.Rtf.Converter.Text.RtfTextConverter = Nothing

        '-- last rtf conversion to plain text
        Private sLastRTFConversion As String = String.Empty

        '-- dataset del "parser" formule
        Protected Const TOKENS_TABLE As String = "Tokens"
        Protected Const PARSER_TABLE As String = "Parser"
        Protected Const FIELD_COLUMN As String = "Field"
        Protected Const FORMULA_COLUMN As String = "Formula"
        ''' <summary>
        ''' The tokens table holds one row per term with its text and its parser column. The parser
        ''' table holds one row per searched field, with one Boolean column per term and the
        ''' computed Formula.
        ''' </summary>
        Private dsFormulaParser As DataSet = Nothing

        '-- functions collection
        Private dicMyMets As Dictionary(Of String, Reflection.MethodInfo) = Nothing

        '-- tabella da cercare con campi da cercare: viene quasi sempre caricata da file di risorse
        Private tableSearchTables As DataTable = Nothing
        Private tableSearchColumns As DataTable = Nothing

        Private ReadOnly rowTableDetail As Object

#End Region

#Region " Costruttori "
        Protected Sub New()
            MyBase.New()
        End Sub

        Protected Sub New(sNameNEW As String)
            MyBase.New()
            sName = sNameNEW
        End Sub

#End Region

#Region " Funzioni e Procedure MustOverride "

        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' estensione di objDataPageRetriever da utilizzare per lo specifico searchEngine
        ''' </summary>
        ''' <param name="sTableName">nome della query da costruire</param>
        Protected MustOverride Function proGetNewDataRetriever( _
            ByVal sTableName As String) As IDataPageRetrieverParameter

#End Region

#Region " Funzioni e Procedure Virtual (Public) "

#Region " Gestione Eventi "

        ''' <summary>
        ''' Created lazily; the On methods test cEvents first so raising never creates it.
        ''' </summary>
        Protected Overridable ReadOnly Property Events() As EventHandlerList
            Get
                If cEvents Is Nothing Then
                    cEvents = New EventHandlerList()
                End If

                Return cEvents
            End Get
        End Property

#Region " IndicateChanged "

        ''' <summary>
        ''' Unlike the result events, this one is raised even while aborting, so the closing message
        ''' of Search still reaches handlers. Cancel then starts as True. Clearing it cannot undo an
        ''' abort, since callers check RunningState right after. LastIndicate is only updated when a
        ''' handler is attached.
        ''' </summary>
        Protected Overridable Function OnChangingIndicate(sIndicate As String) As Boolean
            Dim blnContinue As Boolean = (RunningState <> enSearchEngineRunningState.Aborting)

            ' cEvents is tested first so that raising never creates the handler list, which Events
            ' would build on first access.
            If cEvents IsNot Nothing AndAlso Events("ChangingIndicate") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of String)(sIndicate)

                e.Cancel = Not (blnContinue)

                LastIndicate = sIndicate

                RaiseEvent ChangingIndicate(Me, e)

                blnContinue = Not (e.Cancel)
            End If

            Return blnContinue
        End Function
        '''<summary>
        ''' OnChangingIndicate() handles it.
        ''' </summary>
        Public Custom Event ChangingIndicate As EventHandler(Of CancelEventArgs(Of String))
            AddHandler(value As EventHandler(Of CancelEventArgs(Of String)))
                ' Handlers are stored under a string key that must be the same in AddHandler,
                ' RemoveHandler, RaiseEvent and the On method.
                Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ChangingIndicate"), EventHandler(Of CancelEventArgs(Of String)))

                If handler Is Nothing Then
                    Events.AddHandler("ChangingIndicate", value)
                Else
                    Events("ChangingIndicate") = CType([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of String)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of String)))
                Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ChangingIndicate"), EventHandler(Of CancelEventArgs(Of String)))

                If handler Is Nothing Then
                    Events.RemoveHandler("ChangingIndicate", value)
                Else
                    Events("ChangingIndicate") = CType([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of String)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As CancelEventArgs(Of String))
                Dim handler As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ChangingIndicate"), EventHandler(Of CancelEventArgs(Of String)))

                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " RunningStateChanged "
        Protected Overridable Sub OnRunningStateChanged()
            If cEvents IsNot Nothing AndAlso Events("RunningStateChanged") IsNot Nothing Then
                RaiseEvent RunningStateChanged(Me, EventArgs.Empty)
            End If
        End Sub
        '''<summary>
        ''' OnRunningStateChanged() handles it.
        ''' </summary>
        Public Custom Event RunningStateChanged As EventHandler
            AddHandler(value As EventHandler)
                Dim handler As EventHandler = CType(Events("RunningStateChanged"), EventHandler)

                If handler Is Nothing Then
                    Events.AddHandler("RunningStateChanged", value)
                Else
                    Events("RunningStateChanged") = CType([Delegate].Combine(handler, value), EventHandler)
                End If
            End AddHandler

            RemoveHandler(value As EventHandler)
                Dim handler As EventHandler = CType(Events("RunningStateChanged"), EventHandler)

                If handler Is Nothing Then
                    Events.RemoveHandler("RunningStateChanged", value)
                Else
                    Events("RunningStateChanged") = CType([Delegate].Remove(handler, value), EventHandler)
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As EventArgs)
                Dim handler As EventHandler = CType(Events("RunningStateChanged"), EventHandler)

                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " AppendingResult "

        Protected Overridable Function OnAppendingResult(rowResult As DataRow) As Boolean
            Dim blnContinue As Boolean = (RunningState <> enSearchEngineRunningState.Aborting)

            ' While aborting the event is not raised at all and the method returns False.
            If RunningState <> enSearchEngineRunningState.Aborting AndAlso cEvents IsNot Nothing AndAlso Events("AppendingResult") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of DataRow)(rowResult)

                e.Cancel = Not (blnContinue)

                RaiseEvent AppendingResult(Me, e)

                blnContinue = Not (e.Cancel)
            End If

            Return blnContinue
        End Function
        '''<summary>
        ''' Fires when a new result is added to the Dataset.
        ''' </summary>
        Public Custom Event AppendingResult As EventHandler(Of CancelEventArgs(Of DataRow))
            AddHandler(value As EventHandler(Of CancelEventArgs(Of DataRow)))
                Dim handler As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Events("AppendingResult"), EventHandler(Of CancelEventArgs(Of DataRow)))

                If handler Is Nothing Then
                    Events.AddHandler("AppendingResult", value)
                Else
                    Events("AppendingResult") = CType([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of DataRow)))
                Dim handler As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Events("AppendingResult"), EventHandler(Of CancelEventArgs(Of DataRow)))

                If handler Is Nothing Then
                    Events.RemoveHandler("AppendingResult", value)
                Else
                    Events("AppendingResult") = CType([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As CancelEventArgs(Of DataRow))
                Dim handler As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Events("AppendingResult"), EventHandler(Of CancelEventArgs(Of DataRow)))

                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region " AppendingResultCount "

        Protected Overridable Function OnAppendingResultCount(rowResult As DataRow) As Boolean
            Dim blnContinue As Boolean = (RunningState <> enSearchEngineRunningState.Aborting)

            If RunningState <> enSearchEngineRunningState.Aborting AndAlso cEvents IsNot Nothing AndAlso Events("AppendingResultCount") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of DataRow)(rowResult)

                e.Cancel = Not (blnContinue)

                RaiseEvent AppendingResultCount(Me, e)

                blnContinue = Not (e.Cancel)
            End If

            Return blnContinue
        End Function
        '''<summary>
        ''' Fires when an occurrence is added to a table of the Dataset.
        ''' </summary>
        Public Custom Event AppendingResultCount As EventHandler(Of CancelEventArgs(Of DataRow))
            AddHandler(value As EventHandler(Of CancelEventArgs(Of DataRow)))
                Dim handler As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Events("AppendingResultCount"), EventHandler(Of CancelEventArgs(Of DataRow)))

                If handler Is Nothing Then
                    Events.AddHandler("AppendingResultCount", value)
                Else
                    Events("AppendingResultCount") = CType([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of DataRow)))
                Dim handler As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Events("AppendingResultCount"), EventHandler(Of CancelEventArgs(Of DataRow)))

                If handler Is Nothing Then
                    Events.RemoveHandler("AppendingResultCount", value)
                Else
                    Events("AppendingResultCount") = CType([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of DataRow)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As CancelEventArgs(Of DataRow))
                Dim handler As EventHandler(Of CancelEventArgs(Of DataRow)) = CType(Events("AppendingResultCount"), EventHandler(Of CancelEventArgs(Of DataRow)))

                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#End Region

#Region " Properties "

        Public Overridable Property Name() As String
            Get
                ' An engine created without a name is identified by its search text.
                If String.IsNullOrEmpty(sName) Then
                    Return SearchedText
                End If

                Return sName
            End Get
            Protected Set(value As String)
                sName = value
            End Set
        End Property

        '-- search text
        Public Overridable Property SearchedText() As String
            Get
                Return sSearchedText
            End Get
            Set(ByVal value As String)
                If sSearchedText <> value Then
                    sSearchedText = value

                    ' Only a changed text is re-parsed. If the strict parse fails, the safe parse
                    ' ANDs all terms. When both fail, as for an empty text or one made only of
                    ' operators, no parser is left: every page search then fails on its first row
                    ' and nothing is found.
                    If Not (proParseSearchFormula(sSearchedText)) Then
                        proParseSafeSearchFormula(sSearchedText)
                    End If
                End If
            End Set
        End Property

        '-- collection of tables to search in (empty = all)
        Public Overridable ReadOnly Property CriteriaTables() As List(Of String)
            Get
                ' An empty list means every configured table except those shown as "(legacy)".
                If lisCriteriaTables Is Nothing Then
                    lisCriteriaTables = New List(Of String)(30)
                End If

                Return lisCriteriaTables
            End Get
        End Property

        '-- collection of allowed operators inside a search text
        Public Overridable ReadOnly Property Operators() As List(Of String)
            Get
                ' Matched exactly and case-sensitively. " " makes the safe parse split on spaces
                ' too; the strict parse already splits on spaces and commas.
                If lisOperators Is Nothing Then
                    lisOperators = New List(Of String) From {
                        "AND",
                        "OR",
                        "NOT",
                        "((",
                        "))",
                        " "
                    }
                End If

                Return lisOperators
            End Get
        End Property

        '-- current running state status
        Public Overridable Property CurrentTableName() As String
            Get
                Return sCurrentTableName
            End Get
            Protected Set(ByVal value As String)
                sCurrentTableName = value

                ' A new table restarts the row counters, so CurrentRowCount must be set after
                ' this.
                CurrentRowIndex = 0
                CurrentRowCount = 0
            End Set
        End Property
        Public Overridable Property CurrentTableNameDS() As String
            Get
                Return sCurrentTableNameDS
            End Get
            Protected Set(ByVal value As String)
                sCurrentTableNameDS = value
            End Set
        End Property
        Public Overridable Property CurrentColumnName() As String
            Get
                Return sCurrentColumnName
            End Get
            Protected Set(ByVal value As String)
                sCurrentColumnName = value
            End Set
        End Property

        Public Overridable Property CurrentRowIndex() As Integer
            Get
                Return iCurrentRowIndex
            End Get
            Protected Set(value As Integer)
                iCurrentRowIndex = value
            End Set
        End Property
        Public Overridable Property CurrentRowCount() As Integer
            Get
                Return iCurrentRowCount
            End Get
            Protected Set(value As Integer)
                iCurrentRowCount = value
            End Set
        End Property

        '-- current running state status
        Public Overridable Property RunningState() As enSearchEngineRunningState
            Get
                Return byRunningState
            End Get
            Set(ByVal value As enSearchEngineRunningState)
                ' RunningStateChanged fires only on an actual change. The setter is public, so
                ' outside code can set Aborting to stop a run at the next row, page or table
                ' check.
                If byRunningState <> value Then
                    byRunningState = value

                    OnRunningStateChanged()
                End If
            End Set
        End Property

        '-- last displayed page status
        Public Overridable Property LastIndicate() As String
            Get
                Return sLastIndicate
            End Get
            Protected Set(ByVal value As String)
                If sLastIndicate <> value Then
                    sLastIndicate = value
                End If
            End Set
        End Property

        '-- results explorer: master dataset to hold different tables
        Public Overridable Property ResultsDataSet() As DataSet
            Get
                If dsResultsDataSet Is Nothing Then
                    dsResultsDataSet = New DataSet(RESULTS_DATASET)

                    ' A new dataset drops the cached ResultsTable, which belonged to the old one.
                    tableResultsTable = Nothing
                End If

                Return Me.dsResultsDataSet
            End Get
            Protected Set(ByVal value As DataSet)
                ' Search sets Nothing here so each run starts with an empty dataset, which the
                ' getter then builds anew.
                dsResultsDataSet = value

                '-- forza il cache del datatable standard
                tableResultsTable = Nothing
            End Set
        End Property

        '-- standard datatable to hold search results
        Public Overridable ReadOnly Property ResultsTable() As DataTable
            Get
                ' Cached because it is read for every match.
                If tableResultsTable Is Nothing Then
                    tableResultsTable = Me.ResultsTable(String.Empty)
                End If

                Return tableResultsTable
            End Get
        End Property
        Public Overridable Property ResultsTable(sFilter As String) As DataTable
            Get
                Dim tabLocal As DataTable = Nothing

                ' Created on first use with the same columns for every suffix. The empty suffix is
                ' the table of all results, and other suffixes are the per-table copies.
                If Not (ResultsDataSet.Tables.Contains(RESULTS_TABLE & sFilter)) Then
                    tabLocal = New DataTable(RESULTS_TABLE & sFilter)

                    '-- result key
                    Dim colResultKey As DataColumn = tabLocal.Columns.Add("Chiave", GetType(Object))
                    tabLocal.Columns.Add("ChiaveParent", GetType(Object))
                    '-- result table and its alias
                    tabLocal.Columns.Add("Tabella", GetType(String))
                    tabLocal.Columns.Add("TabellaDS", GetType(String))

                    '-- result CI
                    tabLocal.Columns.Add("CI", GetType(String))

                    '-- result description
                    tabLocal.Columns.Add("DS", GetType(String))

                    '-- result occurrencies count
                    tabLocal.Columns.Add("Occorrenze", GetType(Int32))

                    '-- primary key
                    colResultKey.AllowDBNull = False
                    ' Rows.Find on Chiave and Tabella relies on this key, so there is one row per
                    ' record key of each table, and equal keys of two tables stay two results.
                    tabLocal.PrimaryKey = New DataColumn() {colResultKey, tabLocal.Columns("Tabella")}

                    '-- add it to the dataset
                    ResultsDataSet.Tables.Add(tabLocal)
                Else
                    tabLocal = (ResultsDataSet.Tables(RESULTS_TABLE & sFilter))
                End If

                Return tabLocal
            End Get
            Protected Set(value As DataTable)
                ' Adds the given table only when none with this name exists; an existing table is
                ' kept.
                If Not (ResultsDataSet.Tables.Contains(RESULTS_TABLE & sFilter)) Then
                    ResultsDataSet.Tables.Add(value)
                End If
            End Set
        End Property
        '-- datatable to hold search results counts
        Public Overridable Property ResultsCount() As DataTable
            Get
                Dim tabLocal As DataTable = Nothing

                If Not (ResultsDataSet.Tables.Contains(RESULTS_COUNT)) Then
                    tabLocal = New DataTable(RESULTS_COUNT)

                    '-- result table and its alias
                    Dim colResultTable As DataColumn = tabLocal.Columns.Add("Tabella", GetType(String))
                    tabLocal.Columns.Add("TabellaDS", GetType(String))

                    '-- result occurrencies count
                    tabLocal.Columns.Add("Occorrenze", GetType(Int32))

                    '-- primary key
                    colResultTable.AllowDBNull = False
                    ' One row per source table name.
                    tabLocal.PrimaryKey = New DataColumn() {colResultTable}

                    '-- add it to the dataset
                    ResultsDataSet.Tables.Add(tabLocal)
                Else
                    tabLocal = (ResultsDataSet.Tables(RESULTS_COUNT))
                End If

                Return tabLocal
            End Get
            Protected Set(value As DataTable)
                If Not (ResultsDataSet.Tables.Contains(RESULTS_COUNT)) Then
                    ResultsDataSet.Tables.Add(value)
                End If
            End Set
        End Property

        '-- default result format mask
        Public Overridable Property ResultFormatMask() As String
            Get
                ' Empty or unset falls back to underlining. The mask goes through String.Format
                ' with the token as {0}, so literal braces must be doubled.
                If String.IsNullOrEmpty(sResultFormatMask) Then
                    Return "<u>{0}</u>"
                End If

                Return sResultFormatMask
            End Get
            Set(ByVal value As String)
                sResultFormatMask = value
            End Set
        End Property

        '-- mask to use for descriptions
        Public Overridable Property DescriptionMask() As String
            Get
                ' Formatted with the column display name as {0} and the highlighted value as {1},
                ' which is why results are HTML fragments.
                If String.IsNullOrEmpty(sDescriptionMask) Then
                    Return "<p><b>{0}</b>: {1}</p>"
                End If

                Return sDescriptionMask
            End Get
            Set(ByVal value As String)
                sDescriptionMask = value
            End Set
        End Property

        '-- max value found by substitutions functions
        Public Overridable Property ReplacesMax() As Integer
            Get
                Return Me.iReplacesMax
            End Get
            Protected Set(ByVal value As Integer)
                iReplacesMax = value
            End Set
        End Property
        Public Overridable Property ReplacesTot() As Integer
            Get
                Return Me.iReplacesTot
            End Get
            Protected Set(ByVal value As Integer)
                iReplacesTot = value
            End Set
        End Property

#End Region

#Region " Functions "

        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' Esegue la ricerca impostata nelle proprietà
        ''' </summary>
        ''' <returns>ritorna True se la ricerca è stata completata normalmente, false se
        ''' è nello stato Aborted o EndedWithExceptions</returns>
        Public Overridable Function Search() As Boolean
            ' Returns True only when the run ends in Ended. An empty table list still ends
            ' normally with no results.
            Dim sw As Stopwatch = Stopwatch.StartNew()

            Try
                '-- stato della cotrollo
                RunningState = enSearchEngineRunningState.Running

                '-- azzera la query
                ResultsDataSet = Nothing

                ' The previous results were dropped just above, and ReplacesMax and ReplacesTot
                ' restart too, so figures never mix two runs.
                ReplacesMax = 0
                ReplacesTot = 0

                '-- costruisce la query da eseguire su ogni tabella relazionata alle tabelle di
                '-- tabelle/colonne da cercare
                Dim iter As IList(Of IDataPageRetrieverParameter) = proGetDataRetrieverArray()

                '-- se ci sono records nella tabella di ricerca
                If iter IsNot Nothing AndAlso iter.Count > 0 Then
                    '-- scorre tutte le tabelle di criteri di ricerca
                    For Each dprp As IDataPageRetrieverParameter In iter
                        ' RowCount is asked once per table, and a table with no rows is skipped
                        ' without any notification.
                        Dim iRowCount As Integer = dprp.RowCount

                        If iRowCount > 0 Then
                            ' iPageCount is the last zero-based page index, not the number of
                            ' pages. Example: 25 rows give Ceiling(2.5) - 1 = 2, so pages 0, 1 and
                            ' 2 are read at offsets 0, 10 and 20. The progress text shows the same
                            ' zero-based values, starting with "pagina 0 di 2".
                            Dim iPageCount As Integer = CInt(Math.Ceiling(iRowCount / PAGE_SIZE) - 1)

                            '-- prepara i dati della pagina corrente per l'eventuale ChangingPage
                            CurrentTableName = dprp.TableName
                            ' This must follow the CurrentTableName assignment, whose setter
                            ' zeroes both row counters; in the other order the count would be
                            ' lost. CurrentRowIndex then runs on across pages, so the second page
                            ' reports "riga 11/25".
                            CurrentRowCount = iRowCount

                            '-- recupera il dettaglio della tabella
                            Dim rowTableDetail As DataRow = SearchTables.Rows.Find(CurrentTableName)

                            ' A retriever whose table is missing from SearchTables is skipped
                            ' silently.
                            If rowTableDetail IsNot Nothing Then
                                CurrentTableNameDS = rowTableDetail("TabellaDS").ToString()

                                '-- se vuole può annullare la ricerca
                                If Not (OnChangingIndicate(String.Format("Avviata ricerca nella tabella ""{0}""", CurrentTableNameDS))) Then
                                    RunningState = enSearchEngineRunningState.Aborting
                                End If

                                ' Catches a handler's cancel as well as Aborting set from outside
                                ' through the public setter.
                                If RunningState = enSearchEngineRunningState.Aborting Then
                                    Exit For
                                End If

                                For intPage As Integer = 0 To iPageCount
                                    ' Each page is fetched by offset and count and disposed once
                                    ' searched.
                                    Using tabPage As DataTable = dprp.SupplyPageOfData(intPage * PAGE_SIZE, PAGE_SIZE)
                                        '-- prepara i dati della pagina corrente per l'ChangingPage
                                        '-- se vuole può annullare la ricerca
                                        If Not (OnChangingIndicate(String.Format("Ricerca nella tabella ""{0}"", pagina {1} di {2}", CurrentTableNameDS, intPage, iPageCount))) Then
                                            RunningState = enSearchEngineRunningState.Aborting
                                        End If

                                        If RunningState = enSearchEngineRunningState.Aborting Then
                                            ' Exit For leaves only this table's page loop, as it
                                            ' also does when proSearchInPage returns False below.
                                            ' An abort is then caught by the table loop at its own
                                            ' check on the next searchable table. After a failed
                                            ' page the search goes on with the next table.
                                            Exit For
                                        End If

                                        '-- esegue la ricerca...
                                        If Not proSearchInPage(tabPage, rowTableDetail) Then
                                            '-- qualcosa di critico è avvenuto e forza l'uscita
                                            Exit For
                                        End If
                                    End Using
                                Next intPage
                            End If
                        End If
                    Next
                End If

            Catch ex As Exception
                ' Any exception ends the run, and Finally then maps the state to
                ' EndedWithExceptions.
                RunningState = enSearchEngineRunningState.EndedWithExceptions
                BaseApp.Current.GlobalLogger.Append(AREA, ex)

            Finally
                Dim sEnd As String = String.Empty
                Dim stateEnd As enSearchEngineRunningState = Me.RunningState

                ' Running becomes Ended, Aborting becomes Aborted, and anything else becomes
                ' EndedWithExceptions.
                If Me.RunningState = enSearchEngineRunningState.Running Then
                    stateEnd = enSearchEngineRunningState.Ended
                    sEnd = "Ricerca terminata in {0} secondi. Trovati {1} elementi"
                ElseIf Me.RunningState = enSearchEngineRunningState.Aborting Then
                    stateEnd = enSearchEngineRunningState.Aborted
                    sEnd = "Ricerca di {0} secondi terminata dall'utente. Trovati {1} elementi"
                Else
                    stateEnd = enSearchEngineRunningState.EndedWithExceptions
                    sEnd = "Ricerca terminata con eccezione in {0} secondi. Trovati {1} elementi"
                End If

                ' This is raised before RunningState takes its final value, so handlers still see
                ' Running, Aborting or EndedWithExceptions, and its return value is ignored.
                ' Contains avoids creating an empty ResultsTable just to count it. The count is of
                ' distinct table and record key pairs, and the seconds are rounded by CInt.
                OnChangingIndicate(String.Format(sEnd, CInt(sw.Elapsed.TotalSeconds), If(ResultsDataSet.Tables.Contains(RESULTS_TABLE), ResultsTable.Rows.Count, 0)))

                RunningState = stateEnd

                '-- stop timing
                sw.Stop()
            End Try

            Return Me.RunningState = enSearchEngineRunningState.Ended
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' imposta la proprietà SearchedText ed esegue la ricerca
        ''' </summary>
        ''' <param name="sText">la stringa da cercare</param>
        Public Overridable Function Search(sText As String) As Boolean
            Me.SearchedText = sText

            Return Search()
        End Function

        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo Date specifico
        ''' </summary>
        ''' <param name="dtOriginal">valore in cui ricercare</param>
        Public Overridable Function SearchInDate(dtOriginal As Date, rowParser As DataRow) As Boolean
            ' This sets one Boolean per token in rowParser and returns the computed Formula. Any
            ' failure returns False, including when no parser exists.
            Dim blnFounded As Boolean = False

            Try
                '-- recupera le colonne da cercare
                Dim tableTokens As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)

                For Each rowToken As DataRow In tableTokens.Rows
                    '-- recupera il valore da cercare
                    Dim sFind As String = rowToken(TOKENS_TABLE).ToString()

                    '-- recupera la colonna da cercare e se non è vuota la cerca
                    Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                    If colSearch IsNot Nothing Then
                        ' Numeric tokens are looked for in the short date string and any other
                        ' token in the long date string, both in the current culture and
                        ' case-sensitively. Example: with short dates as dd/MM/yyyy, the token
                        ' "12" matches 05/12/2020 as a plain substring.
                        Dim sOriginal As String = If(IsNumeric(sFind), dtOriginal.ToString("d"), dtOriginal.ToString("D"))

                        rowParser(colSearch) = sOriginal.Contains(sFind)
                    End If
                Next

                rowParser.AcceptChanges()

                blnFounded = CBool(rowParser(FORMULA_COLUMN))

            Catch ex As Exception
            End Try

            Return blnFounded
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo Long specifico
        ''' </summary>
        ''' <param name="lngOriginal">valore in cui ricercare</param>
        Public Overridable Function SearchInLong(lngOriginal As Long, rowParser As DataRow) As Boolean
            Dim blnFounded As Boolean = False

            Try
                '-- recupera le colonne da cercare
                Dim tableTokens As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)

                For Each rowToken As DataRow In tableTokens.Rows
                    '-- recupera il valore da cercare
                    Dim sFind As String = rowToken(TOKENS_TABLE).ToString()

                    '-- recupera la colonna da cercare e se non è vuota la cerca
                    Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                    If colSearch IsNot Nothing Then
                        If IsNumeric(sFind) Then
                            ' Fractional numeric tokens are rounded before comparing, so "41.6"
                            ' equals 42 where "." is the decimal separator. A numeric token beyond
                            ' the Long range throws, and the empty Catch returns False for the
                            ' whole field.
                            rowParser(colSearch) = (lngOriginal = CType(sFind, Long))
                        Else
                            rowParser(colSearch) = False
                        End If
                    End If
                Next

                rowParser.AcceptChanges()

                blnFounded = CBool(rowParser(FORMULA_COLUMN))

            Catch ex As Exception
            End Try

            Return blnFounded
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo Integer specifico
        ''' </summary>
        ''' <param name="iOriginal">valore in cui ricercare</param>
        Public Overridable Function SearchInInteger(iOriginal As Integer, rowParser As DataRow) As Boolean
            Dim blnFounded As Boolean = False

            Try
                '-- recupera le colonne da cercare
                Dim tableTokens As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)

                For Each rowToken As DataRow In tableTokens.Rows
                    '-- recupera il valore da cercare
                    Dim sFind As String = rowToken(TOKENS_TABLE).ToString()

                    '-- recupera la colonna da cercare e se non è vuota la cerca
                    Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                    If colSearch IsNot Nothing Then
                        If IsNumeric(sFind) Then
                            ' As for Long: fractional tokens are rounded, and a token beyond the
                            ' Integer range makes the whole field return False.
                            rowParser(colSearch) = (iOriginal = CType(sFind, Integer))
                        Else
                            rowParser(colSearch) = False
                        End If
                    End If
                Next

                rowParser.AcceptChanges()

                blnFounded = CBool(rowParser(FORMULA_COLUMN))

            Catch ex As Exception
            End Try

            Return blnFounded
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo Byte specifico
        ''' </summary>
        ''' <param name="byOriginal">valore in cui ricercare</param>
        Public Overridable Function SearchInByte(byOriginal As Byte, rowParser As DataRow) As Boolean
            Dim blnFounded As Boolean = False

            Try
                '-- recupera le colonne da cercare
                Dim tableTokens As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)

                For Each rowToken As DataRow In tableTokens.Rows
                    '-- recupera il valore da cercare
                    Dim sFind As String = rowToken(TOKENS_TABLE).ToString()

                    '-- recupera la colonna da cercare e se non è vuota la cerca
                    Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                    If colSearch IsNot Nothing Then
                        If IsNumeric(sFind) Then
                            ' CType rounds a fractional token and throws on one outside the Byte
                            ' range, e.g. "300". The empty Catch then returns False for the whole
                            ' field, even when another token ORed in the formula would have
                            ' matched.
                            rowParser(colSearch) = (byOriginal = CType(sFind, Byte))
                        Else
                            rowParser(colSearch) = False
                        End If
                    End If
                Next

                rowParser.AcceptChanges()

                blnFounded = CBool(rowParser(FORMULA_COLUMN))

            Catch ex As Exception
            End Try

            Return blnFounded
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo String specifico
        ''' </summary>
        ''' <param name="sOriginal">valore in cui ricercare</param>
        Public Overridable Function SearchInString( _
            sOriginal As String, _
            rowParser As DataRow) As Boolean

            Dim blnFounded As Boolean = False

            Try
                '-- recupera le colonne da cercare
                Dim tableTokens As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)
                ' Both sides are lowercased with the invariant culture and compared ordinally, so
                ' matching ignores case but not accents.
                Dim sOriginalLower As String = sOriginal.ToLowerInvariant()

                For Each rowToken As DataRow In tableTokens.Rows
                    '-- recupera il valore da cercare
                    Dim sFind As String = rowToken(TOKENS_TABLE).ToString().ToLowerInvariant()

                    '-- recupera la colonna da cercare e se non è vuota la cerca
                    Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                    If colSearch IsNot Nothing Then
                        rowParser(colSearch) = sOriginalLower.Contains(sFind)
                    End If
                Next

                rowParser.AcceptChanges()

                blnFounded = CBool(rowParser(FORMULA_COLUMN))

            Catch ex As Exception
            End Try

            Return blnFounded
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo Rtf (codice Rich Text Format) specifico.
        ''' Prima lo converte a plain text e poi lo cerca.
        ''' </summary>
        ''' <param name="sOriginalRTF">valore in cui ricercare</param>
        ''' <param name="rowParser">dati su cui eseguire la ricerca (WHERE)</param>
        Public Overridable Function SearchInRTFString( _
            sOriginalRTF As String, _
            rowParser As DataRow) As Boolean

            Dim blnFounded As Boolean = False

            Try
                ' Leading CR, LF, tab and space are trimmed so RTF preceded by blank lines still
                ' passes the "{\rtf" test.
                sOriginalRTF = sOriginalRTF.TrimStart( _
                    Convert.ToChar(13), Convert.ToChar(10), _
                    Convert.ToChar(9), Convert.ToChar(32))

                If sOriginalRTF.StartsWith("{\rtf") Then
                    Dim rootGroup As Itenso.Rtf.IRtfGroup = RtfParserTool.Parse(sOriginalRTF)

                    ' The converter is created once and reused for every RTF field this engine
                    ' searches.
                    If txtConverter Is Nothing Then
                        txtConverter = New Itenso.Rtf.Converter.Text.RtfTextConverter()
                    End If

                    RtfInterpreterTool.Interpret(rootGroup, txtConverter)

                    LastRTFConversion = txtConverter.PlainText

                    ' blnFounded here only marks a successful conversion; the returned value
                    ' always comes from SearchInString in Finally.
                    blnFounded = True
                End If

            Catch ex As Exception
                blnFounded = False

                BaseApp.Current.GlobalLogger.Append(AREA, ex)

            Finally
                If Not (blnFounded) Then
                    ' Text that is not RTF, or fails to convert, is searched as it stands, and
                    ' LastRTFConversion then holds it for display.
                    LastRTFConversion = sOriginalRTF
                End If

                blnFounded = SearchInString(LastRTFConversion, rowParser)
            End Try

            Return blnFounded
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca su un campo di tipo Guid (16 bytes) specifico
        ''' </summary>
        ''' <param name="gOriginalGUID">valore originale in cui cercare</param>
        Public Overridable Function SearchInGUID( _
            gOriginalGUID As Guid, _
            rowParser As DataRow) As Boolean

            Dim blnFounded As Boolean = False

            Try
                '-- recupera le colonne da cercare
                Dim gToCompare As Guid = Guid.Empty
                Dim sFind As String
                Dim tableTokens As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)

                For Each rowToken As DataRow In tableTokens.Rows
                    '-- recupera il valore da cercare
                    sFind = rowToken(TOKENS_TABLE).ToString()

                    '-- recupera la colonna da cercare e se non è vuota la cerca
                    Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                    If colSearch IsNot Nothing Then
                        ' Only tokens in the 36-character hyphenated form, the default
                        ' Guid.ToString format, are parsed. The same GUID written with braces or
                        ' as 32 bare digits counts as no match for this token.
                        If sFind.Length = gToCompare.ToString().Length Then
                            If Guid.TryParse(sFind, gToCompare) Then
                                rowParser(colSearch) = (gOriginalGUID = gToCompare)
                            Else
                                rowParser(colSearch) = False
                            End If
                        Else
                            rowParser(colSearch) = False
                        End If
                    End If
                Next

                rowParser.AcceptChanges()

                blnFounded = CBool(rowParser(FORMULA_COLUMN))

            Catch ex As Exception
            End Try

            Return blnFounded
        End Function

        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' split della Formula inserita tra gli operatori trovati, creando un DataTable
        ''' di sottoformule rese NULLABLE e un DataTable di ricerca con la formula finale
        ''' da verificare
        ''' </summary>
        ''' <param name="sFormula">testo della ricerca</param>
        Protected Overridable Function proParseSearchFormula(sFormula As String) As Boolean
            ' Reset first, so a failed parse never leaves the previous text's parser in place.
            dsFormulaParser = Nothing

            Try
                Dim arrSplit() As String = {" ", ","}
                ' Terms are separated by spaces and commas, so a term can contain neither; "1,5"
                ' becomes the two terms 1 and 5.
                Dim arrTokens() As String = sFormula.Split(arrSplit, StringSplitOptions.RemoveEmptyEntries)

                If arrTokens IsNot Nothing AndAlso arrTokens.Length > 0 Then
                    Dim intToken As Integer = 0
                    Dim blnFirst As Boolean = True
                    Dim sbFormulaDataColumn As StringBuilder = New StringBuilder(1024)

                    '-- crea la tabella dei token e la tabella del parser
                    Dim tabParse As DataTable = New DataTable(TOKENS_TABLE)
                    Dim tabParser As DataTable = New DataTable(PARSER_TABLE)

                    '-- aggiunge la colonna del token
                    Dim col As DataColumn = tabParse.Columns.Add(TOKENS_TABLE, GetType(String))
                    '-- aggiunge la colonna che specifica il Field da cercare
                    Dim colSC As DataColumn = tabParse.Columns.Add(SEARCH_COLUMNS, GetType(DataColumn))
                    col.AllowDBNull = False

                    '-- aggiunge le colonne dei criteri di ricerca
                    Dim colField As DataColumn = tabParser.Columns.Add(FIELD_COLUMN, GetType(String))
                    colField.AllowDBNull = False
                    colField.Unique = True

                    '-- esamina tutti gli elementi trovati e li assegna o meno come criterio di ricerca
                    For Each sToken As String In arrTokens
                        ' The match is exact and case-sensitive, so lowercase "and" or "or" are
                        ' search terms. "((" and "))" are operators and are copied into the
                        ' expression as parentheses, while a single "(" is a term.
                        Dim item As Boolean = Operators.Contains(sToken)

                        If Not (item) Then
                            '-- aggiunge almeno la riga vuota della query di ricerca
                            Dim sFindItemCol As String = TOKENS_TABLE & intToken.ToString("000")
                            Dim rowFindItem As DataRow = tabParse.NewRow()

                            '-- aggiunge la colonna booleana del risultato del token
                            Dim colNew As DataColumn = tabParser.Columns.Add(sFindItemCol, GetType(Boolean))
                            colNew.AllowDBNull = True
                            ' Token columns start as False, so a token that a SearchIn method
                            ' leaves unset counts as no match.
                            colNew.DefaultValue = False

                            '-- imposta le colonne di ricerca
                            rowFindItem(col) = sToken
                            ' The tokens row keeps a reference to its Boolean column in the parser
                            ' table, so SearchIn methods set it by column without rebuilding the
                            ' name.
                            rowFindItem(colSC) = colNew

                            tabParse.Rows.Add(rowFindItem)

                            '-- compone la formula
                            If Not blnFirst Then
                                sbFormulaDataColumn.Append(" AND ")
                            End If

                            sbFormulaDataColumn.Append(sFindItemCol)

                            intToken += 1
                        Else
                            '-- aggiunge l'operatore alla formula
                            sbFormulaDataColumn.AppendFormat(" {0} ", sToken)
                        End If

                        ' An operator sets blnFirst, so an implicit AND is inserted only between
                        ' two consecutive terms. Example: "a b OR NOT c" gives Tokens000 AND
                        ' Tokens001 OR NOT Tokens002, spacing aside. A sequence the expression
                        ' parser rejects, such as "a AND" with nothing after it, makes setting
                        ' Expression throw, and the SearchedText setter then falls back to
                        ' proParseSafeSearchFormula.
                        blnFirst = item
                    Next

                    '-- aggiunge la colonna che contiene la formula della query
                    tabParser.Columns.Add(FORMULA_COLUMN, GetType(Boolean)).Expression = sbFormulaDataColumn.ToString()

                    '-- imposta il primary key per la ricerca
                    tabParser.PrimaryKey = New DataColumn() {colField}

                    '-- aggiunge le nuove tables al dataset unico di parsing (CRITERI DI RICERCA)
                    dsFormulaParser = New DataSet()
                    ' The parser DataSet is assigned only after both tables are complete, so the
                    ' method returns True only for a usable parser.
                    dsFormulaParser.Tables.AddRange(New DataTable() {tabParse, tabParser})
                End If

            Catch ex As Exception
                dsFormulaParser = Nothing

                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try

            Return dsFormulaParser IsNot Nothing
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' creazione delle tabelle di parsing usando gli operatori come separatori,
        ''' con tutti i token in AND
        ''' </summary>
        ''' <param name="sFormula">testo della ricerca</param>
        Protected Overridable Function proParseSafeSearchFormula(sFormula As String) As Boolean
            dsFormulaParser = Nothing

            Try
                Dim arrSplit() As String = Operators.ToArray()
                ' Operators act only as separators here and every remaining piece is ANDed, so OR
                ' and NOT lose their meaning: "a OR b" needs both a and b.
                Dim arrTokens() As String = sFormula.Split(arrSplit, StringSplitOptions.RemoveEmptyEntries)

                If arrTokens IsNot Nothing AndAlso arrTokens.Length > 0 Then
                    Dim intToken As Integer = 0
                    Dim sbFormulaDataColumn As StringBuilder = Nothing

                    '-- crea la tabella dei token e la tabella del parser
                    Dim tabParse As DataTable = New DataTable(TOKENS_TABLE)
                    Dim tabParser As DataTable = New DataTable(PARSER_TABLE)

                    '-- aggiunge la colonna del token
                    Dim col As DataColumn = tabParse.Columns.Add(TOKENS_TABLE, GetType(String))
                    '-- aggiunge la colonna che specifica il Field da cercare
                    Dim colSC As DataColumn = tabParse.Columns.Add(SEARCH_COLUMNS, GetType(DataColumn))
                    col.AllowDBNull = False

                    '-- aggiunge le colonne dei criteri di ricerca
                    Dim colField As DataColumn = tabParser.Columns.Add(FIELD_COLUMN, GetType(String))
                    colField.AllowDBNull = False
                    colField.Unique = True

                    '-- esamina tutti gli elementi trovati e li assegna come criterio di ricerca
                    For Each sToken As String In arrTokens
                        '-- aggiunge almeno la riga vuota della query di ricerca
                        Dim sFindItemCol As String = TOKENS_TABLE & intToken.ToString("000")
                        Dim rowFindItem As DataRow = tabParse.NewRow()

                        '-- aggiunge la colonna booleana del risultato del token
                        Dim colNew As DataColumn = tabParser.Columns.Add(sFindItemCol, GetType(Boolean))
                        colNew.AllowDBNull = True
                        colNew.DefaultValue = False

                        '-- imposta le colonne di ricerca
                        rowFindItem(col) = sToken
                        rowFindItem(colSC) = colNew

                        tabParse.Rows.Add(rowFindItem)

                        '-- compone la formula
                        If sbFormulaDataColumn Is Nothing Then
                            sbFormulaDataColumn = New StringBuilder(sFindItemCol)
                        Else
                            sbFormulaDataColumn.AppendFormat(" AND {0}", sFindItemCol)
                        End If

                        '-- incrementa il numero di token cui associare un campo
                        intToken += 1
                    Next

                    '-- aggiunge la colonna che contiene la formula della query
                    If sbFormulaDataColumn IsNot Nothing Then
                        ' Expression is set only after every token column exists, since an
                        ' expression naming a missing column throws.
                        tabParser.Columns.Add(FORMULA_COLUMN, GetType(Boolean)).Expression = sbFormulaDataColumn.ToString()

                        '-- imposta il primary key per la ricerca
                        tabParser.PrimaryKey = New DataColumn() {colField}

                        '-- aggiunge le nuove tables al dataset unico di parsing (CRITERI DI RICERCA)
                        dsFormulaParser = New DataSet()
                        dsFormulaParser.Tables.AddRange(New DataTable() {tabParse, tabParser})
                    End If
                End If

            Catch ex As Exception
                dsFormulaParser = Nothing

                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try

            Return dsFormulaParser IsNot Nothing
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' estrae i DataPageRetriever sulle varie tabelle richieste
        ''' </summary>
        Protected Overridable Function proGetDataRetrieverArray() As IList(Of IDataPageRetrieverParameter)
            Dim listRetriever As IList(Of IDataPageRetrieverParameter) = Nothing

            Try
                Dim sbTables As StringBuilder = Nothing
                Dim arrowsTables As DataRow()

                '-- costruisce la condizione sulle tabelle da cercare
                If CriteriaTables.Count > 0 Then
                    '-- costruisce la condizione di ricerca
                    For Each sTable As String In CriteriaTables
                        If sbTables Is Nothing Then
                            ' Each selected table adds an OR term on Tabella.
                            sbTables = New StringBuilder(String.Format(" Tabella = '{0}' ", sTable))
                        Else
                            sbTables.AppendFormat(" OR Tabella = '{0}' ", sTable)
                        End If
                    Next
                Else
                    ' Without a selection, every row is searched except those whose TabellaDS is
                    ' exactly "(legacy)", since LIKE without wildcards compares the whole value.
                    sbTables = New StringBuilder(" TabellaDS NOT LIKE '(legacy)' ")
                End If

                '-- recupera dalla tabella di criteri di ricerca
                arrowsTables = SearchTables.Select(If(sbTables Is Nothing, String.Empty, sbTables.ToString()), " Ordine ASC ")

                '-- se ci sono records nella tabella di ricerca
                If arrowsTables IsNot Nothing AndAlso arrowsTables.Length > 0 Then
                    '-- scorre tutte le tabelle di criteri di ricerca
                    listRetriever = New List(Of IDataPageRetrieverParameter)(arrowsTables.Length)

                    ' Rows arrive ordered by Ordine, which sets the order tables are searched in.
                    ' Each row gets its own retriever, configured here and used later by Search.
                    ' The override of proGetNewDataRetriever must therefore return a separate
                    ' object per call, or the last table's settings would apply to all.
                    For Each rowTable As DataRow In arrowsTables
                        Dim sTableName As String = rowTable("Tabella").ToString()
                        Dim sChiave As String = rowTable("Chiave").ToString()
                        ' A null ChiaveParent becomes an empty string, which proGetFieldList and
                        ' the parent-key append both treat as no parent.
                        Dim sChiaveParent As String = If(rowTable.IsNull("ChiaveParent"), String.Empty, rowTable("ChiaveParent").ToString())

                        '-- acquisisce il DataPageRetriever specifico del type
                        Dim dprp As IDataPageRetrieverParameter = proGetNewDataRetriever(sTableName)

                        '-- aggiunge solo le colonne necessarie poi al momento della ricerca
                        Dim sFieldList As String = proGetFieldList(sTableName, sChiave, sChiaveParent)

                        '-- condizione WHERE dei join delle tabelle
                        Dim sCondition As String = If(rowTable.IsNull("WhereADD"), String.Empty, rowTable("WhereADD").ToString())

                        If String.IsNullOrEmpty(sFieldList) Then
                            sFieldList = sChiave
                        Else
                            ' The key always comes first and the parent key last, whether or not
                            ' they are searchable, because proSearchInPage reads both from each
                            ' page row. Example: key ID, parent PID and search columns Name, ID,
                            ' Note give "ID, Name, Note, PID".
                            sFieldList = sChiave & ", " & sFieldList
                        End If

                        If Not (String.IsNullOrEmpty(sChiaveParent)) Then
                            sFieldList &= ", " & sChiaveParent
                        End If

                        '-- sono solo questi campi che effettuano il match
                        dprp.SelectFields = sFieldList

                        '-- imposta la colonna CI 
                        If rowTable.IsNull("CI") Then
                            ' Without a CI the key column is passed as DefaultOrderColumn.
                            dprp.DefaultOrderColumn = rowTable("Chiave").ToString()
                        Else
                            dprp.DefaultOrderColumn = rowTable("CI").ToString()
                        End If

                        If Not (String.IsNullOrEmpty(sCondition)) Then
                            '-- vi sarà l'intervento dell'utente per valori da filtrare
                            dprp.WhereADD = sCondition
                        End If

                        '-- appende la query all'array complessivo
                        listRetriever.Add(dprp)
                    Next
                End If

            Catch ex As Exception
                ' On failure the retrievers already configured are still returned, so the search
                ' covers only the tables before the failing one; a failure before the loop returns
                ' Nothing.
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try

            Return listRetriever
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue una query che ritorna tutte le colonne da considerare in una page, meno
        ''' quella di selezione
        ''' </summary>
        ''' <param name="sTable">tabella di cui cercare le colonne</param>
        Protected Overridable Function proGetFieldList(sTable As String) As String
            Return proGetFieldList(sTable, String.Empty, String.Empty)
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue una query che ritorna tutte le colonne da considerare in una page, meno
        ''' quella di selezione
        ''' </summary>
        ''' <param name="sTable">tabella di cui cercare le colonne</param>
        ''' <param name="sChiave">colonna della chiave</param>
        ''' <param name="sChiaveParent">colonna della chiave da escludere dalla ricerca</param>
        Protected Overridable Function proGetFieldList(sTable As String, sChiave As String, sChiaveParent As String) As String
            Dim sbField As StringBuilder = Nothing

            Try
                '-- recupera la colonne da cercare
                Dim sCriteria As String = String.Format(" Tabella = '{0}' ", sTable)
                Dim arrCriteria() As DataRow = SearchColumns.Select(sCriteria, " Ordine ASC ")

                For Each rowColumn As DataRow In arrCriteria
                    Dim sColumn As String = rowColumn("Colonna").ToString()

                    ' Key and parent key are dropped case-insensitively so the caller can add them
                    ' once without a duplicate column. With no search columns for the table the
                    ' list is empty and only the key is selected.
                    If Not (sColumn.ToUpperInvariant() = sChiave.ToUpperInvariant() Or sColumn.ToUpperInvariant() = sChiaveParent.ToUpperInvariant()) Then
                        If sbField Is Nothing Then
                            sbField = New StringBuilder(sColumn)
                        Else
                            sbField.AppendFormat(", {0}", sColumn)
                        End If
                    End If
                Next

            Catch ex As Exception
                sbField = Nothing

                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try

            If sbField IsNot Nothing Then
                Return sbField.ToString()
            End If

            Return String.Empty
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' esegue la ricerca in una pagina di dati e ritorna un boolean alla procedura
        ''' principale per valutare se continuare o annullare la ricerca 
        ''' </summary>
        ''' <param name="tabPage">pagina di cui eseguire la ricerca</param>
        Protected Overridable Function proSearchInPage(tabPage As DataTable, rowTableDetail As DataRow) As Boolean
            Dim blnContinue As Boolean = False

            Try
                Dim rowTablePage As DataRow
                Dim rowTableResults As DataRow

                '-- scorre le righe della pagina
                For Each rowTablePage In tabPage.Rows
                    ' This is incremented before the notification so progress counts from 1.
                    CurrentRowIndex += 1
                    rowTableResults = Nothing

                    '-- notifica la riga corrente
                    If Not OnChangingIndicate(String.Format("Ricerca riga {0}/{1} nella tabella ""{2}""", CurrentRowIndex, CurrentRowCount, CurrentTableNameDS)) Then
                        RunningState = enSearchEngineRunningState.Aborting
                    End If

                    If RunningState = enSearchEngineRunningState.Aborting Then
                        Exit For
                    End If

                    '-- azzera il parser per questa riga
                    dsFormulaParser.Tables(PARSER_TABLE).Clear()

                    ' The parser table was cleared just above because Field is unique: every page
                    ' row brings the same column names again, and adding a second row for a name
                    ' would throw. Each searched column gets its own parser row, so the Formula is
                    ' evaluated per field. "a AND b" matches only when both terms occur in the
                    ' same column, never when one term is in one column and the other in another.
                    For Each colPage As DataColumn In tabPage.Columns
                        CurrentColumnName = colPage.ColumnName

                        '-- trova il valore della colonna della tabella fonte
                        If Not rowTablePage.IsNull(colPage) Then
                            Dim oSearch As Object = rowTablePage(colPage)

                            '-- recupera lo schema di ricerca del DBField corrente
                            Dim rowSchema As DataRow = SearchColumns.Rows.Find(New Object() {CurrentTableName, CurrentColumnName})

                            ' Columns with no SearchColumns entry for this table, such as a key
                            ' that is only selected, are not searched.
                            If rowSchema IsNot Nothing Then
                                Dim sSearchMethod As String = rowSchema("Metodo").ToString()
                                '-- recupera la routine da eseguire per ogni tipo di colonna
                                Dim miSearchMethod As Reflection.MethodInfo = SearchMethod(sSearchMethod)

                                ' An empty or unknown Metodo yields no method, and the column is
                                ' skipped.
                                If miSearchMethod IsNot Nothing Then
                                    '-- e la esegue
                                    Dim rowSearch As DataRow = dsFormulaParser.Tables(PARSER_TABLE).NewRow()

                                    rowSearch(FIELD_COLUMN) = CurrentColumnName

                                    dsFormulaParser.Tables(PARSER_TABLE).Rows.Add(rowSearch)

                                    ' The method named in Metodo is called by reflection with
                                    ' (value, parser row). Every SearchIn method must therefore
                                    ' take exactly these two parameters and accept the column's
                                    ' runtime type. A mismatch throws here and ends in this
                                    ' method's Catch, which stops the rest of the current table. A
                                    ' SearchIn method is expected to set one Boolean per token in
                                    ' the row and return the Formula value.
                                    Dim blnFounded As Boolean = CBool(miSearchMethod.Invoke(Me, New Object() {oSearch, rowSearch}))

                                    If blnFounded Then
                                        '-- inserisce la FIELD chiave nel record corrente
                                        Dim sKey As String = rowTableDetail("Chiave").ToString()
                                        Dim sCi As String = If(rowTableDetail.IsNull("CI"), String.Empty, rowTableDetail("CI").ToString())

                                        '-- recupera la chiave del record della tabella principale
                                        Dim oKey As Object = rowTablePage(sKey)

                                        ' The row is reused for every matching column of this page
                                        ' row, so one record yields one result row with one DS
                                        ' paragraph per matching field.
                                        If rowTableResults Is Nothing Then
                                            rowTableResults = ResultsTable.Rows.Find(New Object() {oKey, CurrentTableName})
                                        End If

                                        If rowTableResults Is Nothing Then
                                            rowTableResults = ResultsTable.NewRow()

                                            rowTableResults("Chiave") = CObj(oKey)
                                            rowTableResults("Tabella") = CurrentTableName
                                            rowTableResults("TabellaDS") = CurrentTableNameDS
                                            ' CI is read from the page row, so it must be the key,
                                            ' the parent key or one of the table's SearchColumns,
                                            ' the only columns selected. Without a CI the text
                                            ' "<non disponibile>" is stored.
                                            rowTableResults("CI") = If(String.IsNullOrEmpty(sCi), "<non disponibile>", rowTablePage(sCi).ToString())

                                            If Not (rowTableDetail.IsNull("ChiaveParent")) Then
                                                rowTableResults("ChiaveParent") = rowTablePage(rowTableDetail("ChiaveParent").ToString())
                                            End If

                                            ResultsTable.Rows.Add(rowTableResults)
                                        End If

                                        '-- adesso appende alla colonna DS l'occorrenza trovata
                                        Dim sbDescription As StringBuilder = New StringBuilder(rowTableResults("DS").ToString())
                                        Dim sOriginal As String = oSearch.ToString()

                                        Dim intReplaces As Integer = 0

                                        ' For RTF fields LastRTFConversion holds the plain text
                                        ' produced by the RTF search just invoked for this same
                                        ' field, so it must be read before any other field is
                                        ' searched. Any Metodo containing "RTF", case-sensitively,
                                        ' takes this path.
                                        If sSearchMethod.Contains("RTF") Then
                                            sOriginal = LastRTFConversion
                                        ElseIf TypeOf (oSearch) Is DateTime Then
                                            Dim dtOriginal As DateTime = CType(oSearch, DateTime)

                                            ' The date is shown in the format SearchInDate matched
                                            ' against. Here the whole SearchedText decides, so the
                                            ' short form is shown only when the entire text is
                                            ' numeric.
                                            sOriginal = If(IsNumeric(SearchedText), dtOriginal.ToString("d"), dtOriginal.ToString("D"))
                                        End If

                                        '-- imposta la presenza in DS
                                        sbDescription.AppendFormat(DescriptionMask, rowSchema("ColonnaDS").ToString(), proFormatOriginal(sOriginal, rowSearch, intReplaces))
                                        sbDescription.AppendLine()

                                        rowTableResults("DS") = sbDescription.ToString()

                                        ' Occorrenze is DBNull in a new result row and is read as
                                        ' 0.
                                        Dim intOccorrenze As Integer = CInt(If(rowTableResults.IsNull("Occorrenze"), 0, rowTableResults("Occorrenze")))

                                        ' A match whose shown text has no highlighted occurrence
                                        ' still counts as one.
                                        rowTableResults("Occorrenze") = intOccorrenze + If(intReplaces = 0, 1, intReplaces)

                                        '-- aggiorna lo stato delle sostituzioni per questa ricerca
                                        If CInt(rowTableResults("Occorrenze")) > ReplacesMax Then
                                            ReplacesMax = CInt(rowTableResults("Occorrenze"))
                                        End If
                                        ReplacesTot += If(intReplaces = 0, 1, intReplaces)
                                    End If
                                End If
                            End If
                        End If
                    Next

                    '-- copia il risultato nella tabella della sua tabella e notifica l'aggiunta
                    If rowTableResults IsNot Nothing Then
                        ' Both the copy and an AppendingResult handler can stop the search; the
                        ' handler is not called when the copy has already asked to stop. This runs
                        ' after all columns of the row, so DS and Occorrenze are final for this
                        ' row when handlers see them.
                        If Not proSearchInPageAddResultCopy(rowTableResults) Then
                            RunningState = enSearchEngineRunningState.Aborting
                        ElseIf Not OnAppendingResult(rowTableResults) Then
                            RunningState = enSearchEngineRunningState.Aborting
                        End If

                        rowTableResults = Nothing
                    End If

                    If RunningState = enSearchEngineRunningState.Aborting Then
                        Exit For
                    End If
                Next

                ' Returns False after an abort, which makes Search leave the page loop.
                blnContinue = (RunningState = enSearchEngineRunningState.Running)

            Catch ex As Exception
                blnContinue = False

                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try

            Return blnContinue
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' copia l'ultima occorrenza trovata nella tabella a primo piano, se non è stata
        ''' ancora aggiunta; altrimenti aggiorna l'Occorrenza
        ''' </summary>
        ''' <param name="rowResult">risultato da copiare</param>
        Protected Overridable Function proSearchInPageAddResultCopy(ByRef rowResult As DataRow) As Boolean
            Dim blnContinue As Boolean = True

            Try
                ' The per-table result table is named ResultsTable followed by the source table
                ' name, e.g. "ResultsTable" & "X" gives "ResultsTableX". It has the same columns
                ' and key as ResultsTable and is created on first use.
                Dim tabellaPrincipale As DataTable = ResultsTable(rowResult("Tabella"))
                Dim oKey As Object = CObj(rowResult("Chiave"))
                Dim rowTableMain As DataRow = tabellaPrincipale.Rows.Find(New Object() {oKey, rowResult("Tabella")})

                If rowTableMain Is Nothing Then
                    rowTableMain = tabellaPrincipale.NewRow()

                    rowTableMain("Chiave") = oKey
                    rowTableMain("Tabella") = rowResult("Tabella")
                    rowTableMain("TabellaDS") = rowResult("TabellaDS")
                    rowTableMain("CI") = rowResult("CI")
                    rowTableMain("DS") = rowResult("DS")

                    If Not (rowResult.IsNull("ChiaveParent")) Then
                        rowTableMain("ChiaveParent") = rowResult("ChiaveParent")
                    End If
                    If Not (rowResult.IsNull("Occorrenze")) Then
                        rowTableMain("Occorrenze") = rowResult("Occorrenze")
                    End If

                    tabellaPrincipale.Rows.Add(rowTableMain)
                Else
                    ' On a repeat the running DS and Occorrenze from ResultsTable replace the
                    ' copy, since they already include the earlier matches.
                    rowTableMain("DS") = rowResult("DS")

                    If Not (rowResult.IsNull("Occorrenze")) Then
                        rowTableMain("Occorrenze") = rowResult("Occorrenze")
                    End If
                End If

                '-- add also the results count (detail of results)
                Dim tabellaCount As DataTable = ResultsCount
                ' ResultsCount has one row per source table. Its Occorrenze counts the result
                ' records copied for that table, one per page row with a match, while term
                ' occurrences per record live in the Occorrenze of the result tables.
                ' AppendingResultCount fires only when a table's row is first created, not on
                ' later increments.
                Dim rowResultsCount As DataRow = tabellaCount.Rows.Find(CObj(rowResult("Tabella")))

                If rowResultsCount Is Nothing Then
                    rowResultsCount = tabellaCount.NewRow()

                    rowResultsCount("Tabella") = rowResult("Tabella")
                    rowResultsCount("TabellaDS") = rowResult("TabellaDS")
                    ' A table's first copied record starts its count at 1.
                    rowResultsCount("Occorrenze") = 1

                    tabellaCount.Rows.Add(rowResultsCount)

                    If Not OnAppendingResultCount(rowResultsCount) Then
                        blnContinue = False
                    End If
                Else
                    '-- infine incrementa Occorrenze globale
                    If Not (rowResultsCount.IsNull("Occorrenze")) Then
                        rowResultsCount("Occorrenze") += 1
                    Else
                        rowResultsCount("Occorrenze") = 1
                    End If
                End If

            Catch ex As Exception
                ' Failures are only logged, and the search goes on because blnContinue stays True.
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try

            Return blnContinue
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' sostituisce l'input nel formato giusto con le eventuali ripetizioni e ritorna
        ''' la nuova stringa
        ''' </summary>
        ''' <param name="sOriginal">valore originale</param>
        ''' <param name="rowParser">indica su quali token si è fatto match</param>
        ''' <returns>la versione formattata di sOriginal</returns>
        Protected Overridable Function proFormatOriginal( _
            ByVal sOriginal As String, _
            ByRef rowParser As DataRow, _
            ByRef iTotReplaces As Integer) As String

            '-- la stringa viene costruita case insensitive
            Dim sRet As String = sOriginal.ToLowerInvariant()

            Try
                Dim tabellaToken As DataTable = dsFormulaParser.Tables(TOKENS_TABLE)

                ' Fields up to 255 characters are shown whole, and longer ones are cut to excerpts
                ' around the matched terms. The text was lowercased to match the lowercased
                ' tokens, so the value shown in DS is lowercase too.
                If sRet.Length <= 255 Then
                    '-- campo inferiore a 255 caratteri, restituisce l'intero campo 
                    sRet = proFormatOriginalFullSize(sRet, rowParser, tabellaToken, iTotReplaces)
                ElseIf sOriginal.Length >= 0 Then
                    Dim sbSub As StringBuilder = Nothing

                    For Each rowToken As DataRow In tabellaToken.Rows
                        '-- recupera il valore da cercare
                        Dim sToken As String = rowToken(TOKENS_TABLE).ToString().ToLowerInvariant()

                        '-- recupera lo schema di ricerca da mettere in evidenza se il campo è TRUE
                        Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                        If colSearch IsNot Nothing AndAlso rowParser(colSearch) = True Then
                            Dim intIndexOf As Integer = sRet.IndexOf(sToken)
                            Dim sLen As String = sToken.Length

                            If intIndexOf >= 0 Then
                                '-- esistono DBField con stringhe da mettere in evidenza
                                Dim intStart As Integer = If(intIndexOf < 127, 0, intIndexOf - 127)
                                Dim intLen As Integer = sLen + 255
                                Dim sRep As String = If(intStart + intLen >= sRet.Length, sRet.Substring(intStart), sRet.Substring(intStart, intLen))

                                If intStart <> 0 Then
                                    sRep = String.Format("[...] {0} [...]", sRep)
                                End If

                                '-- è maggiore di 256
                                If sbSub Is Nothing Then
                                    sbSub = New StringBuilder(sRep)
                                Else
                                    sbSub.AppendFormat(" <br> {0}", sRep)
                                End If
                            End If
                        End If
                    Next

                    ' If no matched token occurs in the text, the long lowercased text is returned
                    ' whole.
                    If sbSub IsNot Nothing Then
                        sRet = proFormatOriginalFullSize(sbSub.ToString(), rowParser, tabellaToken, iTotReplaces)
                    End If
                End If

            Catch ex As Exception
                ' On any failure the original is shown cut to 255 characters, neither lowercased
                ' nor highlighted.
                sRet = If(sOriginal.Length >= 255, sOriginal.Substring(0, 255), sOriginal)
            End Try

            Return sRet
        End Function
        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' evidenzia i token trovati nell'intero valore e conta le sostituzioni
        ''' </summary>
        ''' <param name="sOriginal">valore originale</param>
        ''' <param name="rowParser">indica su quali token si è fatto match</param>
        ''' <param name="tableTokens">tabella dei token</param>
        ''' <param name="iTotReplaces">indica in caso di replace il numero d sostituzioni</param>
        ''' <returns>la versione formattata di sOriginal</returns>
        Protected Overridable Function proFormatOriginalFullSize( _
            ByVal sOriginal As String, _
            ByRef rowParser As DataRow, _
            ByRef tableTokens As DataTable, _
            ByRef iTotReplaces As Integer) As String

            Dim sRet As String = sOriginal

            For Each rowToken As DataRow In tableTokens.Rows
                '-- recupera il valore da cercare
                Dim sToken As String = rowToken(TOKENS_TABLE).ToString().ToLowerInvariant()

                '-- recupera lo schema di ricerca da mettere in evidenza se il campo è TRUE
                Dim colSearch As DataColumn = CType(rowToken(SEARCH_COLUMNS), DataColumn)

                ' Only tokens whose column is True in this field's parser row are highlighted,
                ' every occurrence and not only the first. The ordinal Replace works because both
                ' text and token are lowercase.
                If colSearch IsNot Nothing AndAlso rowParser(colSearch) = True Then
                    Dim iLenGap As Integer = sRet.Length
                    Dim sReplaceToken As String = String.Format(ResultFormatMask, sToken)

                    '-- sostituisci sToken con il formato sReplaceToken
                    sRet = sRet.Replace(sToken, sReplaceToken)

                    ' Each Replace wraps the token in the mask, so the text grows, once per
                    ' occurrence, by the mask's length without the token. With "<u>{0}</u>" that
                    ' is 7 characters: two occurrences add 14, and 14 / 7 = 2 replacements are
                    ' added to iTotReplaces. A mask with no extra characters adds nothing and
                    ' counts nothing.
                    Dim sOffendingTkn As Integer = sRet.Length - iLenGap

                    If sOffendingTkn > 0 Then
                        '-- esiste in questa entry un token che possa essere stato allungato
                        Dim iRepTkn As Integer = CInt(Math.Ceiling(CDbl(sOffendingTkn) / CDbl(String.Format(ResultFormatMask, String.Empty).Length)))

                        iTotReplaces += iRepTkn
                    End If
                End If
            Next

            Return sRet
        End Function

        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' ritorna il metodo che esegue la ricerca specifica per un campo
        ''' </summary>
        ''' <param name="sMethodName">nome della routine da cercare nell'oggetto</param>
        Protected Overridable ReadOnly Property SearchMethod(sMethodName As String) As Reflection.MethodInfo
            Get
                Dim mi As Reflection.MethodInfo = Nothing

                If dicMyMets Is Nothing Then
                    dicMyMets = New Dictionary(Of String, Reflection.MethodInfo)

                    ' The cache is built once per instance from the public methods of the runtime
                    ' type, so a subclass adds a search kind by declaring a public SearchIn method
                    ' and naming it in Metodo. Names are matched case-sensitively. Overloads share
                    ' one key, and only the first one GetMethods returns is kept; that order is
                    ' not defined.
                    For Each objMet As Reflection.MethodInfo In Me.GetType().GetMethods()
                        If objMet.Name.StartsWith("SearchIn") Then
                            If Not (dicMyMets.ContainsKey(objMet.Name)) Then
                                dicMyMets.Add(objMet.Name, objMet)
                            End If
                        End If
                    Next
                End If

                If Not (dicMyMets.TryGetValue(sMethodName, mi)) Then
                    Return Nothing
                End If

                Return mi
            End Get
        End Property

        '-------------------------------------------------------------------------------
        ''' <summary>
        ''' tabelle di ricerca
        ''' </summary>
        Protected Overridable ReadOnly Property SearchTables() As DataTable
            Get
                If tableSearchTables Is Nothing Then
                    '-- verifica che la tabella sia già stata generata (da file risorse e già caricata nel dataset)
                    If BaseApp.Current.LocaleDataSet.Tables.Contains(SEARCH_TABLES) Then
                        ' A table already in LocaleDataSet, usually loaded from resources, is
                        ' reused.
                        tableSearchTables = BaseApp.Current.LocaleDataSet.Tables(SEARCH_TABLES)
                    End If
                End If

                ' Otherwise an empty table with this layout is created and registered, so all
                ' engines of the application share it; while it stays empty nothing is found.
                If tableSearchTables Is Nothing Then
                    '-- carica la definizione del type
                    tableSearchTables = New DataTable(SEARCH_TABLES)

                    '-- ordine di ricerca
                    tableSearchTables.Columns.Add("Ordine", GetType(Int32))

                    '-- definizione delle colonne, con il nome della tabella nella prima colonna
                    '-- come chiave
                    Dim colTable As DataColumn = tableSearchTables.Columns.Add("Tabella", GetType(String))

                    '-- TabellaDS visualizzata in fase di riempimento della Query di Ricerca   
                    tableSearchTables.Columns.Add("TabellaDS", GetType(String))

                    '-- FieldChiave
                    tableSearchTables.Columns.Add("Chiave", GetType(String))

                    '-- FieldChiave di visualizzazione
                    tableSearchTables.Columns.Add("CI", GetType(String))

                    '-- condizione WHERE aggiuntiva per la tabella
                    tableSearchTables.Columns.Add("WhereADD", GetType(String))

                    '-- FieldChiave Parent
                    tableSearchTables.Columns.Add("ChiaveParent", GetType(String))

                    '-- FieldChiave Parent di visualizzazione
                    tableSearchTables.Columns.Add("CIParent", GetType(String))

                    '-- colonne non null
                    colTable.AllowDBNull = False

                    '-- chiave di ricerca
                    tableSearchTables.PrimaryKey = New DataColumn() {colTable}

                    BaseApp.Current.LocaleDataSet.Tables.Add(tableSearchTables)
                End If

                Return tableSearchTables
            End Get
        End Property
        Protected Overridable ReadOnly Property SearchColumns() As DataTable
            Get
                If tableSearchColumns Is Nothing Then
                    '-- verifica che la tabella sia già stata generata (da file risorse e già caricata nel dataset)
                    If BaseApp.Current.LocaleDataSet.Tables.Contains(SEARCH_COLUMNS) Then
                        tableSearchColumns = BaseApp.Current.LocaleDataSet.Tables(SEARCH_COLUMNS)
                    End If
                End If

                If tableSearchColumns Is Nothing Then
                    '-- carica la definizione del type
                    tableSearchColumns = New DataTable(SEARCH_COLUMNS)

                    '-- ordine di ricerca
                    tableSearchColumns.Columns.Add("Ordine", GetType(Int32))

                    '-- definizione delle colonne, con il nome della tabella nella prima colonna
                    '-- come chiave
                    Dim colTable As DataColumn = tableSearchColumns.Columns.Add("Tabella", GetType(String))
                    '-- il nome delle colonne come chiave
                    Dim colField As DataColumn = tableSearchColumns.Columns.Add("Colonna", GetType(String))

                    '-- il nome delle colonne come chiave da visualizzare
                    tableSearchColumns.Columns.Add("ColonnaDS", GetType(String))

                    '-- il tipo di dato
                    tableSearchColumns.Columns.Add("Tipo", GetType(Type))

                    '-- il metodo di ricerca
                    tableSearchColumns.Columns.Add("Metodo", GetType(String))

                    '-- colonne diverse da Tipo e Metodo non nulle
                    For Each colNoNUll As DataColumn In tableSearchColumns.Columns
                        ' Tipo and Metodo may be null, and a null Metodo leaves the column
                        ' unsearched.
                        If colNoNUll.ColumnName <> "Tipo" And colNoNUll.ColumnName <> "Metodo" Then
                            colNoNUll.AllowDBNull = False
                        End If
                    Next

                    '-- chiave di ricerca
                    tableSearchColumns.PrimaryKey = New DataColumn() {colTable, colField}

                    BaseApp.Current.LocaleDataSet.Tables.Add(tableSearchColumns)
                End If

                Return tableSearchColumns
            End Get
        End Property
        Protected Overridable Property LastRTFConversion() As String
            Get
                Return sLastRTFConversion
            End Get
            Set(value As String)
                sLastRTFConversion = value
            End Set
        End Property

#End Region

#End Region

    End Class

End Namespace
