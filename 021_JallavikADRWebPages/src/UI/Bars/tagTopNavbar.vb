' Builds a top navigation bar as a tree of tags. The left list holds a sidebar toggle and the
' menu-section step, and the right list holds a news dropdown with a counter badge. The badge and
' the dropdown get their content through provider callbacks, which read the application-wide
' object "{TASK_NAME}.Items" and count it or turn its RSS items into dropdown entries. The
' constructor builds the tags and then finds or creates the scheduler task named TASK_NAME. When
' that task terminates, its handler sends fresh inner HTML for both tags through the engine.
' Dispose detaches that handler and both providers.
Imports Jallavik.ADR.Web.Core
Imports Jallavik.ADR.Web.Pages.AdminLTE.Base
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Enums
Imports Jallavik.ADR.Web.Core.Bootstrap.Components
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Uri

Namespace UI.Bars

    <NAVPage("/*/*.*:TopNavbar", "TopNavbar")>
    Partial Public Class tagTopNavbar : Inherits tagNav

#Region " Proprieta ' "

        Public ReadOnly Property Scheduler As clTaskScheduler
            Get
                ' The scheduler is fetched from the current ADR application on first use and
                ' cached, so every later access returns the same instance.
                If cScheduler Is Nothing Then
                    cScheduler = Framework.App.BaseApp(Of ADR.App.ADRApp).Current.Scheduler
                End If
                Return cScheduler
            End Get
        End Property

        Public Property User As clUtente
            Get
                Return cUser
            End Get
            Set(value As clUtente)
                cUser = value
            End Set
        End Property

        Public ReadOnly Property TagBadge As tagBsSpanBadge(Of Integer)
            Get
                ' Built lazily so that every caller shares one badge. badge_Provider supplies its
                ' integer value, and task_Terminate refreshes it through its id.
                If cTagBadge Is Nothing Then
                    Dim evBadge As New BsTagValueProviderEventHandler(Of Integer)(AddressOf badge_Provider)
                    cTagBadge = New tagBsSpanBadge(Of Integer)(evBadge, "badge badge-danger navbar-badge", $"{TASK_NAME}.badge")
                End If
                Return cTagBadge
            End Get
        End Property

        Public ReadOnly Property TagNewsDropDown As tagAdDivDropDown(Of clNavajoTagCollection)
            Get
                ' Built lazily like the badge. news_Provider fills it, and the third argument is
                ' the same "{TASK_NAME}.news" string that task_Terminate uses to refresh its inner
                ' HTML.
                If cTagNewsDropDown Is Nothing Then
                    Dim evBadge As New BsTagValueProviderEventHandler(Of clNavajoTagCollection)(AddressOf news_Provider)
                    cTagNewsDropDown = New tagAdDivDropDown(Of clNavajoTagCollection)(evBadge, "dropdown-menu dropdown-menu-lg dropdown-menu-right", $"{TASK_NAME}.news")
                End If
                Return cTagNewsDropDown
            End Get
        End Property

        Public Overrides Property RenderMode As enTagRenderMode
            Get
                ' The getter always reports Dynamic, and the setter ignores the value passed and
                ' forces Dynamic on the base. Callers therefore cannot switch this bar to another
                ' mode.
                Return enTagRenderMode.Dynamic
            End Get
            Set(value As enTagRenderMode)
                MyBase.RenderMode = enTagRenderMode.Dynamic
            End Set
        End Property

#End Region

