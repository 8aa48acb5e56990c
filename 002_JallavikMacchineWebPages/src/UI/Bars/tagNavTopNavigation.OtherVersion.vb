' Builds a web page's top navigation bar as a tree of tags: a menu toggle, a user dropdown, and a
' news dropdown with a count badge. The badge and both dropdowns are created lazily and filled
' only when drawn, through value-provider callbacks. Those callbacks read the current user and a
' shared global list stored under the key "cTopNavigation.Items". The constructor assembles the
' tags in a fixed order and then subscribes to a scheduler task of the same name. When that task
' terminates, the engine is asked to refresh the badge and news list in place, and Dispose
' detaches that handler and the providers.
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports System.Drawing
Imports Jallavik.Framework.UI.Navajo.Uri
Imports System.ComponentModel
Imports Jallavik.Framework.UI.Navajo.Core.Enums

Namespace UI.Bars
<NAVPageAttribute("/*/*.*:TopNavigation", "TopNavigation")>
Public Class tagNavTopNavigation
    Inherits tagNav

#Region "Component Declarations"

    ''' <summary>
    ''' Cached scheduler, filled on first access of Scheduler.
    ''' </summary>
    Private cScheduler As clTaskScheduler

#End Region

#Region "Component Properties"

    Public ReadOnly Property Scheduler() As clTaskScheduler
        Get
            ' The first read takes the application's scheduler and caches it, so later reads
            ' return that same instance.
            If cScheduler Is Nothing Then cScheduler = CEMApp.Current.Scheduler()
            Return cScheduler
        End Get
    End Property

    ''' <summary>
    ''' Set by the constructor and read by every user provider; user_Provider cancels its output
    ''' when this is Nothing.
    ''' </summary>
    Private cUser As clUtente
    Public Property User() As clUtente
        Get
            Return cUser
        End Get
        Set(ByVal value As clUtente)
            cUser = value
        End Set
    End Property

#End Region

#Region "Private variables and properties"

    ''' <summary>
    ''' One name serves several roles: the scheduler task name, the prefix of the news node id
    ''' ("cTopNavigation.news"), and the global key of the shared news list
    ''' ("cTopNavigation.Items").
    ''' </summary>
    Private Const TASK_NAME As String = "cTopNavigation"
    ''' <summary>
    ''' Assigned by proSubscribeTasks; Dispose needs it to detach task_Terminate.
    ''' </summary>
    Private cTask As clTaskWrapper
    ''' <summary>
    ''' Localized strings loaded once in the constructor and used by news_Provider for the footer
    ''' row or the empty row.
    ''' </summary>
    Private sResourceTutteNotizie As String
    Private sResourceNoNotizie As String
    Private cTagBadge As tagBsSpanBadge(Of Integer)
    Public ReadOnly Property TagBadge() As tagBsSpanBadge(Of Integer)
        Get
            ' The badge stores no number itself; badge_Provider is asked for the value each time
            ' the badge is drawn, and task_Terminate uses TagBadge.id to refresh it.
            If cTagBadge Is Nothing Then
                'badge -> count of new/unread news
                Dim eValueProvider As New BsTagValueProviderEventHandler(Of Integer)(AddressOf badge_Provider)
                cTagBadge = New tagBsSpanBadge(Of Integer)(eValueProvider, "bg-green", String.Format("{0}.badge", TASK_NAME))
            End If
            Return cTagBadge
        End Get
    End Property

    Private cTagNewsDropDown As tagBsUlDropDown(Of clNavajoTagCollection)
    Public ReadOnly Property TagNewsDropDown() As tagBsUlDropDown(Of clNavajoTagCollection)
        Get
            If cTagNewsDropDown Is Nothing Then
                'dropdown -> list of news
                Dim eValueProvider As New BsTagValueProviderEventHandler(Of clNavajoTagCollection)(AddressOf news_Provider)
                ' The name "cTopNavigation.news" must match the node id that task_Terminate
                ' refreshes; changing one without the other stops live updates of the list.
                cTagNewsDropDown = New tagBsUlDropDown(Of clNavajoTagCollection)(eValueProvider, "list-unstyled msg_list", String.Format("{0}.news", TASK_NAME), New clNavajoTagAttribute("role", "menu"))
            End If
            Return cTagNewsDropDown
        End Get
    End Property

    Private cTagUserDropDown As tagBsUlDropDown(Of clNavajoTagCollection)
    Public ReadOnly Property TagUserDropDown() As tagBsUlDropDown(Of clNavajoTagCollection)
        Get
            If cTagUserDropDown Is Nothing Then
                'dropdown ->  user options
                Dim eValueProvider As New BsTagValueProviderEventHandler(Of clNavajoTagCollection)(AddressOf user_Provider)
                ' Created without a name, so task_Terminate never refreshes it; its items are
                ' built by user_Provider only when drawn.
                cTagUserDropDown = New tagBsUlDropDown(Of clNavajoTagCollection)(eValueProvider, "dropdown-menu dropdown-usermenu pull-right")
            End If
            Return cTagUserDropDown
        End Get
    End Property

#End Region

#Region "Private method"

    'aggiunge il toggle al menù (compare anche la nav-md closed)
    Protected Overridable Function proAppendMenuToggle() As Boolean
        ' The anchor and the icon receive their container as a constructor argument rather than
        ' being added with Tags.Add; only the outer div is added to the bar.
        Dim vCont As New tagDiv("nav toggle")
        Dim vToggle As tagA = New tagA(vCont, String.Empty, "menu_toggle")
        Dim vIcon As New tagGnFAwesome(enSymbolsAwesome.fa_bars, vToggle)
        ' Added directly to the bar, and because the constructor calls this first, the toggle
        ' precedes the right-hand list.
        Me.Tags.Add(vCont)
        Return True
    End Function

    'creazione di tutti i badges per le barre di sopra
    Protected Overridable Function proAppendBadges(ByRef tagContainer As tagUl) As Integer


        'badge news notizie
        Dim vCont As New tagLi("dropdown", New clNavajoTagAttribute("role", "presentation"))

        ' The "javascript:;" href keeps the link from navigating, while data-toggle="dropdown"
        ' lets Bootstrap open the sibling list.
        Dim vTagA As New tagA("dropdown-toggle info-number", New clNavajoTagAttribute("aria-expanded", "false"), New clNavajoTagAttribute("data-toggle", "dropdown"), New clNavajoTagAttribute("href", "javascript:;"))
        vTagA.Tags.Add(New tagGnFAwesome(enSymbolsAwesome.fa_newspaper_o))
        'badge di notifica
        vTagA.Tags.Add(TagBadge)

        ' The anchor content order is icon, then count badge, then the localized label.
        vTagA.Tags.Append(BaseApp.GetString("Notizie"))

        vCont.Tags.Add(vTagA)
        ' The dropdown list sits beside the anchor inside the same li, which is the structure
        ' Bootstrap dropdowns expect.
        vCont.Tags.Add(TagNewsDropDown)

        tagContainer.Tags.Add(vCont)

        ' Returns the number of items appended, always one here.
        Return 1
    End Function

    ''' <summary>
    ''' Builds one li per news item: a link to /home/news.html carrying the item's index, a header
    ''' with category and optional date, then the title. On any exception it logs and returns
    ''' Nothing, and news_Provider skips Nothing results.
    ''' </summary>
    Protected Overridable Function proAppendNews(ByVal cNews As clRSSItem, ByVal iCount As Integer) As INavajoTag
        Dim tagLiNews As INavajoTag = Nothing

        Try

            Dim tagUrl As System.Uri
            Dim oResolver As New clDictionaryResolver
            oResolver.Add("index", iCount.ToString)
            ' The index is the item's position among successfully built rows, not in the source
            ' list: if the first list element is not a clRSSItem, the second element is sent with
            ' index 0.
            tagUrl = cEngine.CreateDomainURL("/home/news.html", BaseApp.GetString("Visualizza la notizia selezionata"), oResolver)
            Dim tagANews As New tagA(tagUrl)
            Dim tagSpanHeader As New tagSpan
            Dim tagSpanSpan As tagSpan
            tagSpanSpan = New tagSpan
            tagSpanSpan.Tags.Append(cNews.Category, Jallavik.Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
            ' For a Date, comparing with Nothing tests against the default value, so an unset date
            ' leaves out the time span and the header holds only the category.
            If cNews.pubDate <> Nothing Then
                Dim tagSpanTime As tagSpan = New tagSpan("time")
                tagSpanTime.Tags.Append(cNews.pubDate.ToShortDateString)
                tagSpanHeader.Tags.Add(tagSpanSpan)
                tagSpanHeader.Tags.Add(tagSpanTime)
            Else
                tagSpanHeader.Tags.Add(tagSpanSpan)
            End If

            Dim tagSpanMessage As tagSpan = New tagSpan("message")
            tagSpanMessage.Tags.Append(cNews.Title, Jallavik.Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
            tagANews.Tags.Add(tagSpanHeader)
            tagANews.Tags.Add(tagSpanMessage)
            tagLiNews = New tagLi
            tagLiNews.Tags.Add(tagANews)

        Catch ex As Exception
            tagLiNews = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return tagLiNews

    End Function


    'creazione di tutti i menu
    Protected Overridable Function proAppendMenuUser(ByRef tagContainer As tagUl) As Integer
        Dim cTagLi As New tagLi(" ")
        Dim cTagA As New tagA("user-profile dropdown-toggle", _
                              New clNavajoTagAttribute("aria-expanded", "false"), _
                              New clNavajoTagAttribute("data-toggle", "dropdown"), _
                              New clNavajoTagAttribute("href", "javascript:;"))

        Dim tagGnfAcommon As New tagGnFAwesome(enSymbolsAwesome.fa_angle_down, enFStyle.Small)

        'aggiunta immagine
        AddHandler cTagA.ValueProvider, AddressOf user_Image_Provider
        'aggiunta codice identificativo
        AddHandler cTagA.ValueProvider, AddressOf user_CI_Provider

        ' The down-angle icon is added after the provider-driven content.
        cTagA.Tags.Add(tagGnfAcommon)

        cTagLi.Tags.Add(cTagA)

        'utente connesso
        cTagLi.Tags.Add(TagUserDropDown)

        tagContainer.Tags.Add(cTagLi)


        Return 1

    End Function

    Protected Overridable Function proAppendMenuSections(ByRef tagContainer As tagUl, ByVal sLayoutName As String) As Integer
        Dim iCount As Integer = 0
        ' Keeps rows of the MenuLayout table whose Layout equals sLayoutName and whose Visible is
        ' true, ordered by ID; tableMenuLayout must already be loaded by the constructor.
        Dim dView As DataRow() = tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName), " ID ASC ")

        For iRow As Integer = 0 To dView.Length - 1
            Dim drView As DataRow = dView(iRow)
        Next

        ' iCount is never incremented in the loop, so the result is always 0.
        Return iCount

    End Function

