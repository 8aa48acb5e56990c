' Base page for paged management lists. Init reads the "page" and "filter" URL parameters, runs
' the count query and, only if it finds rows, runs the paged items query on the application's
' current connection; the results go into Count and LoadedItems. Subclasses supply the query text,
' TableName and the table rendering, and can use the shared helpers for the pagination bar, column
' captions and styles, machinery names and opening a row's form. Init must run before the
' pagination bar is built, because TotPages comes from Count.
Imports System.Data.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Macchine.Core.WinManager

Namespace Home.Manager

    Public Class pageManEmpty
        Inherits pageHomeEmpty

        ''' <summary>
        ''' Page size used both for the row window in QueryItems and for the page total in TotPages.
        ''' </summary>
        Public Const RESULTS_PER_PAGE = 21
        ''' <summary>
        ''' {0} is placed inside OVER( ) and should hold the ordering clause, {1} is the text before
        ''' WHERE, and {2} is the condition. {3} and {4} bound RowNum as inclusive start and
        ''' exclusive end, so a window covers RESULTS_PER_PAGE rows.
        ''' </summary>
        Public Const OFFSET_MASK_SQLSERVER = " SELECT * FROM ( SELECT ROW_NUMBER() OVER ( {0} ) AS RowNum, {1} WHERE {2} ) AS RowConstrainedResult WHERE RowNum >= {3} AND RowNum < {4} ORDER BY RowNum "


        ''' <summary>
        ''' Number of rows reported by the count query. It is reset to 0 before each count run.
        ''' </summary>
        Private iCount As Integer = 0
        Private tableLoadedItems As DataTable = Nothing
        ''' <summary>
        ''' Starts at 1, so the first window and the active link in the pagination bar point to page
        ''' 1 until Init reads the parameter.
        ''' </summary>
        Private iCurrentPage As Integer = 1
        Private sCurrentFilter As String

        ''' <summary>
        ''' Empty by default. proExecuteQueryCount then skips the database, Count stays 0 and Init
        ''' never loads items.
        ''' </summary>
        Public Overridable ReadOnly Property QueryCount As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Overridable ReadOnly Property QueryItems As String
            Get
                ' Fills only the page bounds and writes "{0}", "{1}", "{2}" back as literal
                ' placeholders, so an override can format them in a second pass. For page 2: start
                ' = 1*21+1 = 22 and end = 2*21+1 = 43, which gives rows 22 to 42.
                Return String.Format(OFFSET_MASK_SQLSERVER, "{0}", "{1}", "{2}", (CurrentPage - 1) * RESULTS_PER_PAGE + 1, CurrentPage * RESULTS_PER_PAGE + 1)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return iCount
            End Get
            Protected Set(value As Integer)
                iCount = value
            End Set
        End Property

        Public Overridable Property LoadedItems As DataTable
            Get
                Return tableLoadedItems
            End Get
            Protected Set(value As DataTable)
                tableLoadedItems = value
            End Set
        End Property

        Public Overridable ReadOnly Property TableName As String
            Get
                Return "EmptyTable"
            End Get
        End Property

        Public Overridable Property CurrentPage As Integer
            Get
                Return iCurrentPage
            End Get
            Protected Set(value As Integer)
                iCurrentPage = value
            End Set
        End Property

        Public Overridable Property CurrentFilter As String
            Get
                Return sCurrentFilter
            End Get
            Set(value As String)
                sCurrentFilter = value
            End Set
        End Property

        ''' <summary>
        ''' VB "/" divides as floating point, so any partial page rounds up. With Count 43: 43/21 ≈
        ''' 2.05, which rounds up to 3 pages. With Count 0 it gives 0.
        ''' </summary>
        Public Overridable ReadOnly Property TotPages As Integer
            Get
                TotPages = Math.Ceiling(Count / RESULTS_PER_PAGE)
            End Get
        End Property

        ''' <summary>
        ''' Writes a Bootstrap-style jumbotron with a level-1 heading and a paragraph. Both texts go
        ''' through BaseApp.GetString, so the arguments are resource keys, not final text.
        ''' </summary>
        Public Sub GeneratePageNoResultsJumbotron(ByRef cParentTag As INavajoTag, sHeader As String, sContent As String)
            Using cArea As New tagDiv(cParentTag, "jumbotron")
                Using cHeader As New tagH(1, cArea)
                    cHeader.Tags.Append(BaseApp.GetString(sHeader))
                End Using
                Using cContent As New tagP(cArea)
                    cContent.Tags.Append(BaseApp.GetString(sContent))
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Each overload forwards to the four-argument version. A missing URL becomes empty, and a
        ''' missing page becomes CurrentPage.
        ''' </summary>
        Public Sub GenerateManPageCounter(ByRef cParentTag As INavajoTag)
            GenerateManPageCounter(cParentTag, String.Empty, CurrentPage)
        End Sub

        Public Overridable Sub GenerateManPageCounter(ByRef cParentTag As INavajoTag, iPage As Integer)
            GenerateManPageCounter(cParentTag, String.Empty, iPage)
        End Sub

        Public Sub GenerateManPageCounter(ByRef cParentTag As INavajoTag, sURL As String)
            GenerateManPageCounter(cParentTag, sURL, CurrentPage)
        End Sub

        ''' <summary>
        ''' Builds one link per page from 1 to TotPages. Only the item equal to iPage gets the
        ''' "active" class.
        ''' </summary>
        Public Overridable Sub GenerateManPageCounter(ByRef cParentTag As INavajoTag, sURL As String, iPage As Integer)

            Dim sInternalURL As String = sURL

            ' When no URL is passed, the path of the current request is used. Query and fragment
            ' are dropped, because each link adds its own parameters.
            If String.IsNullOrEmpty(sInternalURL) Then
                Dim cCurrentURL As Uri = CurrentURL
                If (cCurrentURL IsNot Nothing) Then
                    sInternalURL = cCurrentURL.LocalPath
                End If
            End If

            ' No bar is written when there are no rows or no URL can be found. So it is empty if
            ' called before Init has set Count.
            If (Me.Count = 0) OrElse (TotPages = 0) OrElse String.IsNullOrEmpty(sInternalURL) Then Return

            Using cList As New tagUl(cParentTag, "pagination")
                For iPageNumber As Integer = 1 To TotPages
                    Dim sCSSClass As String = If(iPageNumber = iPage, "page-item active", "page-item")
                    Using cItem As New tagLi(cList, sCSSClass)

                        'recupero laURL di base
                        Dim sURLPValues As New Jallavik.Framework.UI.Navajo.Uri.clDictionaryResolver
                        ' The current filter is carried into every page link, so moving between
                        ' pages keeps the same filtered result set.
                        If Not String.IsNullOrEmpty(CurrentFilter) Then
                            sURLPValues.Add("page", iPageNumber.ToString)
                            sURLPValues.Add("filter", CurrentFilter)
                        Else
                            sURLPValues.Add("page", iPageNumber.ToString)
                        End If
                        Dim uriAbsolutePathPageButton As Uri = Me.Parent.CreateDomainURL(sInternalURL, sURLPValues)
                        Using cButton As New tagA(uriAbsolutePathPageButton, cItem)
                            cButton.Tags.Append(iPageNumber.ToString)
                        End Using
                    End Using
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Empty here. Subclasses render LoadedItems into cParentTag.
        ''' </summary>
        Public Overridable Sub GenerateTableList(ByRef cParentTag As INavajoTag)

        End Sub

        ''' <summary>
        ''' Default property, so Me("DS") reads a caption. The dictionary is built on first access
        ''' with localized texts. Unknown column names give an empty string, not an exception.
        ''' </summary>
        Default Protected Overridable ReadOnly Property ColumnDescription(sColumnName As String) As String
            Get
                Dim sColumnDescription As String = String.Empty
                If (dicColumnDescription Is Nothing) Then
                    dicColumnDescription = New Dictionary(Of String, String) From {
                        {"dtCreazione", BaseApp.GetString("Creazione")},
                        {"dtModifica", BaseApp.GetString("Modifica")},
                        {"DS", BaseApp.GetString("Descrizione")}
                    }
                End If
                If Not dicColumnDescription.TryGetValue(sColumnName, sColumnDescription) Then
                    sColumnDescription = String.Empty
                End If
                Return sColumnDescription
            End Get
        End Property

        ''' <summary>
        ''' Inline CSS width for known columns, built lazily like the captions. Unknown columns get
        ''' an empty style.
        ''' </summary>
        Protected Overridable ReadOnly Property ColumnStyle(sColumnName As String) As String
            Get
                Dim sColumnStyle As String = String.Empty
                If (dicColumnStyle Is Nothing) Then
                    dicColumnStyle = New Dictionary(Of String, String) From {
                        {"dtCreazione", "width: 10%"},
                        {"dtModifica", "width: 10%"},
                        {"DS", "width: 30%"}
                    }
                End If
                If Not dicColumnStyle.TryGetValue(sColumnName, sColumnStyle) Then
                    sColumnStyle = String.Empty
                End If
                Return sColumnStyle
            End Get
        End Property

        Dim dicColumnDescription As Dictionary(Of String, String) = Nothing
        Dim dicColumnStyle As Dictionary(Of String, String) = Nothing

        ''' <summary>
        ''' Count is zeroed first, so any early exit leaves it at 0. The scalar is kept only when it
        ''' is non-null and numeric. The result is True only for a non-zero count.
        ''' </summary>
        Protected Overridable Function proExecuteQueryCount() As Boolean
            Dim sQueryCount As String = Me.QueryCount
            Dim sConnectionKey As String = BaseApp.Current.ConnectionKey
            Me.Count = 0
            If Not String.IsNullOrEmpty(sQueryCount) Then
                ' The connection is looked up by the application's current connection key. An
                ' empty connection string skips the query silently.
                Dim sDBconnection As String = BaseApp.Current.ConnectionMan(sConnectionKey).MyConnection("pageManEmpty.proExecuteQueryCount()").ConnectionString
                If Not String.IsNullOrEmpty(sDBconnection) Then
                    ' The database type of the same connection picks the factory, and the factory
                    ' creates the provider-specific connection and command.
                    Dim cDataFactory As Framework.Data.DataToolsFactory = Framework.Data.DataToolsFactory.Current(BaseApp.Current.ConnectionMan(sConnectionKey).DatabaseType)
                    Using conDatabase As DbConnection = cDataFactory.Activate(Of DbConnection)(sDBconnection)
                        conDatabase.Open()
                        Using cmdCount As DbCommand = cDataFactory.Activate(Of DbCommand)(sQueryCount, conDatabase)
                            Dim objectCounter As Object = cmdCount.ExecuteScalar
                            If (objectCounter IsNot Nothing) AndAlso IsNumeric(objectCounter) Then
                                Me.Count = CInt(objectCounter)
                            End If
                        End Using
                    End Using
                End If
            End If
            Return Me.Count <> 0
        End Function

        ''' <summary>
        ''' LoadedItems is cleared first, so a skipped or empty query leaves it as Nothing and the
        ''' function returns False.
        ''' </summary>
        Protected Overridable Function proExecuteQueryItems() As Boolean
            Dim sQueryItems As String = Me.QueryItems
            Dim sConnectionKey As String = BaseApp.Current.ConnectionKey
            Me.LoadedItems = Nothing
            If Not String.IsNullOrEmpty(sQueryItems) Then
                Dim sDBconnection As String = BaseApp.Current.ConnectionMan(sConnectionKey).MyConnection("pageManEmpty.proExecuteQueryItems()").ConnectionString
                If Not String.IsNullOrEmpty(sDBconnection) Then
                    Dim cDataFactory As Framework.Data.DataToolsFactory = Framework.Data.DataToolsFactory.Current(BaseApp.Current.ConnectionMan(sConnectionKey).DatabaseType)
                    Using conDatabase As DbConnection = cDataFactory.Activate(Of DbConnection)(sDBconnection)
                        conDatabase.Open()
                        Using cmdItems As DbCommand = cDataFactory.Activate(Of DbCommand)(sQueryItems, conDatabase)
                            Dim readerItems As DbDataReader = cmdItems.ExecuteReader
                            ' The local variable shadows the field of the same name. The field is
                            ' set through the LoadedItems setter below. The table takes TableName,
                            ' which proOpenItem later reads back from each row.
                            Dim tableLoadedItems As New DataTable(TableName)
                            tableLoadedItems.Load(readerItems)
                            Me.LoadedItems = tableLoadedItems
                        End Using
                    End Using
                End If
            End If
            Return Me.LoadedItems IsNot Nothing
        End Function

        Protected Overridable Function proAddHandlersToEvents() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Runs only after the base Init succeeds. A non-numeric or missing "page" falls back to 1.
        ''' The filter is stored as given, including Nothing.
        ''' </summary>
        Public Overrides Function Init() As Boolean
            If MyBase.Init() Then
                Dim sPage As String = Me.Parameter("page")
                If IsNumeric(sPage) Then
                    Me.CurrentPage = CInt(sPage)
                Else
                    Me.CurrentPage = 1
                End If
                Me.CurrentFilter = Me.Parameter("filter")
                ' The items query runs only when the count query found rows. This avoids a second
                ' round trip for empty lists.
                If (proExecuteQueryCount()) AndAlso (Me.Count <> 0) Then
                    proExecuteQueryItems()
                End If
                ' The page's Init result depends on the handler hook, which returns True in this
                ' class.
                Return proAddHandlersToEvents()
            End If
            Return False
        End Function

        ''' <summary>
        ''' Returns False when there is no body or no current URL. Otherwise it emits CURRENT_URL,
        ''' and the browser removes the fragment and query string from it.
        ''' </summary>
        Protected Overrides Function proAppendBodyScriptCurrentURL(ByRef body As tagBody) As Boolean
            proAppendBodyScriptCurrentURL = False
            If (body IsNot Nothing) AndAlso (CurrentURL IsNot Nothing) Then
                Using cScript As New tagScript(body)
                    cScript.Tags.Append(String.Format("var CURRENT_URL = '{0}'.split('#')[0].split('?')[0];", proEncodeJsString(CurrentURL.ToString)))
                End Using
                Return True
            End If
        End Function

        Private Shared Function proEncodeJsString(sValue As String) As String
            Dim builder As New System.Text.StringBuilder(sValue.Length)
            For Each c As Char In sValue
                If c < " "c OrElse "'""\<>&".IndexOf(c) >= 0 OrElse c = ChrW(&H2028) OrElse c = ChrW(&H2029) Then
                    builder.AppendFormat("\u{0:x4}", AscW(c))
                Else
                    builder.Append(c)
                End If
            Next
            Return builder.ToString
        End Function

        ''' <summary>
        ''' Builds a display name such as M100 "X" (1234) rev. 2 from CI "M100", Tipo "X", Matricola
        ''' "1234", Revisione "2". Tipo is skipped when CI already ends with it. Matricola is
        ''' skipped when it is shorter than two characters. A null CI, or any exception such as a
        ''' missing column, gives an empty string.
        ''' </summary>
        Protected Overridable Function proMakeMachineryFullName(row As DataRow) As String

            Dim builder As System.Text.StringBuilder = Nothing

            Try
                ' Rows of the "Macchina" table use the plain column names. Rows of every other
                ' table use the Macchina-prefixed columns joined from the machine.
                If (TableName = "Macchina") Then
                    If Not row.IsNull("CI") Then
                        Dim CI As String = row("CI").ToString
                        builder = New System.Text.StringBuilder(CI)
                        If Not row.IsNull("Tipo") AndAlso Not CI.EndsWith(row("Tipo").ToString) Then builder.AppendFormat(" ""{0}""", row("Tipo").ToString)
                        If Not row.IsNull("Matricola") AndAlso row("Matricola").ToString.Length > 1 Then builder.AppendFormat(" ({0})", row("Matricola").ToString)
                        If Not row.IsNull("Revisione") Then builder.AppendFormat(" rev. {0}", row("Revisione").ToString)
                    End If
                Else
                    If Not row.IsNull("MacchinaCI") Then
                        Dim MachineCI As String = row("MacchinaCI").ToString
                        builder = New System.Text.StringBuilder(MachineCI)
                        If Not row.IsNull("MacchinaTipo") AndAlso Not MachineCI.EndsWith(row("MacchinaTipo").ToString) Then builder.AppendFormat(" ""{0}""", row("MacchinaTipo").ToString)
                        If Not row.IsNull("MacchinaMatricola") AndAlso row("MacchinaMatricola").ToString.Length > 1 Then builder.AppendFormat(" ({0})", row("MacchinaMatricola").ToString)
                        If Not row.IsNull("MacchinaRevisione") Then builder.AppendFormat(" rev. {0}", row("MacchinaRevisione").ToString)
                    End If
                End If

            Catch ex As Exception
                builder = Nothing
            End Try

            If builder IsNot Nothing Then
                Return builder.ToString

            Else
                Return String.Empty
            End If

        End Function

        ''' <summary>
        ''' Picks the action by the row's table name, compared case-insensitively. Projects and
        ''' machines are revealed in the tree. A technical-file row opens its form when arguments
        ''' can be built from the row, otherwise it is revealed in the tree.
        ''' </summary>
        Protected Overridable Function proOpenItem(rowItem As DataRow) As Boolean
            proOpenItem = True
            Try
                Dim sTableName As String = rowItem.Table.TableName
                ' The row must have a "GUID" column holding a Guid. A missing column or a wrong
                ' type throws, and the catch below logs it and returns False.
                Dim iID As Guid = rowItem("GUID")
                Select Case sTableName.ToLowerInvariant
                    Case "progetto", "macchina"
                        FormManager(Of WinManager).Current.EnsureVisibleInTree(sTableName, iID)
                    Case "fascicolotecnico"
                        Dim args As OpenFormEventArgs = FormManager(Of WinManager).Current.GetFTDocArguments(rowItem)
                        If args IsNot Nothing Then
                            FormManager.Current.Open(args)
                        Else
                            FormManager(Of WinManager).Current.EnsureVisibleInTree(sTableName, iID)
                        End If
                    ' Tables without a known action return False, so callers can tell that nothing
                    ' was opened.
                    Case Else
                        Return False
                End Select
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                Return False
            End Try
        End Function

    End Class

End Namespace