#Region " Metodi "

        ''' <summary>
        ''' Aggiunge il toggle menu al sidebar.
        ''' </summary>
        ''' <param name="tagContainer">Il tag a cui aggiungere i toggle.</param>
        ''' <returns>Vero se il controllo e' andato a buon fine</returns>
        Protected Overridable Function proAppendMenuToggle(ByRef tagContainer As tagUl) As Boolean
            ' Adds one list item whose anchor carries data-widget="pushmenu" and role="button",
            ' with a bars icon inside. The result is always True.
            Dim cLi As New tagLi("nav-item")
            Dim cHref As New tagA("nav-link", tagA.Self, New clNavajoTagAttribute("data-widget", "pushmenu"), New clNavajoTagAttribute("role", "button"))
            Dim cSymbol As New tagAdFAwesome(enSymbolsAwesome.fa_bars)
            cHref.Tags.Add(cSymbol)
            cLi.Tags.Add(cHref)
            tagContainer.Tags.Add(cLi)
            Return True
        End Function

        ''' <summary>
        ''' Adds one dropdown list item: an anchor with a newspaper icon and the badge, followed by
        ''' the news dropdown menu. It always returns 1, the number of list items added.
        ''' </summary>
        Protected Overridable Function proAppendBadges(ByRef tagContainer As tagUl) As Integer
            Dim cLi As New tagLi("nav-item dropdown")
            Dim cHref As New tagA("nav-link", tagA.Self, New clNavajoTagAttribute("data-toggle", "dropdown"))
            Dim cSymbol As New tagAdFAwesome(enSymbolsAwesome.fa_newspaper)
            cHref.Tags.Add(cSymbol)
            ' Clean keeps the two non-breaking spaces as entities, which leaves a gap between
            ' the icon and the badge.
            cHref.Tags.Append($"&nbsp;", enStringContent.Clean)
            cHref.Tags.Append($"&nbsp;", enStringContent.Clean)
            cHref.Tags.Add(TagBadge)

            cLi.Tags.Add(cHref)
            ' The dropdown menu sits inside the same list item, after the anchor whose
            ' data-toggle="dropdown" opens it.
            cLi.Tags.Add(TagNewsDropDown)
            tagContainer.Tags.Add(cLi)

            Return 1
        End Function

        ''' <summary>
        ''' Builds one dropdown entry for an RSS item. iCount becomes the "index" parameter of the
        ''' link to the news page, so each entry points to its position in the displayed list. On
        ''' any exception it logs the error and returns Nothing, and news_Provider then skips the
        ''' entry.
        ''' </summary>
        Protected Overridable Function proAppendNews(cNews As clRSSItem, iCount As Integer) As INavajoTag
            Dim cTagAnchor As tagA
            Dim cDivMedia As tagDiv
            Dim cTagImg As tagImg
            Dim cDivBody As tagDiv
            Dim cTagHead As tagH
            Dim cTabBody As tagP
            Dim cTabDate As tagP

            Try
                Dim cResolver As New clDictionaryResolver From {
                    {"index", iCount.ToString}
                }

                cTagAnchor = New tagA(cEngine.CreateDomainURL("/home/tools/news.html", Framework.App.BaseApp.GetString("Visualizza la notizia selezionata"), cResolver), "dropdown-item")

                cDivMedia = New tagDiv("media")

                cTagImg = Nothing
                ' The thumbnail is added only when the item has OpenGraph data with an image. That
                ' image's title becomes the second argument.
                If cNews.OpenGraph IsNot Nothing AndAlso cNews.OpenGraph.Image IsNot Nothing Then
                    cTagImg = New tagImg(cNews.OpenGraph.Image.ToString, cNews.OpenGraph.Title, "img-size-50 mr-3")
                End If

                cDivBody = New tagDiv("media-body")

                cTagHead = New tagH(3, "dropdown-item-title")
                ' Category and title are appended as Dirty content, unlike the date below, which
                ' is appended as Clean.
                cTagHead.Tags.Append(cNews.Category, enStringContent.Dirty)

                cTabBody = New tagP("text-sm")
                cTabBody.Tags.Append(cNews.Title, enStringContent.Dirty)

                cTabDate = Nothing
                ' A pubDate equal to DateTime.MinValue means no date, so the date paragraph is
                ' left out.
                If cNews.pubDate <> DateTime.MinValue Then
                    cTabDate = New tagP("text-sm text-muted")
                    cTabDate.Tags.Append(cNews.pubDate.ToShortDateString, enStringContent.Clean)
                End If

                cDivBody.Tags.Add(cTagHead)
                cDivBody.Tags.Add(cTabBody)
                If cTabDate IsNot Nothing Then
                    cDivBody.Tags.Add(cTabDate)
                End If


                ' The image, when present, goes before the body inside the media div.
                If cTagImg IsNot Nothing Then
                    cDivMedia.Tags.Add(cTagImg)
                End If
                cDivMedia.Tags.Add(cDivBody)

                cTagAnchor.Tags.Add(cDivMedia)

                Return cTagAnchor
            Catch errEX As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(errEX)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Selects the visible MenuLayout rows for the given layout, ordered by ID.
        ''' </summary>
        Protected Overridable Function proAppendMenuSections(ByRef tagContainer As tagUl, sLayoutName As String) As Integer

            Dim iResult As Integer
            Dim aRows As DataRow()
            Dim cRow As DataRow
            ' Single quotes are doubled so that a layout name containing an apostrophe stays one
            ' literal inside the DataTable.Select expression.
            Dim sLayoutFilter As String = If(sLayoutName Is Nothing, Nothing, sLayoutName.Replace("'", "''"))
            Dim sSelect As String = $" Layout = '{sLayoutFilter}' AND Visible = True "
            Dim sOrderBy As String = $" ID ASC "

            iResult = 0
            ' Select applies the filter and sort to the MenuLayout table loaded in the
            ' constructor.
            aRows = tableMenuLayout.Select(sSelect, sOrderBy)

            For Each cRow In aRows

            Next

            Return iResult

        End Function

        ''' <summary>
        ''' Reuses the first scheduler task whose Name matches TASK_NAME, and creates one only when
        ''' none exists, so instances share one task. It returns True only when a task was obtained
        ''' and the terminate handler attached. Errors are logged and give False.
        ''' </summary>
        Protected Overridable Function proSubscribeTasks() As Boolean

            Dim bResult As Boolean

            Try
                Dim sFilter As String = $" Name = '{TASK_NAME}' "
                Dim cResult As IList(Of clTaskWrapper) = Scheduler.FilterTaskWrappers(sFilter)
                If cResult IsNot Nothing AndAlso cResult.Count > 0 Then
                    cTask = cResult(0)
                Else
                    cTask = Scheduler.NewTask(TASK_NAME, True)
                End If

                If cTask IsNot Nothing Then
                    ' Each instance adds its own handler. Dispose removes it again.
                    AddHandler cTask.TaskTerminate, AddressOf task_Terminate
                    bResult = True
                End If
            Catch errEX As Exception
                bResult = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(errEX)
            End Try

            Return bResult

        End Function

        ''' <summary>
        ''' Runs the base disposal first, then detaches this instance from the shared task and
        ''' clears both value providers.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)

            MyBase.Dispose(disposing)

            Try
                If Not Me.disposedValue Then
                    If Me.cTask IsNot Nothing Then
                        ' Removing the handler keeps the shared task from calling task_Terminate
                        ' on a disposed instance.
                        RemoveHandler Me.cTask.TaskTerminate, AddressOf Me.task_Terminate
                    End If

                    If cTagBadge IsNot Nothing Then
                        ' Clearing the providers releases the delegates that point back to this
                        ' instance.
                        cTagBadge.ValueProvider = Nothing
                    End If

                    If cTagNewsDropDown IsNot Nothing Then
                        cTagNewsDropDown.ValueProvider = Nothing
                    End If

                End If
            Catch errEX As Exception

            End Try

            Me.disposedValue = True

        End Sub