#End Region

#Region "Task Subscribe & Handled"

    Protected Overridable Function proSubscribeTasks() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim sFilter As String = String.Format(" Name = '{0}' ", TASK_NAME)
            ' An existing task with the same name is reused, so every bar instance attaches to one
            ' shared task; otherwise a new one is created.
            Dim ocTask As System.Collections.Generic.IList(Of clTaskWrapper) = Scheduler.FilterTaskWrappers(sFilter)
            If ocTask IsNot Nothing AndAlso ocTask.Count > 0 Then
                cTask = ocTask(0)
            Else
                cTask = Scheduler.NewTask(TASK_NAME, True)
            End If

            If cTask IsNot Nothing Then
                ' This handler keeps the bar referenced by the task, which is why Dispose removes
                ' it.
                AddHandler cTask.TaskTerminate, AddressOf task_Terminate
                bReturn = True
            End If

            ' True only when a task was obtained and the handler attached; exceptions are logged
            ' and give False.
            Return bReturn
        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
            Return False
        End Try
    End Function

    Private Sub task_Terminate(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
        'aggiorna i Tag
        If cEngine IsNot Nothing Then
            ' Pushes the badge's and news list's current inner HTML to the client by node id; the
            ' cEngine check lets a bar without an engine ignore the event.
            cEngine.OnRefreshingNode(TagBadge.id, TagBadge.InnerHTML)
            cEngine.OnRefreshingNode(String.Format("{0}.news", TASK_NAME), TagNewsDropDown.InnerHTML)
        End If

    End Sub

#End Region

#Region "tag Provider"

    'disegna il badge
    Private Sub badge_Provider(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of Integer))
        ' The badge counts every element of the shared list, whatever its type, while
        ' news_Provider shows only clRSSItem rows: with ten RSS items the badge shows 10 but the
        ' dropdown lists six plus the all-news link. A missing or non-ArrayList value gives 0.
        Dim objBadge As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Items", TASK_NAME))
        If objBadge IsNot Nothing AndAlso TypeOf objBadge Is ArrayList Then
            Dim colCount As ArrayList = CType(objBadge, ArrayList)
            If colCount.Count > 0 Then
                e.Value = colCount.Count
            Else
                e.Value = 0
            End If
        Else
            e.Value = 0
        End If
    End Sub

    'disegna il dropdown con le notizie
    Private Sub news_Provider(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of clNavajoTagCollection))
        ' Initial capacity of six matches the maximum number of news rows.
        Dim tagUlCollectionNews As List(Of INavajoTag) = New List(Of INavajoTag)(6)
        Try
            'existing news
            Dim iCount As Integer = 0
            Dim objNews As Object = BaseApp.Current.GlobalObject(String.Format("{0}.Items", TASK_NAME))
            If objNews IsNot Nothing AndAlso TypeOf objNews Is ArrayList Then
                Dim listNews As ArrayList = CType(objNews, ArrayList)

                If listNews.Count > 0 Then
                    'ci devo mettere 6 li



                    For Each itemNews In listNews
                        If TypeOf itemNews Is clRSSItem Then
                            'creo un tagLi per ogni notizia
                            Dim tagLiNotizia As tagLi = DirectCast(proAppendNews(DirectCast(itemNews, clRSSItem), iCount), tagLi)
                            If tagLiNotizia IsNot Nothing Then
                                tagUlCollectionNews.Add(tagLiNotizia)
                                iCount += 1
                                ' iCount reaches 6 when the sixth row is added and the loop exits,
                                ' so at most six news rows appear before the footer row.
                                If iCount > 5 Then Exit For
                            End If
                        End If
                    Next
                End If
            End If

            ' Zero built rows covers a missing list, an empty list, and a list where no item
            ' built; that case shows one "no news" row with a refresh icon instead of the link to
            ' all news.
            If iCount = 0 Then
                'non ci sono notizie
                Dim nHidden As New tagLi

                Dim tagDivNoNews As tagDiv = New tagDiv("text-center")
                Dim tagFDivNoNews As tagF = New tagF
                Dim tagAWSOFT_Icon As New tagGnFAwesome(enSymbolsAwesome.fa_refresh)

                tagFDivNoNews.Tags.Append(sResourceNoNotizie)
                tagDivNoNews.Tags.Add(tagFDivNoNews)
                tagDivNoNews.Tags.Add(tagAWSOFT_Icon)
                nHidden.Tags.Add(tagDivNoNews)

                'div empty
                tagUlCollectionNews.Add(nHidden)

            Else

                Dim tagLiAllNews As New tagLi
                Dim tagDivAllNews As tagDiv = New tagDiv("text-center")

                Dim tagUrlAllNews As System.Uri = cEngine.CreateDomainURL("/home/news.html", BaseApp.GetString("Visualizza tutte le notizie"))
                Dim tagAAllNews As New tagA(tagUrlAllNews)

                Dim tagFAllNews As tagF = New tagF()
                Dim tagAWSOFT_Icon As New tagGnFAwesome(enSymbolsAwesome.fa_chevron_circle_right)
                tagFAllNews.Tags.Append(sResourceTutteNotizie)
                tagAAllNews.Tags.Add(tagFAllNews)
                tagAAllNews.Tags.Add(tagAWSOFT_Icon)
                tagDivAllNews.Tags.Add(tagAAllNews)
                tagLiAllNews.Tags.Add(tagDivAllNews)

                'se ho delle news allora visualizzo l'opzione di poter accedere la pagina delle notizie
                tagUlCollectionNews.Add(tagLiAllNews)
            End If

        Catch ex As Exception
            ' Clearing the list on error makes the Finally block assign no value, and Cancel tells
            ' the tag to drop its content.
            tagUlCollectionNews = Nothing
            e.Cancel = True
        Finally
            'Valorizzo il nuovo contenuto del tag
            If Not tagUlCollectionNews Is Nothing Then
                ' The Finally block wraps the built rows in a tag collection and hands it back as
                ' the dropdown's content.
                Dim contentList As New clNavajoTagCollection
                contentList.AddRange(tagUlCollectionNews.ToArray, False)
                e.Value = contentList
            End If
        End Try
    End Sub

    'disegna il dropdown dell'utente
    Private Sub user_Provider(ByVal sender As INavajoTag, ByVal e As CancelEventArgs(Of clNavajoTagCollection))
        ' Without a user the dropdown produces no items at all.
        If User Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If
        Dim tagUlCollectionUser As List(Of INavajoTag) = New List(Of INavajoTag)(2)
        Try

            Dim tagLiUserData As New tagLi
            Dim tagLiUserSetting As New tagLi
            Dim tagLiUserHelp As New tagLi
            Dim tagLiDivider As New tagLi("divider", New clNavajoTagAttribute("role", "separator"))
            Dim tagLiLogout As New tagLi
            Dim oResolverUserData As New clDictionaryResolver
            ' The resolver passes the object type "Utente" and the user's GUID to
            ' WinMan.Current.OpenPRO through the bridge URL.
            oResolverUserData.Add("sObject", "Utente")
            oResolverUserData.Add("gGUID", User.UserGUID.ToString)
            Dim tagAUserData As New tagA(cEngine.CreateBridgeURLForPublicMethodInSharedProperty("Jallavik.Macchine.Core.WinManager.WinMan", _
                                                                                               "Current", _
                                                                                               "OpenPRO", _
                                                                                               BaseApp.GetString("Proprietà dell'utente"), _
                                                                                               oResolverUserData))
            Dim tagAUserSetting As New tagA(cEngine.CreateDomainURL("/home/admin/settings.html", BaseApp.GetString("Impostazioni della Home")))
            Dim oResolverUserHelp As New clDictionaryResolver
            oResolverUserHelp.Add("sTopic", "cem4_Rapida_Finestre_Home")
            Dim tagAUserHelp As New tagA(cEngine.CreateBridgeURLForSharedMethod("Jallavik.Macchine.Core.Bridge", _
                                                                                "ShowHelp", _
                                                                                BaseApp.GetString("Guida in linea del software"), _
                                                                                oResolverUserHelp))
            ' Logout is routed to clUtente.CurrentUser, the session's current user, not to the
            ' User property of this bar.
            Dim tagALogout As New tagA(cEngine.CreateBridgeURLForPublicMethodInSharedProperty("Jallavik.Framework.Users.clUtente", _
                                                                                              "CurrentUser", _
                                                                                              "Logout", _
                                                                                              BaseApp.GetString("Cambia utente")))

            Dim tagIconUserData As New tagBsFGlyphicon(enBsGlyphicon.Edit, "pull-right")
            Dim tagIconUserSetting As New tagBsFGlyphicon(enBsGlyphicon.Wrench, "pull-right")
            Dim tagIconUserHelp As New tagBsFGlyphicon(enBsGlyphicon.Question_Sign, "pull-right")
            Dim tagIconLogout As New tagBsFGlyphicon(enBsGlyphicon.Off, "pull-right")

            tagAUserData.Tags.Add(tagIconUserData)
            tagAUserData.Tags.Append(BaseApp.GetString("Proprietà dell'utente"))

            tagAUserSetting.Tags.Add(tagIconUserSetting)
            tagAUserSetting.Tags.Append(BaseApp.GetString("Impostazioni della Home"))

            tagAUserHelp.Tags.Add(tagIconUserHelp)
            tagAUserHelp.Tags.Append(BaseApp.GetString("Guida in linea del software"))

            tagALogout.Tags.Add(tagIconLogout)
            tagALogout.Tags.Append(BaseApp.GetString("Cambia utente"))

            tagLiUserData.Tags.Add(tagAUserData)
            tagLiUserSetting.Tags.Add(tagAUserSetting)
            tagLiUserHelp.Tags.Add(tagAUserHelp)
            tagLiLogout.Tags.Add(tagALogout)
            ' Row order is user data, settings, help, a divider, then logout.
            tagUlCollectionUser.Add(tagLiUserData)
            tagUlCollectionUser.Add(tagLiUserSetting)
            tagUlCollectionUser.Add(tagLiUserHelp)
            tagUlCollectionUser.Add(tagLiDivider)
            tagUlCollectionUser.Add(tagLiLogout)

        Catch ex As Exception
            tagUlCollectionUser = Nothing
            e.Cancel = True
        Finally


            'Valorizzo il nuovo contenuto del tag
            If Not tagUlCollectionUser Is Nothing Then
                Dim contentList As New clNavajoTagCollection
                contentList.AddRange(tagUlCollectionUser.ToArray, False)
                e.Value = contentList
            End If

        End Try


    End Sub

    'disegna l'immagine dell'utente
    Private Sub user_Image_Provider(ByVal sender As INavajoTag, ByVal e As EventArgs(Of String))
        Try
            ' The avatar comes from the user's "AVATAR.24" field; when it is missing, when no
            ' image source is written, or when anything throws (including a Nothing user), the
            ' value is empty and no img is rendered.
            Dim imgAvatar As Image = CType(User.Campi("AVATAR.24", Nothing), Image)
            Dim sImageSource As String = If(imgAvatar Is Nothing, String.Empty, cEngine.Resources.WriteImage(imgAvatar))
            If Not String.IsNullOrEmpty(sImageSource) Then
                Dim tagImgAvatar As New tagImg(sImageSource, "User avatar")
                e.Value = tagImgAvatar.HTML
            Else
                e.Value = String.Empty
            End If
        Catch ex As Exception
            e.Value = String.Empty
        End Try
    End Sub

    'disegna il codice identificativo dell'utente
    Private Sub user_CI_Provider(ByVal sender As INavajoTag, ByVal e As EventArgs(Of String))
        ' The user's "CI" field is emitted as a string.
        e.Value = CStr(User.Campi("CI"))
    End Sub

