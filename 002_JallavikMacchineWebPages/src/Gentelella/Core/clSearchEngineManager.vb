' Renders the search feature of a Bootstrap-based page as nested tag objects: a filter dropdown,
' page links, result lists and card decks, a no-results jumbotron, panels that group searches by
' state, and a status banner. Data comes from an absSearchEngine: ResultsTable (optionally
' narrowed by a filter) gives the rows, and ResultsCount gives per-table counts with the Tabella,
' TabellaDS and Occorrenze columns. Each tag is created with its parent and closed by its Using
' block, so nesting in the code is nesting in the output. Page links, the list and the card deck
' all split rows by RESULTS_PER_PAGE, and a page of zero or less means the last page. Each
' engine's RunningState picks the icons, texts and action button, but the methods draw the state
' boundaries a little differently.
Imports System.Collections.Generic
Imports System.Data
Imports System.Collections
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base.Forms
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Javascript
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Pages.UI.Managers
Imports Jallavik.Framework.UI.Navajo.Base.Tables
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Uri

Namespace Gentelella.Core
''' <summary>
''' Page-level search renderer that fills in the abstract absSearchEngineManager members, using
''' Parent to build the results-page and delegate URLs and to reach the list of searches.
''' </summary>
Public Class clSearchEngineManager
    Inherits absSearchEngineManager