#End Region

#Region " Gestione eventi "

        ''' <summary>
        ''' When the shared task finishes, this sends the current inner HTML of the badge and the
        ''' dropdown to the engine. Both are rebuilt from the providers, using "{TASK_NAME}.Items"
        ''' as it stands at that moment. Nothing is sent when no engine is set.
        ''' </summary>
        Private Sub task_Terminate(sender As clTaskScheduler, e As CancelEventArgs(Of clTaskWrapper))

            If cEngine IsNot Nothing Then
                cEngine.OnRefreshingNodeInnerHTML(TagBadge.id, TagBadge.InnerHTML)
                cEngine.OnRefreshingNodeInnerHTML($"{TASK_NAME}.news", TagNewsDropDown.InnerHTML)
            End If

        End Sub

        ''' <summary>
        ''' The badge shows the count of all objects in the global "{TASK_NAME}.Items" ArrayList,
        ''' whatever their type. It shows 0 when that object is missing or is not an ArrayList.
        ''' </summary>
        Private Sub badge_Provider(sender As INavajoTag, e As CancelEventArgs(Of Integer))

            Dim objCollection As Object = Framework.App.BaseApp.Current.GlobalObject($"{TASK_NAME}.Items")
            Dim objArray As ArrayList

            If objCollection IsNot Nothing AndAlso TypeOf objCollection Is ArrayList Then
                objArray = DirectCast(objCollection, ArrayList)
                If objArray.Count > 0 Then
                    e.Value = objArray.Count
                Else
                    e.Value = 0
                End If
            Else
                e.Value = 0
            End If

        End Sub

        ''' <summary>
        ''' Builds the dropdown content from the global "{TASK_NAME}.Items" ArrayList. Only
        ''' clRSSItem entries are used, and at most six news entries are shown, which is why the
        ''' list starts with capacity 6.
        ''' </summary>
        Private Sub news_Provider(sender As INavajoTag, e As CancelEventArgs(Of clNavajoTagCollection))

            Dim cCollection As List(Of INavajoTag) = New List(Of INavajoTag)(6)
            Dim iCount As Integer
            Dim objCollection As Object
            Dim objArray As ArrayList

            Try
                iCount = 0
                objCollection = Framework.App.BaseApp.Current.GlobalObject($"{TASK_NAME}.Items")
                If objCollection IsNot Nothing AndAlso TypeOf objCollection Is ArrayList Then
                    objArray = DirectCast(objCollection, ArrayList)
                    If objArray.Count > 0 Then
                        For Each cObject As Object In objArray
                            If TypeOf cObject Is clRSSItem Then
                                Dim cTag As INavajoTag = proAppendNews(DirectCast(cObject, clRSSItem), iCount)
                                ' A divider goes before every entry except the first. For example,
                                ' three items give item, divider, item, divider, item.
                                If iCount > 0 Then
                                    cCollection.Add(New tagDiv("dropdown-divider"))
                                End If
                                If cTag IsNot Nothing Then
                                    cCollection.Add(cTag)
                                    ' iCount counts the entries added. When the sixth entry is
                                    ' added, iCount is 5, so the loop stops there.
                                    If iCount > 4 Then
                                        Exit For
                                    Else
                                        iCount += 1
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

                ' iCount is 0 when no entry was built, whether the list was empty, missing, held
                ' no RSS items, or every item failed in proAppendNews.
                If iCount = 0 Then
                    ' Se iCount e' rimasto a 0 vuol dire che non ho visualizzato alcuna notizia:
                    ' devo visualizzare un messaggio
                    Dim cTagAnchor As New tagA("dropdown-item dropdown-footer")
                    cTagAnchor.Tags.Append(sResourceNoNotizie, enStringContent.Clean)
                    cCollection.Add(cTagAnchor)
                Else
                    ' Se iCount e' maggiore di 0 vuol dire che ci sono state notizie visualizzate:
                    ' devo visualizzare il link per la visualizzazione di tutte le notizie
                    Dim uriHref As System.Uri = cEngine.CreateDomainURL("/home/tools/news.html", Framework.App.BaseApp.GetString("Visualizza tutte le notizie"))
                    Dim cTagAnchor As New tagA(uriHref, "dropdown-item dropdown-footer")
                    cTagAnchor.Tags.Append(sResourceTutteNotizie, enStringContent.Clean)
                    ' A divider separates the last news entry from the footer link to all news.
                    cCollection.Add(New tagDiv("dropdown-divider"))
                    cCollection.Add(cTagAnchor)
                End If
            Catch errEX As Exception
                ' On error, clearing the list keeps the Finally block from setting a value, and
                ' Cancel marks the provider call as failed.
                cCollection = Nothing
                e.Cancel = True
            Finally
                If cCollection IsNot Nothing Then
                    Dim cTags As New clNavajoTagCollection
                    ' The collected tags are copied into the collection type that the dropdown
                    ' expects.
                    cTags.AddRange(cCollection.ToArray, False)
                    e.Value = cTags
                End If
            End Try

        End Sub