#End Region

#Region "tagNav Override"

    ''' <summary>
    ''' Always client-rendered: the getter ignores the base value and the setter discards its
    ''' argument and forces ByClient.
    ''' </summary>
    Public Overrides Property RenderMode() As enTagRenderMode
        Get
            Return enTagRenderMode.ByClient
        End Get
        Set(ByVal value As enTagRenderMode)
            MyBase.RenderMode = enTagRenderMode.ByClient
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The order of steps matters: engine, user and strings are stored first, the menu table is
    ''' loaded before proAppendMenuSections reads it, the toggle precedes the right-hand list, and
    ''' the task subscription comes last, once the badge and news tags exist for task_Terminate to
    ''' refresh.
    ''' </summary>
    Public Sub New(ByVal sLayoutName As String, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cUserNEW As clUtente, ByRef cParentTagNEW As INavajoTag)
        MyBase.New(cParentTagNEW)

        cEngine = cEngineNEW
        cTask = Nothing
        cTagBadge = Nothing
        cTagNewsDropDown = Nothing
        cUser = cUserNEW

        sResourceTutteNotizie = BaseApp.GetString("Tutte le notizie")
        sResourceNoNotizie = BaseApp.GetString("Nessuna notizia presente")

        ' Must be assigned before proAppendMenuSections runs, which filters this table.
        tableMenuLayout = BaseApp.Current.LocaleDataSet.Tables("MenuLayout")

        proAppendMenuToggle()

        Dim tagUlUtility As New tagUl("nav navbar-nav navbar-right")

        ' The user menu is built only when a user is supplied; sections and badges are built in
        ' every case.
        If (cUserNEW IsNot Nothing) Then proAppendMenuUser(tagUlUtility)
        proAppendMenuSections(tagUlUtility, sLayoutName)

        proAppendBadges(tagUlUtility)
        Me.Tags.Add(tagUlUtility)

        proSubscribeTasks()


    End Sub

#End Region

#Region "Destructor & Disposable"

    Private disposedValue As Boolean = False        ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' The base is disposed first; detaching then runs at most once, guarded by disposedValue.
        MyBase.Dispose(disposing)

        Try
            If Not Me.disposedValue Then
                ' Removing the handler keeps the scheduler's shared task from calling back into a
                ' disposed bar and keeping it alive.
                If cTask IsNot Nothing Then RemoveHandler cTask.TaskTerminate, AddressOf task_Terminate
                ' Clearing the providers stops the badge and news list from reaching back into
                ' this instance if drawn later.
                If cTagBadge IsNot Nothing Then cTagBadge.ValueProvider = Nothing
                If cTagNewsDropDown IsNot Nothing Then cTagNewsDropDown.ValueProvider = Nothing
            End If
        Catch ex As Exception
            'precauzione inserita per bloccare errori relativi ad un possibile errore da parte dell'htmlhelper 
        End Try
        ' Set after every call, even when detaching threw, so cleanup is never retried.
        Me.disposedValue = True
    End Sub

#End Region

End Class


End Namespace
