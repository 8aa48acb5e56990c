' Runs text searches in the background and feeds their progress into nodes of pages served by
' Parent. StartSearchTask picks a DataSet or SQL engine, adds it to an ArrayList kept in
' Parent.Library under SEARCH_ARRAY, and starts a BackgroundWorker whose DoWork calls the engine's
' Search. The engine's events arrive in the handlers below, which turn them into ReportProgress
' calls. Each percentage code is an index into the node-id array built by proGetIDArray, so the
' codes and that array must stay in step. Each handler pushes HTML only when the page shown in
' Parent.Chronology is this search's results page or the manage page. Subclasses build all of the
' markup through the MustOverride Generate methods.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.LINQ
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Core.WinManager

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets


Namespace UI.Managers
    ''' <summary>
    ''' Base for search managers bound to one clNavajoFakeWebServer. A search is identified by the
    ''' Guid string from StartSearchTask. That same string is the engine's Name, the background
    ''' task's key and the {0} in every node-id mask, so all three lookups depend on it.
    ''' </summary>
    Public MustInherit Class absSearchEngineManager
        Implements IDisposable


#Region " Constants "

        ''' <summary>
        ''' Library key under which the ArrayList of every started engine is kept. DeleteSearchTask
        ''' is the only member here that removes entries from that list.
        ''' </summary>
        Public Const SEARCH_ARRAY As String = "search.array"
        ''' <summary>
        ''' Masks for the ids of page nodes. {0} receives the search name, and the PAGES and RESULT
        ''' masks also take a {1} part. proGetIDArray turns them into the array that the progress
        ''' codes index.
        ''' </summary>
        Public Const SEARCH_ARRAY_COUNT_MASK As String = "search.array.{0}.count"
        Public Const SEARCH_ARRAY_COUNT_PANEL_MASK As String = "search.array.{0}.count.panel"
        Public Const SEARCH_ARRAY_COUNT_PANEL_SMALL_MASK As String = "search.array.{0}.count.panel-small"
        Public Const SEARCH_ARRAY_TABS_MASK As String = "search.array.{0}.tabs"
        Public Const SEARCH_ARRAY_PAGES_MASK As String = "search.array.{0}.pages.{1}"
        Public Const SEARCH_ARRAY_INDICATE_MASK As String = "search.array.{0}.indicate"
        Public Const SEARCH_ARRAY_BANNER_MASK As String = "search.array.{0}.banner"
        Public Const SEARCH_ARRAY_TABS_CONTENT_MASK As String = "search.array.{0}.tabs.content"
        Public Const SEARCH_ARRAY_RESULT_MASK As String = "search.array.{0}.result.{1}"
        ''' <summary>
        ''' Page size for the paging arithmetic in SearchEngine_AppendingResult. For example, 45
        ''' rows give Math.Ceiling(45 / 21) = 3 pages.
        ''' </summary>
        Protected Const RESULTS_PER_PAGE As Integer = 21

#End Region