#End Region


#Region " Costructor & Destructor "

        ''' <summary>
        ''' The order matters here. The engine and the resources are set before any tag is built,
        ''' and the task is subscribed last, so its handler only ever refreshes tags already
        ''' attached to this bar.
        ''' </summary>
        Public Sub New(sLayoutName As String, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cUserNEW As clUtente, ByRef cParentTagNEW As INavajoTag)

            MyBase.New(cParentTagNEW, "main-header navbar navbar-expand navbar-white navbar-light")

            cEngine = cEngineNEW
            cTask = Nothing

            cTagBadge = Nothing
            cTagNewsDropDown = Nothing

            cUser = cUserNEW
            sResourceTutteNotizie = Framework.App.BaseApp.GetString("Tutte le notizie")
            sResourceNoNotizie = Framework.App.BaseApp.GetString("Nessuna notizia presente")

            ' The MenuLayout table from the locale data set is kept for proAppendMenuSections.
            tableMenuLayout = Framework.App.BaseApp.Current.LocaleDataSet.Tables("MenuLayout")

            Dim cTagLeftMenu As New tagUl("navbar-nav")
            proAppendMenuToggle(cTagLeftMenu)
            proAppendMenuSections(cTagLeftMenu, sLayoutName)

            Dim cTagRightMenu As New tagUl("navbar-nav ml-auto")
            proAppendBadges(cTagRightMenu)

            Me.Tags.Add(cTagLeftMenu)
            Me.Tags.Add(cTagRightMenu)

            ' The return value is ignored. If no task is obtained, the bar still renders, but it
            ' is not refreshed when a task ends.
            proSubscribeTasks()

        End Sub

#End Region

    End Class

End Namespace