#Region "Interface"

    ''' <summary>
    ''' Builds a button group with a dropdown: the button shows the current filter's description,
    ''' and the menu links "all results" followed by one entry per table in ResultsCount, each
    ''' linking to the results page with that table as the filter.
    ''' </summary>
    Public Overrides Sub GenerateSearchDropDownFilterCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, sFilter As String, ByRef rowCurrent As DataRow)

        ' With no results, an empty div with the same id as the button group is still written, so
        ' the element is present in both cases.
        If cEngine.ResultsTable.Rows.Count = 0 Then
            Using New tagDiv(cParentTag, String.Empty, String.Format(SEARCH_ARRAY_TABS_MASK, cEngine.Name))
            End Using
            Exit Sub
        End If

        Dim tabCount As DataTable = cEngine.ResultsCount

#Region " NEW "

        ' sTitle starts as the raw filter key and keeps it if no ResultsCount row matches that
        ' key.
        Dim sTitle As String = sFilter

        Using tagBsCount As New tagBsDivButtonGroup(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsDivButtonGroupClass.btn_group, Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsButtonSizes.NOT_SET, cParentTag, String.Empty, String.Format(SEARCH_ARRAY_TABS_MASK, cEngine.Name))

            Using tagBsButton As New tagBsDropDownButton(0, 2, 0, tagBsCount)

                Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_filter, tagBsButton)
                End Using

                If String.IsNullOrEmpty(sTitle) Then
                    sTitle = BaseApp.GetString("Tutto").ToLowerInvariant
                Else
                    ' The first row whose Tabella equals the filter and has a TabellaDS supplies
                    ' the lower-cased description. For example, filter "X" with a row whose
                    ' Tabella is "X" and TabellaDS is "Clienti" gives the title "clienti".
                    For Each rowResults As DataRow In tabCount.Rows
                        If rowResults("Tabella") = sFilter AndAlso Not rowResults.IsNull("TabellaDS") Then
                            sTitle = rowResults("TabellaDS").ToString().ToLowerInvariant
                            Exit For
                        End If
                    Next rowResults
                End If

                tagBsButton.Tags.Append(BaseApp.GetStringFormat("Filtro ricerca: {0}", sTitle), enStringContent.Clean)

            End Using

            Using tagBsDropDownList As New tagUl(tagBsCount, "dropdown-menu")

                ' One resolver is reused for every link: "name" is fixed, and "filter" is added on
                ' the first table row and then overwritten. The "all" link is built before
                ' "filter" exists, so its URL carries only the engine name.
                Dim dictResolver As New clDictionaryResolver
                dictResolver.Add("name", cEngine.Name)

                ' The "all" item is marked active only when no filter is set.
                Using tagBsDropDownItem As New tagLi(tagBsDropDownList, If(String.IsNullOrEmpty(sFilter), "active", String.Empty))

                    Using tagBsDropDownFullResultsA As New tagA(Parent.CreateDomainURL("/home/search/results.html", dictResolver), tagBsDropDownItem)

                        tagBsDropDownFullResultsA.Tags.Append(BaseApp.GetString("Tutto"), enStringContent.Clean)

                    End Using

                End Using

                ' With an empty count table, the menu ends after the "all" item, without the
                ' separator. Leaving through the nested Using blocks still closes them.
                If tabCount.Rows.Count = 0 Then Exit Sub

                ' Stays True until the loop reaches rowCurrent. From that row onward no count
                ' badge is drawn. If rowCurrent is Nothing or is not in the table, every row keeps
                ' its badge.
                Dim bAlteratedRowCurrent As Boolean = True
                tagBsDropDownList.Tags.Append("<li role=""separator"" class=""divider""></li>", enStringContent.Clean)

                For Each rowResults As DataRow In tabCount.Rows

                    Dim sTabella As String = rowResults("Tabella")

                    If dictResolver.ContainsKey("filter") Then
                        dictResolver("filter") = sTabella
                    Else
                        dictResolver.Add("filter", sTabella)
                    End If

                    ' Cleared before the badge check below, so rowCurrent itself is the first row
                    ' without a badge.
                    If bAlteratedRowCurrent AndAlso rowResults Is rowCurrent Then
                        bAlteratedRowCurrent = False
                    End If

                    ' An item is active when its table key equals the current filter, so at most
                    ' the matching tables are highlighted.
                    Using tagBsDropDownItem As New tagLi(tagBsDropDownList, If(sFilter = sTabella, "active", String.Empty))

                        Using tagBsDropDownItemLink As New tagA(Parent.CreateDomainURL("/home/search/results.html", dictResolver), tagBsDropDownItem)
                            tagBsDropDownItemLink.Tags.Append(rowResults("TabellaDS"), enStringContent.Dirty)

                            If bAlteratedRowCurrent AndAlso Not rowResults.IsNull("Occorrenze") Then
                                ' The badge gets its number through a callback that sets e.Value
                                ' from the row's Occorrenze. Null counts never reach it, because
                                ' of the IsNull check above.
                                Using New tagBsSpanBadge(Of Integer)(Sub(sender As INavajoTag, e As CancelEventArgs(Of Integer)) e.Value = CInt(rowResults("Occorrenze")), tagBsDropDownItemLink)
                                End Using
                            End If

                        End Using

                    End Using

                Next

            End Using

        End Using

#End Region

    End Sub

    ''' <summary>
    ''' Writes a pagination list with one link per page of the filtered results. Each link carries
    ''' the engine name, the page number and, if set, the filter.
    ''' </summary>
    Public Overrides Sub GenerateSearchPageCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer, sFilter As String)

        ' The unfiltered table is checked first. An empty filtered table is caught by the iMaxPage
        ' test below.
        If cEngine.ResultsTable.Rows.Count = 0 Then
            Exit Sub
        End If

        Dim tabResults As DataTable = cEngine.ResultsTable(sFilter)
        ' Math.Ceiling returns a Double that is narrowed to Integer. With 25 rows and 10 per page,
        ' the value is ceiling(2.5) = 3, so a request for page 0 highlights page 3.
        Dim iPageInUse As Integer = If(iPage <= 0, Math.Ceiling(tabResults.Rows.Count / RESULTS_PER_PAGE), iPage)
        Dim iMaxPage As Integer = Math.Ceiling(tabResults.Rows.Count / RESULTS_PER_PAGE)

        ' Zero rows give zero pages, and in that case no list is written.
        If iMaxPage <= 0 Then Exit Sub

        Using tagBsUl As New tagUl(cParentTag, "pagination")

            'PAGE NUMBERS LINKS
            For iPageIndex As Integer = 1 To iMaxPage
                ' Only the page equal to iPageInUse gets "active". A requested page above iMaxPage
                ' leaves every link inactive.
                Dim strClass As String = If(iPageIndex = iPageInUse, "page-item active", "page-item")
                Using tagLi As New tagLi(tagBsUl, strClass)
                    ' A fresh resolver per link keeps one page's "page" key from leaking into the
                    ' next.
                    Dim dictResolver As New clDictionaryResolver
                    dictResolver.Add("name", cEngine.Name)
                    dictResolver.Add("page", iPageIndex.ToString)
                    If Not String.IsNullOrEmpty(sFilter) Then
                        dictResolver.Add("filter", sFilter)
                    End If
                    Using taga As New tagA(Parent.CreateDomainURL("/home/search/results.html", dictResolver), tagLi)
                        taga.Tags.Append(iPageIndex.ToString, enStringContent.Clean)
                    End Using
                End Using
            Next iPageIndex

        End Using

    End Sub

    ''' <summary>
    ''' Writes the results of one page as a list, one GenerateSearchPageResultItem for each row; the
    ''' pages are those of GenerateSearchPageResultsCardDeck (21 rows, page 0 or less is the last).
    ''' </summary>
    Public Overrides Sub GenerateSearchPageResults(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer, sFilter As String)
        Dim tabResults As DataTable = cEngine.ResultsTable(sFilter)

        ' A missing or empty filtered table writes nothing.
        If tabResults Is Nothing OrElse tabResults.Rows.Count <= 0 Then Exit Sub

        ' Same page rule as the counter: zero or less selects the last page.
        Dim iPageInUse As Integer = If(iPage <= 0, CInt(Math.Ceiling(tabResults.Rows.Count / RESULTS_PER_PAGE)), iPage)
        Dim iStartIndex As Integer = RESULTS_PER_PAGE * (iPageInUse - 1)
        ' The end is clipped to the table. With 25 rows and 10 per page, page 3 covers indexes 20
        ' to 24, not 20 to 29.
        Dim iEndIndex As Integer = Math.Min(iStartIndex + RESULTS_PER_PAGE, tabResults.Rows.Count) - 1

        For iRowIndex As Integer = iStartIndex To iEndIndex
            GenerateSearchPageResultItem(cParentTag, cEngine, tabResults.Rows(iRowIndex))
        Next iRowIndex
    End Sub

    ''' <summary>
    ''' Writes one result as a well panel: a header with its 1-based position and table description,
    ''' title (CI) and text (DS) columns, a fixed image, and a bottom row showing Occorrenze.
    ''' </summary>
    Public Overrides Sub GenerateSearchPageResultItem(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, ByRef rowResult As DataRow)
        Using cTagBsPanel As New tagDiv(cParentTag, "well profile_view")

            ' The outer panel div is already open, so a Nothing row still leaves an empty panel
            ' once its Using ends.
            If rowResult Is Nothing Then Exit Sub

            ' The number is the row's position in its own DataTable plus one, so numbering
            ' continues across pages. The row at index 20 is shown as "21.".
            Dim i As Integer = rowResult.Table.Rows.IndexOf(rowResult) + 1

            Using cTagBsPanelBody As New tagDiv(cTagBsPanel, "col-sm-12")

                Using cTagH As New tagH(4, cTagBsPanelBody, "brief")
                    Using taga As New tagF(8, cTagH)
                        taga.Tags.Append(String.Format("{0}.", i), enStringContent.Clean)
                        taga.Tags.Append(rowResult("TabellaDS"), enStringContent.Dirty)
                    End Using

                End Using

                Using cTagCol As New tagDiv(cTagBsPanelBody, "left col-xs-7")

                    Using cTagTitle As New tagH(2, cTagCol)
                        ' CI and TabellaDS are appended as Dirty content, while DS below goes in
                        ' as Clean. That choice follows enStringContent's handling, so keep it
                        ' when editing.
                        cTagTitle.Tags.Append(rowResult("CI"), enStringContent.Dirty)
                    End Using
                    Using cTagText As New tagP(cTagCol)
                        cTagText.Tags.Append(rowResult("DS"), enStringContent.Clean)
                    End Using

                End Using

                Using cTagCol As New tagDiv(cTagBsPanelBody, "right col-xs-5 text-center")
                    ' Every result shows the same static image path.
                    cTagCol.Tags.Append("<img src=""images/img.jpg"" alt="""" class=""img-circle img-responsive"">", enStringContent.Clean)
                End Using

            End Using

            Using cTagRowBody As New tagDiv(cTagBsPanel, "col-xs-12 bottom text-center")

                Using cTagCol As New tagDiv(cTagRowBody, "col-xs-12 col-sm-6 emphasis")
                    Using cTagRatings As New tagP(cTagCol, "ratings")
                        ' Occorrenze is appended as it stands. A null value reaches Append as
                        ' DBNull.
                        cTagRatings.Tags.Append(rowResult("Occorrenze"), enStringContent.Clean)
                    End Using
                End Using

                ' The second bottom column is written empty.
                Using New tagDiv(cTagRowBody, "col-xs-12 col-sm-6 emphasis")
                End Using

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Writes one page of results as card decks of three cards each, separated by clearfix divs.
    ''' The page start is computed as in GenerateSearchPageResults.
    ''' </summary>
    Public Overrides Sub GenerateSearchPageResultsCardDeck(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer, sFilter As String)
        Dim tabResults As DataTable = cEngine.ResultsTable(sFilter)

        If tabResults.Rows.Count <= 0 Then Exit Sub

        Dim iPageInUse As Integer = If(iPage <= 0, Math.Ceiling(tabResults.Rows.Count / RESULTS_PER_PAGE), iPage)
        ' Page n covers row indexes 21*(n-1) to 21*(n-1)+20, so page 2 covers indexes 21 to 41.
        ' GenerateSearchPageCounter pages by the same RESULTS_PER_PAGE.
        Dim iStartIndex As Integer = RESULTS_PER_PAGE * (iPageInUse - 1)
        ' The end is not clipped here. The per-card check on the row count stops output past the
        ' last row.
        Dim iEndIndex As Integer = iStartIndex + RESULTS_PER_PAGE - 1
        Dim iCardInRow As Integer = 3

        ' Each step opens one deck for three consecutive indexes. With a start of 0, the decks
        ' take indexes 0–2, 3–5, and so on.
        For iRowIndex As Integer = iStartIndex To iEndIndex Step iCardInRow
            Dim iRowEnd As Integer = iRowIndex + iCardInRow - 1
            Using cTagCardDeck As New tagDiv(cParentTag, "card-deck")

                For iArrayIndex As Integer = iRowIndex To iRowEnd
                    ' Stops filling the current deck at the end of the table, so the final deck
                    ' can hold one or two cards.
                    If iArrayIndex >= tabResults.Rows.Count Then Exit For

                    ' Each card's id combines the engine name with the absolute row index, so it
                    ' stays unique across pages.
                    Using cTagCard As New tagDiv(cTagCardDeck, "card", String.Format(SEARCH_ARRAY_RESULT_MASK, cEngine.Name, iArrayIndex))
                        GenerateSearchPageResultCard(cTagCard, cEngine, tabResults.Rows(iArrayIndex))
                    End Using
                Next iArrayIndex

            End Using

            ' The clearfix is appended to the parent after each deck closes, so the output
            ' alternates deck, clearfix.
            cParentTag.Tags.Append("<div class=""clearfix""></div>", enStringContent.Clean)

        Next iRowIndex

    End Sub

    ''' <summary>
    ''' Fills a card with a body (numbered title, table description subtitle, text) and a footer
    ''' holding the star rating and an "open" button.
    ''' </summary>
    Public Overrides Sub GenerateSearchPageResultCard(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, rowResult As DataRow)

        If rowResult Is Nothing Then Exit Sub

        ' The same 1-based position in the row's table as in the list view.
        Dim i As Integer = rowResult.Table.Rows.IndexOf(rowResult) + 1

        Using tagCardBody As New tagDiv(cParentTag, "card-body")

            Using cTagTitle As New tagH(4, tagCardBody, "card-title")
                cTagTitle.Tags.Append(String.Format("{0}) {1}", i, rowResult("CI")), enStringContent.Dirty)
            End Using
            Using cTagSubtitle As New tagH(6, tagCardBody, "card-subtitle mb-2 text-muted")
                cTagSubtitle.Tags.Append(rowResult("TabellaDS"), enStringContent.Dirty)
            End Using
            Using cTagText As New tagP(tagCardBody, "card-text")
                cTagText.Tags.Append(rowResult("DS"), enStringContent.Clean)
            End Using

        End Using

        Using tagCardFooter As New tagDiv(cParentTag, "card-footer")

            Using cTagCol As New tagDiv(tagCardFooter, "col-xs-6")
                ' A null Occorrenze counts as 1 for the rating.
                Dim iOccorrenze As Integer = If(rowResult.IsNull("Occorrenze"), 1, rowResult("Occorrenze"))
                ' The rating compares this row's count with the engine's ReplacesTot over the
                ' unfiltered result count.
                proGenerateSearchPageResultCardStars(cTagCol, iOccorrenze, cEngine.ReplacesTot, cEngine.ResultsTable.Rows.Count)
            End Using

            Using tagColBtnRead As New tagDiv(tagCardFooter, "text-right col-xs-6")

                ' The delegate URL wraps a lambda that captures this rowResult. When the URL is
                ' requested, proOpenResultItem runs for that exact row. The generated script
                ' navigates there when the button is clicked.
                Dim jsNavigate As String = tagButton.OnClickNavigateNavajo(Parent.CreateDelegateURL(Of Object)(Sub(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object)) proOpenResultItem(rowResult), BaseApp.GetString("Apre l'elemento")))

                Using buttonApri As New tagBsButton(0, 2, 16, tagColBtnRead,
                                                       New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", jsNavigate)})

                    Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_folder_open, buttonApri)
                    End Using

                    buttonApri.Tags.Append(BaseApp.GetString("Apri"), enStringContent.Clean)

                End Using

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Writes a jumbotron explaining why nothing is shown. With no engine it invites a new search.
    ''' Otherwise the text depends on whether the search is running, ended empty or was cancelled,
    ''' followed by the engine's action button.
    ''' </summary>
    Public Overrides Sub GenerateSearchPageNoResultsJumbotron(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)

        Using cTagContainerPanelHeading As New tagDiv(cParentTag, "jumbotron")

            ' A Nothing engine is a valid input here and ends the method after the two prompt
            ' elements.
            If cEngine Is Nothing Then
                Using tagBsHeader As New tagH(1, cTagContainerPanelHeading)
                    tagBsHeader.Tags.Append(BaseApp.GetString("Nessuna ricerca effettuata"), enStringContent.Clean)
                End Using
                Using tagBsCount As New tagP(cTagContainerPanelHeading)
                    tagBsCount.Tags.Append(BaseApp.GetString("Per iniziare una nuova ricerca, inserisci il testo da cercare nella barra dei menù in alto a destra, quindi premi il pulsante a lato."), enStringContent.Clean)
                End Using
                Exit Sub
            End If

            Using tagBsHeader As New tagH(1, cTagContainerPanelHeading)
                tagBsHeader.Tags.Append(BaseApp.GetString("Nessun risultato trovato"), enStringContent.Clean)
            End Using

            Using tagBsCount As New tagP(cTagContainerPanelHeading)
                Select Case cEngine.RunningState

                    ' States up to and including Aborting count as still running, and Ended
                    ' counts as finished. Every other state counts as cancelled, whether by the
                    ' user or by an error.
                    Case Is <= enSearchEngineRunningState.Aborting

                        Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_spinner, tagBsCount, "fa-spin")
                        End Using
                        tagBsCount.Tags.Append(BaseApp.GetString("La ricerca è ancora in corso, potrebbero arrivare dei risultati!"), enStringContent.Clean)

                    Case enSearchEngineRunningState.Ended
                        tagBsCount.Tags.Append(BaseApp.GetString("La ricerca si è conclusa senza trovare risultati. Provare a inserire un testo diverso o modificare gli eventuali operatori logici inseriti."), enStringContent.Clean)

                    Case Else
                        tagBsCount.Tags.Append(BaseApp.GetString("La ricerca è stata annullata a causa di un errore o per scelta dell'utente. Per riavviare la ricerca, inserire nuovamente il testo da cercare."), enStringContent.Clean)

                End Select

                ' A row break separates the message from the action button that follows.
                tagBsCount.Tags.AppendRow()

                ' The action button is created only for its place in the tree. The Using closes it
                ' immediately.
                Using proGetSearchActionButton(cParentTag, cEngine, 0)
                End Using

            End Using

        End Using

    End Sub