#Region " Properties "

        ''' <summary>
        ''' Backing field for Parent, set by the constructor. Every Library, task, URL and
        ''' HTML-refresh call in this class goes through it.
        ''' </summary>
        Private cParent As clNavajoFakeWebServer
        ''' <summary>
        ''' Subclasses may override it or replace it through the protected setter, and all later
        ''' calls then use the new server.
        ''' </summary>
        Public Overridable Property Parent As clNavajoFakeWebServer
            Get
                Return cParent
            End Get
            Protected Set(value As clNavajoFakeWebServer)
                cParent = value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns the new search's name, or String.Empty when any step throws. A caller must treat
        ''' the empty string as "not started". If sSearchQuery is null or empty, the text comes from
        ''' CEMApp.SearchQuery instead.
        ''' </summary>
        Public Overridable Function StartSearchTask(sSearchQuery As String) As String
            ' A fresh Guid string names the engine, the background task and the node ids, so
            ' concurrent searches never share ids.
            Dim sName As String = Guid.NewGuid().ToString()

            Try
                Dim cCurr As CEMApp = BaseApp(Of CEMApp).Current

                Dim cEngine As absSearchEngine
                ' The CurrentDocument scope searches the consumer's in-memory DataSource. Every
                ' other scope queries SQL through the connection registered for
                ' "clSQLSearchEngine".
                If cCurr.SearchScope = CEMApp.enSearchScope.CurrentDocument Then
                    cEngine = New clDataSetSearchEngine(cCurr.SearchConsumer.ConsumerDataSource, sName)
                Else
                    cEngine = New clSQLSearchEngine(BaseApp.Current.ConnectionMan.MyConnection("clSQLSearchEngine").ConnectionString, sName)
                End If
                ' Formats the engine uses for matched text and for description lines. Both produce
                ' HTML that is later placed inside page nodes.
                cEngine.ResultFormatMask = "<kbd>{0}</kbd>"
                cEngine.DescriptionMask = "<br><b>{0}</b>: {1}"
                cEngine.SearchedText = If(String.IsNullOrEmpty(sSearchQuery), cCurr.SearchQuery, sSearchQuery)
                ' Table criteria apply only in TableSelection scope. With no tables, GetSearchScopeDS
                ' reports the whole database.
                If cCurr.SearchScope = CEMApp.enSearchScope.TableSelection AndAlso cCurr.SearchTableList IsNot Nothing AndAlso cCurr.SearchTableList.Count > 0 Then
                    For Each sTable As String In cCurr.SearchTableList
                        cEngine.CriteriaTables.Add(sTable)
                    Next
                End If

                ' Adds the engine to the shared list, creating it if absent. A value that is not
                ' an ArrayList is replaced by a new list, which drops whatever was stored there.
                Dim oSearchArray As Object = Parent.Library(SEARCH_ARRAY)
                If oSearchArray IsNot Nothing AndAlso TypeOf oSearchArray Is ArrayList Then
                    Dim cSearchArray As ArrayList = CType(oSearchArray, ArrayList)
                    cSearchArray.Add(cEngine)
                Else
                    Parent.Library(SEARCH_ARRAY) = New ArrayList({cEngine})
                End If

                ' The lambda below captures this array. Progress code n refreshes asIDArray(n),
                ' with the exceptions handled in the lambda.
                Dim asIDArray() As String = proGetIDArray(sName)

                Dim task As BackgroundWorker = Parent.BackgroundTasks.AddTask(sName, AddressOf SearchTask_DoWork, Sub(sender As Object, e As ProgressChangedEventArgs)
                                                                                                                      ' Update Tab Content!
                                                                                                                      Dim sValue As String = If(e.UserState Is Nothing, String.Empty, e.UserState.ToString())
                                                                                                                      ' Codes 2 (tabs) and 6 (banner) swap the node's
                                                                                                                      ' outer HTML rather than its content. Code 5 updates
                                                                                                                      ' the indicator and 7 the tabs content. Codes 0, 1,
                                                                                                                      ' 3 and 4 update the counters and the top and bottom
                                                                                                                      ' pagers.
                                                                                                                      If e.ProgressPercentage = 2 OrElse e.ProgressPercentage = 6 Then
                                                                                                                          Parent.OnRefreshingNodeOuterHTML(asIDArray(e.ProgressPercentage), sValue)
                                                                                                                      ElseIf e.ProgressPercentage >= 8 Then
                                                                                                                          Dim iLimit As Integer = e.ProgressPercentage - 8
                                                                                                                          Dim sHTML As String = String.Format(asIDArray(8), e.ProgressPercentage.ToString())
                                                                                                                          Parent.OnRefreshingNodeInnerHTML(sHTML, sValue)
                                                                                                                      Else
                                                                                                                          Parent.OnRefreshingNodeInnerHTML(asIDArray(e.ProgressPercentage), sValue)
                                                                                                                      End If
                                                                                                                  End Sub, Nothing)
                ' The engine is handed over as e.Argument, which SearchTask_DoWork checks before
                ' it searches.
                task.RunWorkerAsync(cEngine)
            Catch ex As Exception
                ' Non gestisce l'errore perchè nessuno saprebbe cosa farci
                sName = String.Empty
            End Try

            Return sName
        End Function
        ''' <summary>
        ''' Returns True once cancellation has been requested for the named task. It returns False
        ''' when no task has that name or the call throws, for instance when the worker does not
        ''' support cancellation. The handlers see CancellationPending and set e.Cancel, but the
        ''' engine stays in SEARCH_ARRAY until DeleteSearchTask removes it.
        ''' </summary>
        Public Overridable Function StopSearchTask(sName As String) As Boolean
            Dim bOK As Boolean = False
            Try
                Dim cTask As BackgroundWorker = Parent.BackgroundTasks.Task(sName)
                If cTask IsNot Nothing Then
                    cTask.CancelAsync()
                    bOK = True
                End If
            Catch ex As Exception
                bOK = False
            Finally
                If bOK Then
                    ' Clears the cached sidebar entry so the sidebar is rebuilt to reflect the
                    ' changed search.
                    Parent.Library("/home/*.*:SidebarMenu") = Nothing
                End If
            End Try
            Return bOK
        End Function
        ''' <summary>
        ''' Removes the first engine in SEARCH_ARRAY whose Name equals sName and returns True. It
        ''' does not cancel the engine's background task. It returns False when the list is missing,
        ''' nothing matches or an exception occurs.
        ''' </summary>
        Public Overridable Function DeleteSearchTask(sName As String) As Boolean
            Dim bOK As Boolean = False
            Try
                Dim oSearchArray As Object = Parent.Library(SEARCH_ARRAY)
                If oSearchArray IsNot Nothing AndAlso TypeOf oSearchArray Is ArrayList Then
                    Dim cSearchArray As ArrayList = CType(oSearchArray, ArrayList)

                    ' Integer.MinValue marks "not found", so the index >= 0 test below only passes
                    ' after a real match.
                    Dim iIndex As Integer = Integer.MinValue
                    For iScan As Integer = 0 To cSearchArray.Count - 1
                        Dim oItem As Object = cSearchArray(iScan)
                        If oItem IsNot Nothing AndAlso TypeOf oItem Is absSearchEngine Then
                            Dim cItem As absSearchEngine = CType(oItem, absSearchEngine)
                            If cItem.Name = sName Then
                                iIndex = iScan
                                Exit For
                            End If
                        End If
                    Next
                    If iIndex >= 0 Then
                        cSearchArray.RemoveAt(iIndex)
                        bOK = True
                    End If
                End If
            Catch ex As Exception
                bOK = False
            Finally
                If bOK Then
                    Parent.Library("/home/*.*:SidebarMenu") = Nothing
                End If
            End Try
            Return bOK
        End Function

        ''' <summary>
        ''' Gives a localised label for where the engine searched. A DataSet engine gives the
        ''' document label. A SQL engine gives the selected-tables label when CriteriaTables is
        ''' non-empty, otherwise the whole-database label. A null engine or an exception yields
        ''' String.Empty.
        ''' </summary>
        Public Function GetSearchScopeDS(ByRef cEngine As absSearchEngine) As String
            Dim sScope As String = String.Empty
            Try
                If cEngine IsNot Nothing Then
                    If TypeOf cEngine Is clDataSetSearchEngine Then
                        sScope = BaseApp.GetString("Nel documento selezionato")
                    ElseIf cEngine.CriteriaTables.Count > 0 Then
                        sScope = BaseApp.GetString("Nelle tabelle selezionate")
                    Else
                        sScope = BaseApp.GetString("In tutto il database")
                    End If
                End If
            Catch ex As Exception
                sScope = String.Empty
            End Try
            Return sScope
        End Function

        ''' <summary>
        ''' The convenience overloads below only forward to the MustOverride forms. The defaults are
        ''' page 0, an empty filter and a Nothing row, and implementers decide what those defaults
        ''' mean.
        ''' </summary>
        Public Overridable Sub GenerateSearchDropDownFilterCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
            GenerateSearchDropDownFilterCounter(cParentTag, cEngine, String.Empty, Nothing)
        End Sub
        Public MustOverride Sub GenerateSearchDropDownFilterCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, sFilter As String, ByRef rowCurrent As DataRow)
        Public Overridable Sub GenerateSearchDropDownFilterCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, sFilter As String)
            GenerateSearchDropDownFilterCounter(cParentTag, cEngine, sFilter, Nothing)
        End Sub
        Public MustOverride Sub GenerateSearchPageCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer, sFilter As String)
        Public Overridable Sub GenerateSearchPageCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
            GenerateSearchPageCounter(cParentTag, cEngine, 0, String.Empty)
        End Sub
        Public Overridable Sub GenerateSearchPageCounter(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer)
            GenerateSearchPageCounter(cParentTag, cEngine, iPage, String.Empty)
        End Sub
        Public MustOverride Sub GenerateSearchPageResults(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer, sFilter As String)
        Public Overridable Sub GenerateSearchPageResults(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
            GenerateSearchPageResults(cParentTag, cEngine, 0, String.Empty)
        End Sub
        Public Overridable Sub GenerateSearchPageResults(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer)
            GenerateSearchPageResults(cParentTag, cEngine, iPage, String.Empty)
        End Sub
        Public MustOverride Sub GenerateSearchPageResultItem(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, ByRef rowResult As DataRow)
        Public Overridable Sub GenerateSearchPageResultItem(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
            GenerateSearchPageResultItem(cParentTag, cEngine, Nothing)
        End Sub
        Public MustOverride Sub GenerateSearchPageResultsCardDeck(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer, sFilter As String)
        Public Overridable Sub GenerateSearchPageResultsCardDeck(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
            GenerateSearchPageResultsCardDeck(cParentTag, cEngine, 0, String.Empty)
        End Sub
        Public Overridable Sub GenerateSearchPageResultsCardDeck(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, iPage As Integer)
            GenerateSearchPageResultsCardDeck(cParentTag, cEngine, iPage, String.Empty)
        End Sub
        Public MustOverride Sub GenerateSearchPageResultCard(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine, rowResult As DataRow)
        Public Overridable Sub GenerateSearchPageResultCard(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
            GenerateSearchPageResultCard(cParentTag, cEngine, Nothing)
        End Sub
        Public MustOverride Sub GenerateSearchPageNoResultsJumbotron(ByRef cParentTag As INavajoTag, ByRef cEngine As absSearchEngine)
        Public Overridable Sub GenerateSearchPageNoResultsJumbotron(ByRef cParentTag As INavajoTag)
            ' Passes a typed Nothing so the call reaches the MustOverride two-argument form, with
            ' no engine available.
            GenerateSearchPageNoResultsJumbotron(cParentTag, DirectCast(Nothing, absSearchEngine))
        End Sub
        Public MustOverride Sub GenerateSearchPanelGroups(ByRef cParentTag As INavajoTag)
        Public MustOverride Function GenerateSearchBannerContent(ByRef cEngine As absSearchEngine) As tagBsDivAlert

#End Region

#Region " Helper "

        ''' <summary>
        ''' The order is the progress-code protocol: 0 count, 1 small count panel, 2 tabs, 3 top
        ''' pages, 4 bottom pages, 5 indicator, 6 banner, 7 tabs content, 8 result mask. For name
        ''' "n", index 3 is "search.array.n.pages.top". Index 8 keeps a literal "{0}" for a second
        ''' String.Format. SEARCH_ARRAY_COUNT_PANEL_MASK is not in this array.
        ''' </summary>
        Protected Overridable Function proGetIDArray(sName As String) As String()
            Return New String() {
                String.Format(SEARCH_ARRAY_COUNT_MASK, sName),
                String.Format(SEARCH_ARRAY_COUNT_PANEL_SMALL_MASK, sName),
                String.Format(SEARCH_ARRAY_TABS_MASK, sName),
                String.Format(SEARCH_ARRAY_PAGES_MASK, sName, "top"),
                String.Format(SEARCH_ARRAY_PAGES_MASK, sName, "bottom"),
                String.Format(SEARCH_ARRAY_INDICATE_MASK, sName),
                String.Format(SEARCH_ARRAY_BANNER_MASK, sName),
                String.Format(SEARCH_ARRAY_TABS_CONTENT_MASK, sName),
                String.Format(SEARCH_ARRAY_RESULT_MASK, sName, "{0}")
            }
        End Function
        ''' <summary>
        ''' Returns (name, page, filter) only when the current URL is /home/search/results.html with
        ''' a non-empty query. Otherwise it returns Nothing, which handlers read as "this search is
        ''' not shown". For "?name=n&amp;page=2" the result is ("n", 2, ""). Missing keys give "", 0
        ''' and "".
        ''' </summary>
        Protected Overridable Function proGetCurrentResultPageParameters() As Tuple(Of String, Integer, String)
            Dim cResult As Tuple(Of String, Integer, String) = Nothing
            Try
                Dim uri As System.Uri = Parent.Chronology.CurrentURL
                If uri IsNot Nothing AndAlso Not String.IsNullOrEmpty(uri.Query) AndAlso uri.LocalPath = "/home/search/results.html" Then
                    Dim dicQuery As Dictionary(Of String, String) = Parent.GetURLQueryParameters(uri.Query)
                    If dicQuery IsNot Nothing Then
                        Dim sName As String = String.Empty
                        Dim iPage As Integer = 0
                        Dim sFilter As String = String.Empty
                        If dicQuery.ContainsKey("name") Then
                            sName = dicQuery("name")
                        End If
                        If dicQuery.ContainsKey("page") Then
                            ' A non-numeric page value makes CType throw, and the Catch then
                            ' returns Nothing for the whole query.
                            iPage = CType(dicQuery("page"), Integer)
                        End If
                        If dicQuery.ContainsKey("filter") Then
                            sFilter = dicQuery("filter")
                        End If

                        cResult = New Tuple(Of String, Integer, String)(sName, iPage, sFilter)
                    End If
                End If
            Catch ex As Exception
                cResult = Nothing
            End Try
            Return cResult
        End Function
        ''' <summary>
        ''' Opens the form or tree node behind a search result row. Rows carry Tabella, Chiave and
        ''' an optional ChiaveParent. A table name not listed below does nothing. Any exception,
        ''' such as a DBNull table name or a missing column, is logged and nothing is opened.
        ''' </summary>
        Protected Overridable Sub proOpenResultItem(rowResult As DataRow)
            Dim cOpen As Events.OpenFormEventArgs = Nothing
            Try
                Dim sTable As String = CType(rowResult("Tabella"), String)
                Dim gGuid As Guid = CType(rowResult("Chiave"), Guid)
                ' A null ChiaveParent becomes Guid.Empty, and the cases below then pass that empty
                ' Guid on.
                Dim gGuidParent As Guid = If(rowResult.IsNull("ChiaveParent"), Guid.Empty, CType(rowResult("ChiaveParent"), Guid))

                ' Cases are matched on the lower-cased name, while the original sTable is passed
                ' on to the forms.
                Select Case sTable.ToLowerInvariant()

                    Case "azienda", "progetto", "norma", "checklist"
                        Dim sTableDS As String = CType(rowResult("TabellaDS"), String)

                        Dim sTitle As String = BaseApp.GetStringFormat("Gestione {0}", sTableDS)
                        Dim dicParams As New Dictionary(Of String, Object) From {
                            {enDefaultParameters.title.ToString, sTitle},
                            {enDefaultParameters.subtitle.ToString, BaseApp.GetString("Tutti gli elementi")},
                            {"GUIDSEL", gGuid}
                        }

                        Dim sFilter As String = String.Empty
                        ' These comparisons are case-sensitive, so only the exact spellings
                        ' "Norma" and "Checklist" get a Tipo filter. Rows spelled any other way
                        ' open unfiltered.
                        If sTable = "Norma" Then
                            sFilter = " Tipo <> 'CKL' "
                        ElseIf sTable = "Checklist" Then
                            sFilter = " Tipo = 'CKL' "
                        End If

                        ' Opens the table's management form with the hit preselected through
                        ' GUIDSEL.
                        cOpen = New OpenManFormEventArgs(sTable, String.Empty, sFilter, dicParams)
                    Case "macchina", "fascicolotecnico"
                        ' These entries are shown by selecting them in the tree, so cOpen stays
                        ' Nothing and no form is opened.
                        FormManager(Of WinManager).Current.EnsureVisibleInTree(sTable, gGuid)

                    Case "docftmcdato"
                        Dim dicParams As New Dictionary(Of String, Object) From {
                           {enDefaultParameters.guid.ToString(), gGuid}
                        }
                        ' A data row opens its parent docFTMC document, and the guid parameter
                        ' points at the row itself.
                        cOpen = New OpenDocFormEventArgs("docFTMC", gGuidParent, dicParams)

                    Case "docftvrscheda"
                        ' A scheda row's ChiaveParent already holds the technical file's Guid.
                        FormManager(Of WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", gGuidParent)

                    Case "docftvrschedaar"
                        ' An AR row's parent is a scheda, so one lookup resolves the scheda to its
                        ' technical file.
                        Dim gGuidDoc As Guid = proGetVRGUID(gGuidParent)
                        FormManager(Of WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", gGuidDoc)

                    Case "docftvrschedaarcampo"
                        ' A field row needs two lookups: field to AR, AR to scheda, then scheda to
                        ' technical file. A failed lookup yields Guid.Empty.
                        Dim gGuidVRScheda As Guid = proGetVRSchedaGUID(gGuidParent)
                        Dim gGuidDoc As Guid = proGetVRGUID(gGuidVRScheda)
                        FormManager(Of WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", gGuidDoc)

                    Case "requisito"
                        ' Carimento su form norma
                        Dim dicParams As New Dictionary(Of String, Object) From {
                            {enDefaultParameters.guid.ToString(), gGuid}
                        }
                        cOpen = New OpenDocFormEventArgs("Norma", gGuidParent, dicParams)

                    Case "docftdc", "docftdf", "docftmc", "docftvr"
                        cOpen = New OpenDocFormEventArgs(sTable, gGuid)

                    Case "docftdcdato"
                        Dim dicParams As New Dictionary(Of String, Object) From {
                           {enDefaultParameters.guid.ToString(), gGuid}
                        }
                        cOpen = New OpenDocFormEventArgs("docFTDC", gGuidParent, dicParams)

                    Case "norcartello", "norpericolo"
                        Dim dicParams As New Dictionary(Of String, Object) From {
                           {enDefaultParameters.guid.ToString(), gGuid}
                        }
                        ' Opened with an empty parent Guid. The row's own Guid is given only
                        ' through the guid parameter.
                        cOpen = New OpenDocFormEventArgs(sTable, Guid.Empty, dicParams)

                End Select
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append("SearchEngine", ex)
                cOpen = Nothing
            Finally
                If cOpen IsNot Nothing Then
                    ' Opening happens in Finally, only when a case built arguments and no
                    ' exception cleared them.
                    FormManager.Current.Open(cOpen)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Resolves a scheda Guid to its technical file's Guid (GUIDP_DOC). The row is loaded
        ''' through the "GetScheda" command when it is absent from the local DataSet. The method
        ''' returns Guid.Empty when the row is not found or loading throws, and the exception is
        ''' logged.
        ''' </summary>
        Protected Overridable Function proGetVRGUID(gGUIDScheda As Guid) As Guid
            Dim gGUIDDoc As Guid = Guid.Empty

            Try
                Dim dtFactory As New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
                Dim dsData As New cemfuDataSet
                Dim rowVRScheda As cemfuDataSet.docFTVRSchedaRow = dsData.docFTVRScheda.FindByGUID(gGUIDScheda)
                If rowVRScheda Is Nothing Then
                    Dim cDTOData As IDataObject(Of DataSet) = dtFactory.Create(Of DataSet)("docFTVRScheda")
                    Using cParams As New DataObjectCommand("GetScheda", gGUIDScheda, {"docFTVRScheda", "Statistiche"})
                        cParams.KeyType = enKeyType.Item
                        ' ClearBeforeFill = False keeps rows already in dsData when the command
                        ' fills it.
                        cParams.LoadParameters("docFTVRScheda").ClearBeforeFill = False
                        cDTOData.Fill(dsData, cParams)
                    End Using
                    rowVRScheda = dsData.docFTVRScheda.FindByGUID(gGUIDScheda)
                End If
                If rowVRScheda IsNot Nothing Then
                    gGUIDDoc = rowVRScheda.GUIDP_DOC
                End If
            Catch ex As Exception
                gGUIDDoc = Guid.Empty
                BaseApp.Current.GlobalLogger.Append("SearchEngine", ex)
            End Try

            Return gGUIDDoc
        End Function
        ''' <summary>
        ''' Resolves an AR Guid to its scheda's Guid (GUIDP_VRScheda) through the "GetAR" command.
        ''' Loading, the not-found result of Guid.Empty and logging follow the same pattern as
        ''' proGetVRGUID.
        ''' </summary>
        Protected Overridable Function proGetVRSchedaGUID(gGUIDAR As Guid) As Guid
            Dim gGUIDScheda As Guid = Guid.Empty

            Try
                Dim dtFactory As New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
                Dim dsData As New cemfuDataSet
                Dim rowSchedaAR As cemfuDataSet.docFTVRSchedaARRow = dsData.docFTVRSchedaAR.FindByGUID(gGUIDAR)
                If rowSchedaAR Is Nothing Then
                    Dim cDTOData As IDataObject(Of DataSet) = dtFactory.Create(Of DataSet)("docFTVRSchedaAR")
                    Using cParams As New DataObjectCommand("GetAR", gGUIDAR, {"docFTVRSchedaAR", "Statistiche"})
                        cParams.KeyType = enKeyType.Item
                        cParams.LoadParameters("docFTVRSchedaAR").ClearBeforeFill = False
                        cDTOData.Fill(dsData, cParams)
                    End Using
                    rowSchedaAR = dsData.docFTVRSchedaAR.FindByGUID(gGUIDAR)
                End If
                If rowSchedaAR IsNot Nothing Then
                    gGUIDScheda = rowSchedaAR.GUIDP_VRScheda
                End If
            Catch ex As Exception
                gGUIDScheda = Guid.Empty
                BaseApp.Current.GlobalLogger.Append("SearchEngine", ex)
            End Try

            Return gGUIDScheda
        End Function
        ''' <summary>
        ''' Runs on the worker thread. Only RunningStateChanged is attached before Search starts,
        ''' and that handler attaches the result and indicator handlers once the engine reports
        ''' Running. An argument that is not an engine cancels the task without searching.
        ''' </summary>
        Protected Overridable Sub SearchTask_DoWork(sender As Object, e As DoWorkEventArgs)
            Dim cTask As BackgroundWorker = CType(sender, BackgroundWorker)

            If e.Argument IsNot Nothing AndAlso TypeOf e.Argument Is absSearchEngine Then
                Dim cEngine As absSearchEngine = CType(e.Argument, absSearchEngine)

                Try
                    ' Drops the cached sidebar so that it reflects the new search.
                    Parent.Library("/home/*.*:SidebarMenu") = Nothing

                    AddHandler cEngine.RunningStateChanged, AddressOf Me.SearchEngine_RunningStateChanged
                    cEngine.Search()
                Catch ex As Exception
                    ' Ha un'eccezzione, lo blocco e chiedo di fermare il task!
                    e.Cancel = True
                    ' Setting e.Cancel makes the worker's completion report Cancelled. The
                    ' engine's state is marked as ended with exceptions.
                    cEngine.RunningState = enSearchEngineRunningState.EndedWithExceptions
                Finally
                    ' All four handlers are detached whatever path Search took. Removing a handler
                    ' that is not attached does nothing, so this is harmless after
                    ' RunningStateChanged has already removed them.
                    RemoveHandler cEngine.AppendingResult, AddressOf Me.SearchEngine_AppendingResult
                    RemoveHandler cEngine.AppendingResultCount, AddressOf Me.SearchEngine_AppendingResultCount
                    RemoveHandler cEngine.ChangingIndicate, AddressOf Me.SearchEngine_ChangingIndicate
                    RemoveHandler cEngine.RunningStateChanged, AddressOf Me.SearchEngine_RunningStateChanged

                    ' The shown page is read on the thread that shows the pages, once the navigation
                    ' under way there (the manager page handing on to this search's results page)
                    ' has put its page in the chronology: a search that ends while its results page
                    ' is being built still reloads it.
                    If Global.Jallavik.Framework.UI.clThreadSafeCalls.InvokeRequired Then
                        Global.Jallavik.Framework.UI.clThreadSafeCalls.Invoke(New Action(Of absSearchEngine)(AddressOf proReloadSearchPage), cEngine)
                    Else
                        proReloadSearchPage(cEngine)
                    End If
                End Try
            Else
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Reloads the shown page only when it depends on this search. The search's own results
        ''' page reloads only in the Ended state, so other end states leave it as is. The manage
        ''' page reloads whatever the state. Any other page is left untouched.
        ''' </summary>
        Private Sub proReloadSearchPage(cEngine As absSearchEngine)
            Dim params As Tuple(Of String, Integer, String) = proGetCurrentResultPageParameters()
            If params IsNot Nothing AndAlso params.Item1 = cEngine.Name Then
                ' E' la stessa che sto visualizzando, valuto se deve essere ricaricata in base allo stato!
                If cEngine.RunningState = enSearchEngineRunningState.Ended Then
                    Parent.ReloadCurrentPage()
                End If
            Else
                Dim uri As System.Uri = Parent.Chronology.CurrentURL
                If uri IsNot Nothing AndAlso uri.LocalPath = "/home/search/manage.html" Then
                    ' Se mi trovo nella pagina di data-bound, aggiorna i nodi!
                    Parent.ReloadCurrentPage()
                End If
            End If
        End Sub

#End Region

#Region " Handlers "

        ''' <summary>
        ''' Pushes the engine's indicator text to node 5 as " - text", and only while the manage
        ''' page is shown. A missing task or pending cancellation sets e.Cancel so the engine sees
        ''' the change refused. Any exception, including one from a null sender, is swallowed.
        ''' </summary>
        Private Sub SearchEngine_ChangingIndicate(sender As Object, e As CancelEventArgs(Of String))
            If Not e.Cancel Then
                Try
                    ' Intercetta la modifica dell'indicatore di progresso
                    ' e lo forza nella pagina di ricerca avanzata
                    Dim uri As System.Uri = Parent.Chronology.CurrentURL

                    Dim cEngine As absSearchEngine = CType(sender, absSearchEngine)

                    Dim cTask As BackgroundWorker = CType(Parent.BackgroundTasks.Task(cEngine.Name), BackgroundWorker)
                    If cTask IsNot Nothing AndAlso Not cTask.CancellationPending Then
                        If uri IsNot Nothing AndAlso uri.LocalPath = "/home/search/manage.html" AndAlso sender IsNot Nothing AndAlso TypeOf sender Is absSearchEngine Then
                            If Not String.IsNullOrEmpty(e.Value) Then
                                ' ReportProgress raises ProgressChanged on the context that
                                ' started the worker, where the lambda in StartSearchTask writes
                                ' the HTML.
                                cTask.ReportProgress(5, " - " & e.Value)
                            Else
                                cTask.ReportProgress(5, String.Empty)
                            End If
                        End If
                    Else
                        ' Non può più modificare lo stato, ha un task morto!
                        e.Cancel = True
                    End If
                Catch ex As Exception
                    ' Nessuna gestione dell'errore (ignora l'indicator)
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Rebuilds the filter drop-down from the appended row and sends it as code 2, which
        ''' replaces the tabs node's outer HTML. This happens only when this search's results page
        ''' is shown.
        ''' </summary>
        Private Sub SearchEngine_AppendingResultCount(sender As Object, e As CancelEventArgs(Of DataRow))
            If Not e.Cancel Then
                Try
                    If sender IsNot Nothing AndAlso TypeOf sender Is absSearchEngine Then
                        Dim cEngine As absSearchEngine = CType(sender, absSearchEngine)

                        Dim cTask As BackgroundWorker = CType(Parent.BackgroundTasks.Task(cEngine.Name), BackgroundWorker)
                        If cTask IsNot Nothing AndAlso Not cTask.CancellationPending Then
                            Dim params As Tuple(Of String, Integer, String) = proGetCurrentResultPageParameters()
                            If params IsNot Nothing AndAlso params.Item1 = cEngine.Name Then
                                Dim sFilter As String = params.Item3

                                Dim cCode As New Text.StringBuilder(1024)
                                Using cFrame As New clNavajoTagContainer(cCode)
                                    Me.GenerateSearchDropDownFilterCounter(cFrame, cEngine, sFilter, e.Value)
                                End Using
                                cTask.ReportProgress(2, cCode.ToString())
                            End If
                        Else
                            ' Non può più modificare lo stato, ha un task morto!
                            e.Cancel = True
                        End If
                    End If
                Catch ex As Exception
                    ' Nessuna gestione dell'errore (append_result è ok)
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Runs for each appended result. It always reports the unfiltered total as code 0 and
        ''' invalidates the sidebar. On this search's results page it also refreshes the count text,
        ''' both pagers and possibly the card deck. On the manage page it refreshes only the count
        ''' text.
        ''' </summary>
        Private Sub SearchEngine_AppendingResult(sender As Object, e As CancelEventArgs(Of DataRow))
            If Not e.Cancel Then
                Try
                    If sender IsNot Nothing AndAlso TypeOf sender Is absSearchEngine Then
                        Dim cEngine As absSearchEngine = CType(sender, absSearchEngine)

                        Dim cTask As BackgroundWorker = CType(Parent.BackgroundTasks.Task(cEngine.Name), BackgroundWorker)
                        If cTask IsNot Nothing AndAlso Not cTask.CancellationPending Then
                            Dim iCount As Integer = cEngine.ResultsTable.Rows.Count
                            cTask.ReportProgress(0, iCount)

                            ' Laterale di ricerca!
                            Me.Parent.Library("/home/*.*:SidebarMenu") = Nothing

                            Dim params As Tuple(Of String, Integer, String) = proGetCurrentResultPageParameters()
                            If params IsNot Nothing AndAlso params.Item1 = cEngine.Name Then
                                Dim sFilter As String = params.Item3

                                Dim oRows As DataTable = cEngine.ResultsTable(sFilter)
                                ' A page of 0 or less means the last page of the filtered rows.
                                ' For example, 45 rows give Math.Ceiling(45 / 21) = 3. A positive
                                ' page from the URL is used as given.
                                Dim iSearchResPages As Integer = CType(If(params.Item2 <= 0, Math.Ceiling(oRows.Rows.Count / RESULTS_PER_PAGE), params.Item2), Integer)
                                ' The count text uses the unfiltered total iCount, not the
                                ' filtered row count.
                                If iCount = 1 Then
                                    cTask.ReportProgress(1, BaseApp.GetString("Un elemento trovato"))
                                Else
                                    cTask.ReportProgress(1, BaseApp.GetStringFormat("{0} elementi trovati", iCount))
                                End If

                                Dim iStart As Integer
                                Dim iEnd As Integer
                                Dim iMax As Integer

                                Dim cCode As New Text.StringBuilder(1024)
                                Using cFrame As New clNavajoTagContainer(cCode)
                                    ' The pager gets the raw URL page, which may be 0, not the
                                    ' computed iSearchResPages. The same markup is sent to both
                                    ' the top pager (3) and the bottom pager (4).
                                    GenerateSearchPageCounter(cFrame, cEngine, params.Item2, sFilter)
                                End Using
                                cTask.ReportProgress(3, cCode.ToString())
                                cTask.ReportProgress(4, cCode.ToString())

                                ' The deck is regenerated only when the last filtered row falls on
                                ' the shown page. With 45 rows and page 3, iStart 42, iEnd 44 and
                                ' iMax 62 pass the test. With page 1, iEnd 44 exceeds iMax 20, so
                                ' it is skipped. With 0 rows and page 0, iStart -21, iEnd -1 and
                                ' iMax -1 pass the test, and the deck is built for page 0.
                                iStart = RESULTS_PER_PAGE * (iSearchResPages - 1)
                                iEnd = oRows.Rows.Count - 1
                                iMax = iStart + RESULTS_PER_PAGE - 1
                                If iEnd >= iStart AndAlso iEnd <= iMax Then
                                    cCode = New Text.StringBuilder(1024)
                                    Using cFrame As New clNavajoTagContainer(cCode)
                                        GenerateSearchPageResultsCardDeck(cFrame, cEngine, iSearchResPages, sFilter)
                                    End Using
                                    cTask.ReportProgress(7, cCode.ToString())
                                End If
                            Else
                                Dim uri As System.Uri = Parent.Chronology.CurrentURL
                                If uri IsNot Nothing AndAlso uri.LocalPath = "/home/search/manage.html" Then
                                    If iCount = 1 Then
                                        cTask.ReportProgress(1, BaseApp.GetString("Un elemento trovato"))
                                    Else
                                        cTask.ReportProgress(1, BaseApp.GetStringFormat("{0} elementi trovati", iCount))
                                    End If
                                End If
                            End If
                        Else
                            ' Non può più modificare lo stato, ha un task morto!
                            e.Cancel = True
                        End If
                    End If
                Catch ex As Exception
                    ' Nessuna gestione dell'errore (append_result è ok)
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Attaches the indicator and result handlers when the engine enters Running. If this
        ''' search's results page is shown and the task is live, it sends the subclass's banner HTML
        ''' as code 6, which replaces the banner node. It detaches handlers in Finally according to
        ''' the new state.
        ''' </summary>
        Private Sub SearchEngine_RunningStateChanged(sender As Object, e As EventArgs)
            If sender IsNot Nothing AndAlso TypeOf sender Is absSearchEngine Then
                Dim cEngine As absSearchEngine = CType(sender, absSearchEngine)
                Try
                    Dim cTask As BackgroundWorker = CType(Parent.BackgroundTasks.Task(cEngine.Name), BackgroundWorker)
                    ' Se lo stato è running
                    If cEngine.RunningState = enSearchEngineRunningState.Running Then
                        AddHandler cEngine.ChangingIndicate, AddressOf Me.SearchEngine_ChangingIndicate
                        AddHandler cEngine.AppendingResult, AddressOf Me.SearchEngine_AppendingResult
                        AddHandler cEngine.AppendingResultCount, AddressOf Me.SearchEngine_AppendingResultCount
                    End If
                    ' Indica il cambiamento dello stato per il banner!
                    If cTask IsNot Nothing AndAlso Not cTask.CancellationPending Then
                        Dim params As Tuple(Of String, Integer, String) = proGetCurrentResultPageParameters()
                        If params IsNot Nothing AndAlso params.Item1 = cEngine.Name Then
                            Dim cBanner As tagBsDivAlert = GenerateSearchBannerContent(cEngine)
                            If cBanner IsNot Nothing Then
                                cTask.ReportProgress(6, cBanner.HTML())
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Nessuna gestione dell'errore
                Finally
                    ' During Aborting only the append handlers are dropped, so the indicator can
                    ' still update. The ElseIf relies on every stopped state sorting at or after
                    ' Ended in the enum.
                    If cEngine.RunningState = enSearchEngineRunningState.Aborting Then
                        RemoveHandler cEngine.AppendingResult, AddressOf Me.SearchEngine_AppendingResult
                        RemoveHandler cEngine.AppendingResultCount, AddressOf Me.SearchEngine_AppendingResultCount
                    ElseIf cEngine.RunningState >= enSearchEngineRunningState.Ended Then
                        RemoveHandler cEngine.AppendingResult, AddressOf Me.SearchEngine_AppendingResult
                        RemoveHandler cEngine.AppendingResultCount, AddressOf Me.SearchEngine_AppendingResultCount
                        RemoveHandler cEngine.ChangingIndicate, AddressOf Me.SearchEngine_ChangingIndicate
                    End If
                End Try
            End If
        End Sub

#End Region

#Region " Costruttore "

        ''' <summary>
        ''' Stores the server that every Library, task, URL and refresh call uses.
        ''' </summary>
        Protected Sub New(ByRef cParentNEW As clNavajoFakeWebServer)
            Me.cParent = cParentNEW
        End Sub
        ''' <summary>
        ''' Records disposal in disposedValue only. No engine, background task or Library entry is
        ''' released here, so running searches continue after Dispose.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
            End If
            Me.disposedValue = True
        End Sub

        Private disposedValue As Boolean ' Rilevare chiamate ridondanti
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
            Dispose(True)
        End Sub

#End Region

    End Class
End Namespace