#Region " ARRAY "

    ''' <summary>
    ''' Reads the searches stored in the library under SEARCH_ARRAY and writes one x-panel per
    ''' non-empty group (running, ended, cancelled, in that order). With no stored searches it
    ''' writes the no-search jumbotron instead. Any exception is logged and the output stops
    ''' wherever it had reached.
    ''' </summary>
    Public Overrides Sub GenerateSearchPanelGroups(ByRef cParentTag As INavajoTag)

        Try

            Dim bNoSearches As Boolean = True

            Dim lisSearchesRunning As List(Of absSearchEngine) = Nothing
            Dim lisSearchesEnded As List(Of absSearchEngine) = Nothing
            Dim lisSearchesCancelled As List(Of absSearchEngine) = Nothing

            ' The library entry is used only when it is an ArrayList. Any other type is treated as
            ' no searches.
            Dim cLibrary As Object = Parent.Library(SEARCH_ARRAY)

            If cLibrary IsNot Nothing AndAlso TypeOf cLibrary Is ArrayList Then
                Dim lisCurrentSearches As ArrayList = cLibrary
                If lisCurrentSearches.Count > 0 Then

                    ' Set as soon as the list has any item. If none of the items is an
                    ' absSearchEngine, neither panels nor the jumbotron are written.
                    bNoSearches = False

                    For Each cLibraryItem As Object In lisCurrentSearches

                        If TypeOf cLibraryItem Is absSearchEngine Then

                            Dim cSearchEngine As absSearchEngine = cLibraryItem

                            ' The grouping matches the jumbotron: up to Aborting is running,
                            ' Ended is finished, and everything else is cancelled.
                            Select Case cSearchEngine.RunningState

                                Case Is <= enSearchEngineRunningState.Aborting
                                    ' Each group list is created on its first member, so a Nothing
                                    ' list means that group is empty.
                                    If lisSearchesRunning Is Nothing Then
                                        lisSearchesRunning = New List(Of absSearchEngine) From {cSearchEngine}
                                    Else
                                        lisSearchesRunning.Add(cSearchEngine)
                                    End If

                                Case enSearchEngineRunningState.Ended
                                    If lisSearchesEnded Is Nothing Then
                                        lisSearchesEnded = New List(Of absSearchEngine) From {cSearchEngine}
                                    Else
                                        lisSearchesEnded.Add(cSearchEngine)
                                    End If

                                Case Else
                                    If lisSearchesCancelled Is Nothing Then
                                        lisSearchesCancelled = New List(Of absSearchEngine) From {cSearchEngine}
                                    Else
                                        lisSearchesCancelled.Add(cSearchEngine)
                                    End If

                            End Select

                        End If

                    Next cLibraryItem

                End If
            End If

            ' Groups are written in fixed order, and an empty group produces no panel.
            If Not bNoSearches Then

                If lisSearchesRunning IsNot Nothing AndAlso lisSearchesRunning.Count > 0 Then
                    Using cTagBsPanel As New tagGnDivXPanel(cParentTag, BaseApp.GetString("In corso"), BaseApp.GetString("Ricerche non ancora terminate"))
                        proGenerateSearchPanelGroupsTables(cTagBsPanel.XContent, lisSearchesRunning)
                    End Using
                End If
                If lisSearchesEnded IsNot Nothing AndAlso lisSearchesEnded.Count > 0 Then
                    Using cTagBsPanel As New tagGnDivXPanel(cParentTag, BaseApp.GetString("Terminate"), BaseApp.GetString("Ricerche completate"))
                        proGenerateSearchPanelGroupsTables(cTagBsPanel.XContent, lisSearchesEnded)
                    End Using
                End If
                If lisSearchesCancelled IsNot Nothing AndAlso lisSearchesCancelled.Count > 0 Then
                    Using cTagBsPanel As New tagGnDivXPanel(cParentTag, BaseApp.GetString("Annullate"), BaseApp.GetString("Ricerche annullate dall'utente o a causa di un errore"))
                        proGenerateSearchPanelGroupsTables(cTagBsPanel.XContent, lisSearchesCancelled)
                    End Using
                End If

            Else

                GenerateSearchPageNoResultsJumbotron(cParentTag)

            End If

        Catch ex As Exception
            ' Errors are logged under "SearchEngine" and not rethrown. Tags already added to
            ' cParentTag stay there.
            BaseApp.Current.GlobalLogger.Append("SearchEngine", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a detached alert for one search, or Nothing if building fails. A Nothing engine gives
    ''' a "search not found" danger alert. Otherwise the alert's colour, icon and text follow the
    ''' state, and an action button comes last.
    ''' </summary>
    Public Overrides Function GenerateSearchBannerContent(ByRef cEngine As absSearchEngine) As tagBsDivAlert
        Dim tagBsAlert As tagBsDivAlert = Nothing
        Try

            If cEngine Is Nothing Then
                ' These tags have no parent. They are joined by hand into the alert below.
                Dim tagBsAlertQue As New tagP
                Dim tagBsHead As New tagH(4)
                Dim tagBsAwesome As New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle)
                tagBsAlert = New tagBsDivAlert(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_danger)
                tagBsAlertQue.Tags.Append(BaseApp.GetString("Impossibile caricare i risultati della ricerca selezionata: ricerca non trovata."), enStringContent.Clean)
                tagBsHead.Tags.Add(tagBsAwesome)
                tagBsHead.Tags.Append(String.Concat(" ", BaseApp.GetString("Ricerca non trovata")), enStringContent.Clean)
                tagBsAlert.Tags.AddRange({tagBsHead, tagBsAlertQue}, False)
            Else

                ' The alert's id comes from SEARCH_ARRAY_BANNER_MASK and the engine name, giving
                ' each search its own banner id.
                Dim sSearchName As String = String.Format(SEARCH_ARRAY_BANNER_MASK, cEngine.Name)
                Dim sTextContent As String = String.Empty
                Dim tagBsHead As New tagH(4)
                Dim tagBsAwesome As tagF = Nothing

                ' Unlike the panels, this banner gives Aborting its own case. Case Else covers
                ' every state not listed, including those before Aborting.
                Select Case cEngine.RunningState
                    Case enSearchEngineRunningState.Aborting
                        tagBsAlert = New tagBsDivAlert(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_warning, String.Empty, sSearchName)
                        tagBsAwesome = New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_spinner, "fa-spin")
                        sTextContent = BaseApp.GetString("La ricerca sta per essere annullata...")
                    Case enSearchEngineRunningState.Ended
                        tagBsAlert = New tagBsDivAlert(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_success, String.Empty, sSearchName)
                        tagBsAwesome = New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_check_circle)
                        sTextContent = BaseApp.GetString("Ricerca completata con successo.")
                    Case enSearchEngineRunningState.Aborted
                        tagBsAlert = New tagBsDivAlert(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_danger, String.Empty, sSearchName)
                        tagBsAwesome = New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle)
                        sTextContent = BaseApp.GetString("La ricerca è stata annullata dall'utente.")
                    Case enSearchEngineRunningState.EndedWithExceptions
                        tagBsAlert = New tagBsDivAlert(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_danger, String.Empty, sSearchName)
                        tagBsAwesome = New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle)
                        sTextContent = BaseApp.GetString("La ricerca è stata annullata a causa di un'eccezione imprevista.")
                    Case Else
                        tagBsAlert = New tagBsDivAlert(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsAlertOptions.alert_info, String.Empty, sSearchName)
                        tagBsAwesome = New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_spinner, "fa-spin")
                        sTextContent = BaseApp.GetString("Esecuzione della ricerca in corso...")
                End Select

                ' Every branch of the Select sets an icon, so this check only guards later
                ' changes.
                If tagBsAwesome IsNot Nothing Then
                    tagBsHead.Tags.Add(tagBsAwesome)
                End If
                tagBsHead.Tags.Append(String.Concat(" ", sTextContent), enStringContent.Clean)
                tagBsAlert.Tags.Add(tagBsHead)
                tagBsAlert.Tags.AppendRow()

                ' The action button is built without a parent and added to the alert directly. Its
                ' size argument is 32, where the table uses 16.
                tagBsAlert.Tags.Add(proGetSearchActionButton(Nothing, cEngine, 32))

            End If

        Catch ex As Exception
            ' A failure after the alert was created discards it, so callers get either a complete
            ' alert or Nothing.
            tagBsAlert = Nothing
            BaseApp.Current.GlobalLogger.Append("SearchEngine", ex)
        End Try

        Return tagBsAlert

    End Function

    ''' <summary>
    ''' Writes a table with one row per search in the given order: a running number, the searched
    ''' text with its scope, a state cell with result counts, and "open" and action buttons.
    ''' </summary>
    Protected Overridable Sub proGenerateSearchPanelGroupsTables(ByRef cParentTag As INavajoTag, ByRef lisSearches As List(Of absSearchEngine))

        Using cTagTable As New tagTable(cParentTag, "table table-hover")

            Using cTagTHead As New tagTElement(enTElement.THead, cTagTable)
                Using cTagTRow As New tagTr(cTagTHead)
                    Using New tagTh(cTagTRow)
                    End Using
                    Using cColTitle As New tagTh(cTagTRow, String.Empty, String.Empty, "width: 40%")
                        cColTitle.Tags.Append(BaseApp.GetString("Ricerca"), enStringContent.Clean)
                    End Using
                    Using cColTitle As New tagTh(cTagTRow, String.Empty, String.Empty, "width: 60%")
                        cColTitle.Tags.Append(BaseApp.GetString("Stato"), enStringContent.Clean)
                    End Using
                    Using New tagTh(cTagTRow)
                    End Using
                End Using
            End Using

            Using cTagTBody As New tagTElement(enTElement.TBody, cTagTable)
                ' The visible numbering starts at 1 and counts only the searches in this group,
                ' since each group has its own table.
                Dim iCountItems As Integer = 1
                For Each cSearchEngine As absSearchEngine In lisSearches

                    ' The result count is taken once per row from the unfiltered table and used
                    ' for the singular or plural text below.
                    Dim iResultsCount As Integer = cSearchEngine.ResultsTable.Rows.Count

                    ' The "open" button leads to the results page for this engine, with only the
                    ' name parameter and a title naming the searched text.
                    Dim jsNavigate As String = tagButton.OnClickNavigateNavajo(Parent.CreateDomainURL("/home/search/results.html",
                                                                                                      BaseApp.GetStringFormat("Risultati della ricerca per '{0}'", cSearchEngine.SearchedText),
                                                                                                      New clDictionaryResolver() From {{"name", cSearchEngine.Name}}))

                    Using cTagTRow As New tagTr(cTagTBody)

                        Using rowHead As New tagTh(cTagTRow)
                            rowHead.Tags.Append(iCountItems, enStringContent.Clean)
                        End Using

                        Using cColTitle As New tagTh(cTagTRow, String.Empty, String.Empty, "width: 40%")
                            cColTitle.Tags.Append(cSearchEngine.SearchedText, enStringContent.Dirty)
                            cColTitle.Tags.AppendLine()
                            cColTitle.Tags.Append(GetSearchScopeDS(cSearchEngine), enStringContent.Clean)
                        End Using

                        Using cColTitle As New tagTd(cTagTRow, String.Empty, String.Empty, "width: 60%")

                            Select Case cSearchEngine.RunningState

                                ' This table separates Aborting from the states before it,
                                ' unlike the grouping in GenerateSearchPanelGroups.
                                Case Is < enSearchEngineRunningState.Aborting
                                    Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_spinner, cColTitle, "fa-spin")
                                    End Using
                                    cColTitle.Tags.Append(BaseApp.GetString("In corso"), enStringContent.Clean)

                                Case enSearchEngineRunningState.Aborting
                                    Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_spinner, cColTitle, "fa-spin")
                                    End Using
                                    cColTitle.Tags.Append(BaseApp.GetString("Annullamento in corso"), enStringContent.Clean)

                                Case enSearchEngineRunningState.Ended
                                    Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_check_circle, cColTitle)
                                    End Using
                                    cColTitle.Tags.Append(BaseApp.GetString("Terminata"), enStringContent.Clean)

                                Case enSearchEngineRunningState.Aborted
                                    Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle, cColTitle)
                                    End Using
                                    cColTitle.Tags.Append(BaseApp.GetString("Annullata dall'utente"), enStringContent.Clean)

                                Case Else
                                    Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle, cColTitle)
                                    End Using
                                    cColTitle.Tags.Append(BaseApp.GetString("Annullata da un errore"), enStringContent.Clean)

                            End Select

                            ' The state line is followed by a line break and then two spans whose
                            ' ids are derived from the engine name, one for the count and one for
                            ' the latest indicator text.
                            cColTitle.Tags.AppendLine()

                            Using tagSpan As New tagSpan(cColTitle, String.Empty, String.Format(SEARCH_ARRAY_COUNT_PANEL_SMALL_MASK, cSearchEngine.Name))
                                ' Exactly one result uses the singular text. Zero and every other
                                ' count use the "{0} elementi trovati" format.
                                If iResultsCount = 1 Then
                                    tagSpan.Tags.Append(BaseApp.GetString("Un elemento trovato"), enStringContent.Clean)
                                Else
                                    tagSpan.Tags.Append(BaseApp.GetStringFormat("{0} elementi trovati", iResultsCount), enStringContent.Clean)
                                End If
                            End Using

                            Using tagSpan As New tagSpan(cColTitle, String.Empty, String.Format(SEARCH_ARRAY_INDICATE_MASK, cSearchEngine.Name))
                                ' With no LastIndicate the span is still written, but empty.
                                If Not String.IsNullOrEmpty(cSearchEngine.LastIndicate) Then
                                    tagSpan.Tags.Append(String.Concat(" - ", cSearchEngine.LastIndicate), enStringContent.Clean)
                                End If
                            End Using

                        End Using

                        Using cColButtons As New tagTd(cTagTRow)
                            Using buttonApri As New tagBsButton(0, 2, 16, cColButtons, New clNavajoTagAttribute() {New clNavajoTagAttribute("onclick", jsNavigate)})
                                Using New tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_folder_open, buttonApri)
                                End Using
                                buttonApri.Tags.Append(BaseApp.GetString("Apri"), enStringContent.Clean)
                            End Using
                            cColButtons.Tags.AppendLine()
                            ' Created for its side effect of being added under cColButtons. The
                            ' Using closes it immediately.
                            Using proGetSearchActionButton(cColButtons, cSearchEngine, 16)
                            End Using
                        End Using

                    End Using

                    ' Advanced after each row so the next search gets the next number.
                    iCountItems += 1

                Next cSearchEngine
            End Using

        End Using

    End Sub

#End Region

#End Region

#Region "Protected"

    ''' <summary>
    ''' Writes a "ratings" paragraph with a score from 1 to 5 in half steps and five star icons,
    ''' from this result's count measured against the engine's average count per result.
    ''' </summary>
    Protected Overridable Sub proGenerateSearchPageResultCardStars(ByRef cParentTag As INavajoTag, iOccorrenze As Integer, iOccorrenzeTot As Integer, iTot As Integer)
        ' The average count per result, for example 50 total occurrences over 100 results gives
        ' 0.5.
        Dim sglPercent As Single = iOccorrenzeTot / iTot
        ' The row's count is scaled against that average. With an average of 0.5, a count of 1
        ' gives ceiling(1 × 20 / 0.5) = 40.
        Dim sglPercentRange As Integer = Math.Ceiling(iOccorrenze * 20 / sglPercent)
        Dim i As Integer

        Const DIV_DIVIDER As Integer = 10

        ' Clamped to 10..50, so the shown score never drops below 1 or goes above 5.
        If sglPercentRange < 10 Then sglPercentRange = 10
        If sglPercentRange > 50 Then sglPercentRange = 50

        Using tagBsP As New tagP(cParentTag, "ratings")

            ' Integer division with "/" yields a Double in Visual Basic, so 25 is shown as 2.5.
            tagBsP.Tags.Append(sglPercentRange / DIV_DIVIDER, enStringContent.Clean)

            ' Five passes, one per star, at thresholds 10, 20, 30, 40 and 50.
            For i = 10 To 50 Step 10
                Const iStar As Integer = 61445
                Const iStarHalf As Integer = 61731
                Const iStarEmpty As Integer = 61446

                ' How much of this star is covered. For a range of 25: star 1 gives 25 (full),
                ' star 2 gives 15 (full), star 3 gives 5 (half), and stars 4 and 5 give −5 and −15
                ' (empty).
                Dim iRightLimit As Integer = sglPercentRange - i + DIV_DIVIDER
                If iRightLimit >= DIV_DIVIDER Then

                    'STELLINA PIENA
                    Using New tagGnFAwesome(iStar, 9, tagBsP)
                    End Using

                ElseIf iRightLimit >= 5 Then

                    'STELLINA MEZZA PIENA
                    Using New tagGnFAwesome(iStarHalf, 9, tagBsP)
                    End Using

                Else

                    'STELLINA VUOTA
                    Using New tagGnFAwesome(iStarEmpty, 9, tagBsP)
                    End Using

                End If

            Next i

        End Using

    End Sub

    ''' <summary>
    ''' Builds a button that opens the "#confirmActionModal" dialog and passes the searched text,
    ''' the engine name and an action as data attributes. Running states get "stop", and every other
    ''' state gets "delete". The button is attached to cParentTag, which may be Nothing, and is
    ''' returned to the caller.
    ''' </summary>
    Protected Overridable Function proGetSearchActionButton(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, bySize As Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsButtonOptions) As tagBsButton
        Dim iIdIconButton As enSymbolsAwesome = enSymbolsAwesome.none
        Dim sTextButton As String = String.Empty
        ' Starts from the modal's own attributes. The parameters for the dialog are appended after
        ' them.
        Dim colAttributes As New List(Of clNavajoTagAttribute)(jsBsModals.GetAttributes("#confirmActionModal"))

        ' Double quotes are stripped from the searched text before it goes into the attribute
        ' value.
        colAttributes.Add(New clNavajoTagAttribute("data-paraquery", cEngine.SearchedText.Replace("""", String.Empty)))
        colAttributes.Add(New clNavajoTagAttribute("data-paraname", cEngine.Name))

        Select Case cEngine.RunningState

            Case Is <= enSearchEngineRunningState.Aborting
                colAttributes.Add(New clNavajoTagAttribute("data-paraaction", "stop"))
                sTextButton = BaseApp.GetString("Interrompi")
                iIdIconButton = enSymbolsAwesome.fa_times_circle

            Case enSearchEngineRunningState.Ended
                colAttributes.Add(New clNavajoTagAttribute("data-paraaction", "delete"))
                sTextButton = BaseApp.GetString("Elimina")
                iIdIconButton = enSymbolsAwesome.fa_trash

            ' Ended and the remaining states produce the same delete button. They are listed
            ' separately, but nothing differs between the two branches.
            Case Else
                colAttributes.Add(New clNavajoTagAttribute("data-paraaction", "delete"))
                sTextButton = BaseApp.GetString("Elimina")
                iIdIconButton = enSymbolsAwesome.fa_trash

        End Select

        Dim cBsButton As New tagBsButton(0, 6, bySize, cParentTag, String.Empty, String.Empty, String.Empty, colAttributes.ToArray)
        Dim cButtonAwesome As New tagGnFAwesome(iIdIconButton)
        cBsButton.Tags.Add(cButtonAwesome)
        cBsButton.Tags.Append(sTextButton, enStringContent.Clean)

        Return cBsButton

    End Function

#End Region

#Region "New"

    ''' <summary>
    ''' Passes the server object on to the base constructor.
    ''' </summary>
    Public Sub New(ByRef cParentNEW As clNavajoFakeWebServer)
        MyBase.New(cParentNEW)
    End Sub

#End Region

End Class
End Namespace
