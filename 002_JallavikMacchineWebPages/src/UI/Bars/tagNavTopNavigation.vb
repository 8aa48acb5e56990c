Imports System.ComponentModel
Imports System.Drawing
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.DAL
Imports Jallavik.Framework.Core.DAL.Events
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Web.Core.Bootstrap
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace UI.Bars

<NAVPage("/*/*.*:TopNavigation", "TopNavigation")>
Partial Public Class tagNavTopNavigation

    Inherits Jallavik.Framework.UI.Navajo.Base.tagNav

    ''' <summary>
    ''' Ottiene l'istanza del TaskScheduler
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Scheduler() As clTaskScheduler

        Get

            ' Verifica se abbiamo già provveduto a caricare lo scheduler
            If cScheduler Is Nothing Then

                ' Carica lo scheduler
                cScheduler = BaseApp(Of Jallavik.Macchine.App.CEMApp).Current.Scheduler

            End If

            ' Restituisce il riferimento alla risorsa
            Return cScheduler

        End Get

    End Property
    ''' <summary>
    ''' Riferimento allo scheduler dei task
    ''' </summary>
    ''' <remarks></remarks>
    Private cScheduler As clTaskScheduler

    ''' <summary>
    ''' Riferimento all'utente corrente
    ''' </summary>
    ''' <remarks></remarks>
    Public Property User() As clUtente

        Get

            Return cUser

        End Get
        Set(value As clUtente)

            cUser = value

        End Set

    End Property
    ''' <summary>
    ''' Riferimento all'utente che ha richiesto la pagina
    ''' </summary>
    ''' <remarks></remarks>
    Private cUser As clUtente

    ''' <summary>
    ''' Custom template attorno al badge notifiche
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TagBadge() As tagBsSpanBadge(Of Integer)

        Get

            ' Verifica se il custom template è stato caricato
            If cTagBadge Is Nothing Then

                ' Repository da cui recuperare i dati
                Dim oProvider As New BsTagValueProviderEventHandler(Of Integer)(AddressOf badge_Provider)

                ' Carichiamo la risorsa
                cTagBadge = New tagBsSpanBadge(Of Integer)(oProvider, "bg-green", String.Format("{0}.badge", TASK_NAME))

            End If

            ' Restituisce il riferimento alla risorsa
            Return cTagBadge

        End Get

    End Property
    ''' <summary>
    ''' Custom badge per mostrare il numero delle notizie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private cTagBadge As tagBsSpanBadge(Of Integer)

    ''' <summary>
    ''' Custom template attorno al dropdown delle notizie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TagNewsDropDown() As tagBsUlDropDown(Of clNavajoTagCollection)

        Get

            ' Verifica se il custom template è stato caricato
            If cTagNewsDropDown Is Nothing Then

                ' Repository da cui recuperare i dati
                Dim oProvider As New BsTagValueProviderEventHandler(Of clNavajoTagCollection)(AddressOf news_Provider)

                ' Carichiamo la risorsa
                cTagNewsDropDown = New tagBsUlDropDown(Of clNavajoTagCollection)(oProvider, "list-unstyled msg_list",
                                                                                 String.Format("{0}.news", TASK_NAME),
                                                                                 New clNavajoTagAttribute("role", "menu"))

            End If

            ' Restituisce il riferimento alla risorsa
            Return cTagNewsDropDown

        End Get

    End Property
    ''' <summary>
    ''' Custom dropdown per mostrare le notizie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private cTagNewsDropDown As tagBsUlDropDown(Of clNavajoTagCollection)

    ''' <summary>
    ''' Custom dropdown per mostrare le opzioni utente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TagUserDropDown() As tagBsUlDropDown(Of clNavajoTagCollection)

        Get

            ' Verifica se il custom template è stato caricato
            If cTagUserDropDown Is Nothing Then

                ' Repository da cui recuperare i dati
                Dim oProvider As New BsTagValueProviderEventHandler(Of clNavajoTagCollection)(AddressOf user_Provider)

                ' Carichiamo la risorsa
                cTagUserDropDown = New tagBsUlDropDown(Of clNavajoTagCollection)(oProvider, "dropdown-menu dropdown-usermenu pull-right")

            End If

            ' Restituisce il riferimento alla risorsa
            Return cTagUserDropDown

        End Get

    End Property
    ''' <summary>
    ''' Custom dropdown per mostrare le opzioni utente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private cTagUserDropDown As tagBsUlDropDown(Of clNavajoTagCollection)

    ''' <summary>
    ''' Crea il pulsante per mostrare o nascondere il menu
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proAppendMenuToggle() As Boolean

        ' Crea container
        Dim tagContainer As New tagDiv("nav toggle")

        ' Link del toggle
        Dim tagMenuToggle As New tagA(tagContainer, String.Empty, "menu_toggle")

        ' Icona del toggle
        Dim tagMenuIcon As New tagGnFAwesome(enSymbolsAwesome.fa_navicon, tagMenuToggle)

        ' Aggiunge il container ai tags
        Me.Tags.Add(tagContainer)

        ' OK
        Return True

    End Function

    ''' <summary>
    ''' Crea il dropdown delle notizie
    ''' </summary>
    ''' <param name="tagContainer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proAppendBadges(ByRef tagContainer As tagUl) As Integer

        ' Crea il \li
        Dim tagLi = New tagLi("dropdown", New clNavajoTagAttribute("role", "presentation"))

        ' Crea il \a
        Dim tagA = New tagA("dropdown-toggle info-number", New clNavajoTagAttribute("aria-expanded", "false"),
                            New clNavajoTagAttribute("data-toggle", "dropdown"), New clNavajoTagAttribute("href", "javascript:;"))

        Dim tagNewsIcon = New tagGnFAwesome(enSymbolsAwesome.fa_newspaper_o)

        tagA.Tags.Add(tagNewsIcon)

        tagA.Tags.Add(TagBadge)

        ' The caption is appended after the icon and the badge, so it follows them inside the
        ' link.
        tagA.Tags.Append(BaseApp.GetString("Notizie"))

        tagLi.Tags.Add(tagA)

        ' Custom dropdown
        tagLi.Tags.Add(TagNewsDropDown)

        tagContainer.Tags.Add(tagLi)

        ' Returns the number of list items added, always one here.
        Return 1

    End Function

    ''' <summary>
    ''' Crea una notizia nella lista delle notizie
    ''' </summary>
    ''' <param name="cNews"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proAppendNews(cNews As clRSSItem, iCount As Integer) As INavajoTag

        ' Nothing is returned when the build fails; news_Provider skips such an entry without
        ' using up an index.
        Dim tagNews As INavajoTag = Nothing

        Try

            ' Crea il \a
            Dim oResolver As New clDictionaryResolver

            ' The index identifies the entry on the news page and runs from 0 to 5.
            oResolver.Add("index", iCount.ToString)

            Dim uDetails = cEngine.CreateDomainURL("/home/news.html",
                                                   BaseApp.GetString("Visualizza la notizia selezionata"),
                                                   oResolver)

            Dim tagLink As New tagA(uDetails)

            Dim imgSpan As tagSpan = Nothing
            Dim tSpan As New tagSpan()

            Dim subjectSpan As New tagSpan()

            ' Controlla se esiste una immagine
            If (cNews.OpenGraph IsNot Nothing) AndAlso (cNews.OpenGraph.Image IsNot Nothing) Then

                ' The image is added only when both OpenGraph and its image exist; the OpenGraph
                ' title becomes the alternative text.
                Dim img As New tagImg(cNews.OpenGraph.Image.ToString, cNews.OpenGraph.Title)

                imgSpan = New tagSpan("image")

                imgSpan.Tags.Add(img)

            End If

            subjectSpan.Tags.Append(cNews.Category, enStringContent.Dirty)

            ' Data di pubblicazione
            If cNews.pubDate <> Date.MinValue Then

                ' Date.MinValue marks an item without a publication date. In that case the time
                ' span is left out and only the category is shown.
                Dim timeSpan As New tagSpan("time")

                timeSpan.Tags.Append(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(cNews.pubDate, ApplicationUIElement.NavTopNewsPubbDate))

                tSpan.Tags.Add(subjectSpan)
                tSpan.Tags.Add(timeSpan)

            Else

                tSpan.Tags.Add(subjectSpan)

            End If

            ' Titolo della notizia
            Dim titleSpan As New tagSpan("message")

            titleSpan.Tags.Append(cNews.Title, enStringContent.Dirty)

            ' The image span, when present, comes before the category/date block and the title
            ' inside the link.
            If imgSpan IsNot Nothing Then

                tagLink.Tags.Add(imgSpan)

            End If

            tagLink.Tags.Add(tSpan)
            tagLink.Tags.Add(titleSpan)

            ' Crea il \li
            tagNews = New tagLi()

            tagNews.Tags.Add(tagLink)

        Catch ex As Exception

            tagNews = Nothing

            ' The exception is logged and not rethrown, so one broken item does not stop the
            ' others.
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        ' Restituisce il tag
        Return tagNews

    End Function

    ''' <summary>
    ''' Crea il dropdown utente
    ''' </summary>
    ''' <param name="tagContainer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proAppendMenuUser(ByRef tagContainer As tagUl) As Integer

        Dim tagLi = New tagLi(" ")

        Dim tagA = New tagA("user-profile dropdown-toggle", New clNavajoTagAttribute("aria-expanded", "false"),
                            New clNavajoTagAttribute("data-toggle", "dropdown"), New clNavajoTagAttribute("href", "javascript:;"))

        Dim tagSymbol As New tagGnFAwesome(enSymbolsAwesome.fa_angle_down, enFStyle.Small)

        Dim tagAvatar As New DynamicValueProviderEventHandler(AddressOf user_avatar_Provider)

        Dim tagNickname As New DynamicValueProviderEventHandler(AddressOf user_nickname_Provider)

        ' Avatar and nickname are resolved through providers each time the tag renders, so they
        ' follow the current User value.
        tagA.Tags.Add(tagAvatar)
        tagA.Tags.Add(tagNickname)
        tagA.Tags.Add(tagSymbol)

        tagLi.Tags.Add(tagA)

        ' Custom dropdown
        tagLi.Tags.Add(TagUserDropDown)

        tagContainer.Tags.Add(tagLi)

        ' Returns the number of list items added, always one here.
        Return 1

    End Function

    ''' <summary>
    ''' Crea i menu nel menu in base ai permessi dell'utente
    ''' </summary>
    ''' <param name="tagContainer"></param>
    ''' <param name="sLayoutName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proAppendMenuSections(ByRef tagContainer As tagUl, sLayoutName As String) As Integer

        Dim iCount As Integer = 0

        For Each oMenuRow As DataRow In tableMenuLayout.Select(String.Format(" Layout = '{0}' AND Visible = True ", sLayoutName), " ID ASC ")

        Next

        Return iCount

    End Function

    ''' <summary>
    ''' Si sottoscrive ai task che generano le notizie e gli aggiornamenti
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proSubscribeTasks() As Boolean

        Dim bResult As Boolean = False

        Try

            ' Cerca il task
            Dim sWhere As String = String.Format(" Name = '{0}' ", TASK_NAME)

            ' TASK_NAME is placed between single quotes in the filter expression, so it must not
            ' contain a quote.
            Dim iTasks As IList(Of clTaskWrapper) = Scheduler.FilterTaskWrappers(sWhere)

            ' When several tasks share the name, only the first is reused and subscribed;
            ' otherwise a new task is created.
            If (iTasks IsNot Nothing) AndAlso (iTasks.Count > 0) Then

                ' Recupera il task che ha già
                cTask = iTasks.Item(0)

            Else

                ' Crea il task
                cTask = Scheduler.NewTask(TASK_NAME, True)

            End If

            ' Sottoscrive il task
            If cTask IsNot Nothing Then

                ' Only the end of the task is observed; when it fires, the badge and the list are
                ' rebuilt from the global object.
                AddHandler cTask.TaskTerminate, AddressOf task_Terminate

                ' Ok
                bResult = True

            End If

        Catch ex As Exception

            bResult = False

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        ' A failure is logged and returns False. The constructor ignores the result, so the bar
        ' still renders, only without live refresh.
        Return bResult

    End Function

    ''' <summary>
    ''' Riferimento al task in carica di fornire gli aggiornamenti
    ''' </summary>
    ''' <remarks></remarks>
    Private cTask As clTaskWrapper

    ''' <summary>
    ''' Ottiene la lista dei link personalizzati tra cui scegliere
    ''' </summary>
    ''' <param name="sValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function proGetCustomUserMenuLink(sValue As String) As INavajoTag()

        Dim cItems As List(Of INavajoTag) = Nothing

        Try

            ' An empty value marks the top-level call. System links come first, then the user's
            ' own. Each is parsed by a recursive call with its own Catch, so a malformed user
            ' value loses only the user links and the system links stay.
            If String.IsNullOrEmpty(sValue) Then

                ' Recupera le configurazioni passo passo
                Dim sConfigValueSys As String = clUtente.SystemUser.Configurazione(CFG_NAVTOP_CUSTOMLINKS)

                Dim sConfigValueUsr As String = clUtente.CurrentUser.Configurazione(CFG_NAVTOP_CUSTOMLINKS)

                ' Esegue una chiamata ricorsiva per leggere la configurazione di sistema
                If Not String.IsNullOrEmpty(sConfigValueSys) Then

                    ' Esegue una chiamata ricorsiva
                    Dim cNewItems As INavajoTag() = proGetCustomUserMenuLink(sConfigValueSys)

                    If (cNewItems IsNot Nothing) AndAlso (cNewItems.Length > 0) Then

                        cItems = New List(Of INavajoTag)(cNewItems)

                    End If

                End If

                ' Esegue una chiamata ricorsiva per leggere le configurazioni del'istanza
                If Not String.IsNullOrEmpty(sConfigValueUsr) Then

                    ' Esegue una chiamata ricorsiva
                    Dim cNewItems As INavajoTag() = proGetCustomUserMenuLink(sConfigValueUsr)


                    If (cNewItems IsNot Nothing) AndAlso (cNewItems.Length > 0) Then

                        If cItems Is Nothing Then

                            cItems = New List(Of INavajoTag)(cNewItems)

                        Else

                            cItems.AddRange(cNewItems)

                        End If

                    End If

                End If

            Else

                ' Example: the four lines "Manual", "docs/manual.pdf", "-", "x" give a link
                ' labelled Manual followed by a divider.
                Dim cValues As String() = sValue.Split({ControlChars.Cr, ControlChars.Lf},
                                                       StringSplitOptions.RemoveEmptyEntries)

                ' Fewer than two non-empty lines give no links at all.
                If (cValues IsNot Nothing) AndAlso (cValues.Length >= 2) Then

                    ' Lines are read in pairs, text then link. With an odd count the last,
                    ' unpaired line is ignored. Blank lines were removed by the split, so they
                    ' never shift the pairing.
                    For i = 0 To cValues.Length - 2 Step 2

                        ' Testo sul \a link
                        Dim sToken As String = cValues(i)

                        ' Link
                        Dim sLink As String = cValues(i + 1)

                        Dim tagLi As tagLi = Nothing

                        ' A "-" text still consumes the following line, whose value is ignored.
                        If sToken = "-" Then

                            tagLi = New tagLi("divider", New clNavajoTagAttribute("role", "separator"))

                        Else

                            tagLi = New tagLi()

                            Dim tagA As New tagA(cEngine.CreateRedirectURL(sLink))

                            Dim tagIcon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_link, "pull-right")

                            tagA.Tags.Add(tagIcon)
                            ' The text is encoded before it is written, while the link goes
                            ' through CreateRedirectURL.
                            tagA.Tags.Append(sToken, enStringContent.Dirty)

                            tagLi.Tags.Add(tagA)

                        End If

                        If cItems Is Nothing Then

                            cItems = New List(Of INavajoTag) From {tagLi}

                        Else

                            cItems.Add(tagLi)

                        End If

                    Next

                End If

            End If

        Catch ex As Exception

            ' Any failure returns Nothing rather than a partial array; user_Provider treats
            ' Nothing and an empty array alike.
            cItems = Nothing

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        If cItems IsNot Nothing Then

            Return cItems.ToArray()

        Else

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Forza la navigazione in modalità INNER
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property RenderMode() As enTagRenderMode

        Get

            ' The getter always reports Dynamic whatever was set, and the setter ignores its
            ' value, so the bar is always rendered in Inner mode.
            Return enTagRenderMode.Dynamic

        End Get
        Set(ByVal Value As enTagRenderMode)

            ' Override dell'implementazione interna

            ' Forza la navigazione in modalità Inner
            MyBase.RenderMode = enTagRenderMode.Dynamic

        End Set

    End Property

    ''' <summary>
    ''' The base class is disposed first. disposedValue is set even when the cleanup below throws,
    ''' and the exception is swallowed, so that cleanup runs at most once.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)

        MyBase.Dispose(disposing)

        Try

            ' Verifica se le risorse sono già state rilasciate
            If Not disposedValue Then

                ' Rimuove il riferimento all'handler
                If cTask IsNot Nothing Then

                    ' Removing the handler drops the reference the task holds to this bar, so a
                    ' later task end neither keeps it alive nor refreshes a disposed bar.
                    ' RemoveHandler matches a delegate for the same method on the same instance,
                    ' so a new AddressOf works here.
                    RemoveHandler cTask.TaskTerminate, AddressOf task_Terminate

                End If

                ' Rimuove il value provider
                If cTagBadge IsNot Nothing Then

                    ' Clearing the provider drops the delegate that points back to this instance.
                    cTagBadge.ValueProvider = Nothing

                End If

                ' Rimuove il value provider
                If cTagNewsDropDown IsNot Nothing Then

                    cTagNewsDropDown.ValueProvider = Nothing

                End If

            End If

        Catch ex As Exception

        End Try

        ' Indica che le risorse sono state rilasciate
        disposedValue = True

    End Sub

#Region "Module Methods Event Handlers"

    ''' <summary>
    ''' Aggiorna il badge e le notizie al termine del task
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub task_Terminate(ByVal sender As clTaskScheduler, e As CancelEventArgs(Of clTaskWrapper))

        ' Effettua il refresh
        If cEngine IsNot Nothing Then

            ' Provvede ad fare un refresh del badge e della lista delle notizie
            cEngine.OnRefreshingNodeInnerHTML(TagBadge.id, TagBadge.InnerHTML)
            ' This id must match the one given to the news dropdown in TagNewsDropDown; the badge
            ' uses its own id property. Reading TagBadge or TagNewsDropDown here builds them if
            ' they do not exist yet.
            cEngine.OnRefreshingNodeInnerHTML(String.Format("{0}.news", TASK_NAME), TagNewsDropDown.InnerHTML)

        End If

    End Sub

    ''' <summary>
    ''' Provider del badge
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub badge_Provider(ByVal sender As INavajoTag, e As Framework.CancelEventArgs(Of Integer))

        ' Recupera gli elementi dal global object
        Dim oObject = BaseApp.Current.GlobalObject(String.Format("{0}.Items", TASK_NAME))

        ' The badge counts every element of the global list, including non-RSS ones, and has no
        ' cap. With ten items it shows 10 while the dropdown lists at most six.
        If (oObject IsNot Nothing) AndAlso (TypeOf oObject Is ArrayList) Then

            Dim cItems As ArrayList = DirectCast(oObject, ArrayList)

            If cItems.Count > 0 Then

                e.Value = cItems.Count

            Else

                ' Ok
                e.Value = 0

            End If

        Else

            ' Ok
            e.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Provider delle notizie
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub news_Provider(ByVal sender As INavajoTag, e As Framework.CancelEventArgs(Of clNavajoTagCollection))

        ' Crea il tagCollection
        Dim cTags As New List(Of INavajoTag)(6)

        Try

            ' iCount counts only entries actually added. A non-RSS element, or an entry whose
            ' build failed, uses up no index, so the "index" passed to the news page is the
            ' position in this list, not in the global ArrayList.
            Dim iCount As Integer = 0

            ' Recupera gli elementi dal global object
            Dim oObject = BaseApp.Current.GlobalObject(String.Format("{0}.Items", TASK_NAME))

            If (oObject IsNot Nothing) AndAlso (TypeOf oObject Is ArrayList) Then

                Dim cItems As ArrayList = DirectCast(oObject, ArrayList)

                If cItems.Count > 0 Then

                    ' Aggiunge il filtro
                    For Each item In cItems

                        ' Controlla se è una notizia
                        If TypeOf item Is clRSSItem Then

                            ' Riferimento all'item
                            Dim cItem As clRSSItem = DirectCast(item, clRSSItem)

                            ' Crea la notizia nella lista
                            Dim tagItem As tagLi = proAppendNews(cItem, iCount)

                            ' proAppendNews returns INavajoTag and the result is narrowed to tagLi
                            ' above. An override returning another tag type raises an exception
                            ' that cancels the whole list. A Nothing result from a failed build is
                            ' simply skipped.
                            If tagItem IsNot Nothing Then

                                ' Aggiunge alla lista
                                cTags.Add(tagItem)

                                ' Caps the list at six news entries. iCount is checked before it
                                ' is incremented: entries built with index 0 to 4 raise it to 5,
                                ' and the sixth entry, built with index 5, ends the loop. This
                                ' matches the initial capacity of cTags.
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

            ' iCount is still zero only when no entry was added; then the placeholder text is the
            ' only item. Otherwise the link to all the news is appended after the (at most six)
            ' entries.
            If iCount = 0 Then

                ' Ok
                Dim tagNewsItem As New tagLi()

                Dim tagDetailsDiv As New tagDiv("text-center")

                Dim tagDetails As New tagF(enFStyle.Small)

                Dim tagRefreshIcon As New tagGnFAwesome(enSymbolsAwesome.fa_refresh)

                tagDetails.Tags.Append(sResourceNoNotizie)

                tagDetailsDiv.Tags.Add(tagDetails)
                tagDetailsDiv.Tags.Add(tagRefreshIcon)

                tagNewsItem.Tags.Add(tagDetailsDiv)

                ' Aggiunge alla lista
                cTags.Add(tagNewsItem)

            Else

                Dim tagNewsItem As New tagLi()

                Dim tagDetailsDiv As New tagDiv("text-center")

                Dim uUri = cEngine.CreateDomainURL("/home/news.html", BaseApp.GetString("Visualizza tutte le notizie"))

                Dim tagDetails As New tagA(uUri)

                Dim tagDetailsInfo As New tagF(enFStyle.Small)

                Dim tagRefreshIcon As New tagGnFAwesome(enSymbolsAwesome.fa_chevron_circle_right)

                tagDetailsInfo.Tags.Append(sResourceTutteNotizie)

                tagDetails.Tags.Add(tagDetailsInfo)
                tagDetails.Tags.Add(tagRefreshIcon)

                tagDetailsDiv.Tags.Add(tagDetails)

                tagNewsItem.Tags.Add(tagDetailsDiv)

                ' Aggiunge alla lista
                cTags.Add(tagNewsItem)

            End If

        Catch ex As Exception

            ' With cTags set to Nothing, the Finally block leaves e.Value untouched. A failure
            ' therefore yields a cancelled event with no collection, never a partial list.
            cTags = Nothing

            e.Cancel = True

        Finally

            Dim cCollection As clNavajoTagCollection

            ' Inserisce nella collezione
            If cTags IsNot Nothing Then

                cCollection = New clNavajoTagCollection

                cCollection.AddRange(cTags.ToArray(), False)

                ' Aggiorna la referenza
                e.Value = cCollection

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Provider dell'utente
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub user_Provider(ByVal sender As INavajoTag, e As Framework.CancelEventArgs(Of clNavajoTagCollection))

        ' Verifica se non c'è utente
        If User Is Nothing Then

            ' Without a user the dropdown is cancelled and gets no value.
            e.Cancel = True

            Exit Sub

        End If

        ' Crea il tagCollection
        Dim cTags As New List(Of INavajoTag)(2)

        ' Ottiene eventuali link custom
        Dim cAdditionalLinks As INavajoTag() = proGetCustomUserMenuLink(String.Empty)

        Try

            ' Crea il \li
            Dim tagLiInfo As New tagLi()
            Dim tagLiHome As New tagLi()
            Dim tagLiHelp As New tagLi()
            Dim tagLiDivider As New tagLi("divider", New clNavajoTagAttribute("role", "separator"))
            Dim tagLiLogOut As New tagLi()

            ' Crea il \a
            Dim uDetails = cEngine.CreateDelegateURL(Of Object)(AddressOf Jallavik.Macchine.Core.Bridge.WinManager_OpenPro, BaseApp.GetString("Proprietà dell'utente"),
                                                     New clDictionaryResolver From {{"sObject", "Utente"}, {"gGUID", User.UserGUID.ToString()}})

            Dim tagInfo As New tagA(uDetails)

            Dim tagHome As New tagA(cEngine.CreateDomainURL("/home/admin/settings.html", BaseApp.GetString("Impostazioni della Home")))

            Dim tagHelp As New tagA(cEngine.CreateBridgeURLForSharedMethod("Jallavik.Macchine.Core.Bridge", "ShowHelp", BaseApp.GetString("Guida in linea del software"),
                                                                           New clDictionaryResolver From {{"sTopic", "cem4_Rapida_Finestre_Home"}}))

            ' The logout link targets clUtente.CurrentUser by name, not the User held by this bar.
            Dim tagLogout As New tagA(cEngine.CreateBridgeURLForPublicMethodInSharedProperty("Jallavik.Framework.Users.clUtente", NameOf(clUtente.CurrentUser), NameOf(clUtente.Logout),
                                                                                             BaseApp.GetString("Cambia utente")))

            Dim tagIcon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_edit, "pull-right")

            Dim tagHomeIcon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_wrench, "pull-right")

            Dim tagHelpIcon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_question_sign, "pull-right")

            Dim tagExitIcon As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_off, "pull-right")

            tagInfo.Tags.Add(tagIcon)
            tagInfo.Tags.Append(BaseApp.GetString("Proprietà dell'utente"))

            tagHome.Tags.Add(tagHomeIcon)
            tagHome.Tags.Append(BaseApp.GetString("Impostazioni della Home"))

            tagHelp.Tags.Add(tagHelpIcon)
            tagHelp.Tags.Append(BaseApp.GetString("Guida in linea del software"))

            tagLogout.Tags.Add(tagExitIcon)
            tagLogout.Tags.Append(BaseApp.GetString("Cambia utente"))

            tagLiInfo.Tags.Add(tagInfo)
            tagLiHome.Tags.Add(tagHome)
            tagLiHelp.Tags.Add(tagHelp)
            tagLiLogOut.Tags.Add(tagLogout)

            ' Order: properties, home settings, help, then the custom links behind their own
            ' divider when any exist, then a divider and logout last.
            cTags.Add(tagLiInfo)
            cTags.Add(tagLiHome)
            cTags.Add(tagLiHelp)

            ' Aggiunge la configurazione custom
            If (cAdditionalLinks IsNot Nothing) AndAlso (cAdditionalLinks.Length > 0) Then

                ' Aggiunge al tagCollection
                cTags.Add(New tagLi("divider", New clNavajoTagAttribute("role", "separator")))

                cTags.AddRange(cAdditionalLinks)

            End If

            ' The divider before logout is always added, whether or not there are custom links.
            cTags.Add(tagLiDivider)
            cTags.Add(tagLiLogOut)

        Catch ex As Exception

            ' As in news_Provider, a failure leaves e.Value unset and cancels the event.
            cTags = Nothing

            e.Cancel = True

        Finally

            Dim cCollection As clNavajoTagCollection

            ' Inserisce nella collezione
            If cTags IsNot Nothing Then

                cCollection = New clNavajoTagCollection

                cCollection.AddRange(cTags.ToArray(), False)

                ' Aggiorna la referenza
                e.Value = cCollection

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Restituisce l'immagine dell'avatar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub user_avatar_Provider(ByVal sender As INavajoTag, e As Framework.EventArgs(Of String))

        ' Any failure, including a missing user or image, yields an empty string, so the header
        ' shows no avatar instead of failing.
        Try

            ' Recupera l'immagine dell'avatar
            Dim oImage As Image = User.Campi("AVATAR.24")

            ' Riferimento all'immagine
            Dim sImage As String = If(oImage Is Nothing, String.Empty, cEngine.Resources.WriteImage(oImage))

            ' Crea un riferimento ad un immagine
            If Not String.IsNullOrEmpty(sImage) Then

                ' Crea il tag
                Dim tagImg As New tagImg(sImage, "User avatar")

                ' The provider supplies markup, not a tag, so the image HTML is produced here.
                e.Value = tagImg.HTML

            Else

                ' OK
                e.Value = String.Empty

            End If

        Catch ex As Exception

            ' OK
            e.Value = String.Empty

        End Try

    End Sub

    ''' <summary>
    ''' Restituisce il nickname dell'utente
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub user_nickname_Provider(ByVal sender As INavajoTag, e As Framework.EventArgs(Of String))

        ' Ottiene il nickname dell'utente
        e.Value = User.Campi("CI")

    End Sub


#End Region

#Region "Module Methods"

    ''' <summary>
    ''' Testo del link a tutte le notizie
    ''' </summary>
    ''' <remarks></remarks>
    Private sResourceTutteNotizie As String

    ''' <summary>
    ''' Testo mostrato quando non ci sono notizie
    ''' </summary>
    ''' <remarks></remarks>
    Private sResourceNoNotizie As String

    ''' <summary>
    ''' Tabella del layout dei menu
    ''' </summary>
    ''' <remarks></remarks>
    Private tableMenuLayout As DataTable

    ''' <summary>
    ''' Crea la barra di navigazione superiore
    ''' </summary>
    ''' <param name="sLayoutName"></param>
    ''' <param name="cEngineNEW"></param>
    ''' <param name="cUserNEW"></param>
    ''' <param name="cParentTagNEW"></param>
    ''' <remarks></remarks>
    Public Sub New(sLayoutName As String, ByRef cEngineNEW As clNavajoFakeWebServer, ByRef cUserNEW As clUtente, ByRef cParentTagNEW As INavajoTag)

        MyBase.New(cParentTagNEW)

        ' cEngine must be set before anything below builds URLs or tags that read it.
        cEngine = cEngineNEW
        cTask = Nothing
        cTagBadge = Nothing
        cTagNewsDropDown = Nothing
        cUser = cUserNEW

        ' Risorse testuali
        sResourceTutteNotizie = BaseApp.GetString("Tutte le notizie")
        ' Both texts are read once here and reused on every rebuild of the news list.
        sResourceNoNotizie = BaseApp.GetString("Nessuna notizia presente")

        ' Layout dei menu
        tableMenuLayout = BaseApp.Current.LocaleDataSet.Tables("MenuLayout")

        ' Toggle del menu
        proAppendMenuToggle()

        ' Container dei menu
        Dim tagContainer As New tagUl("nav navbar-nav navbar-right")

        ' The user menu and its providers are built only when a user is given;
        ' user_nickname_Provider reads User without a check and relies on this.
        If cUserNEW IsNot Nothing Then

            proAppendMenuUser(tagContainer)

        End If

        proAppendMenuSections(tagContainer, sLayoutName)

        ' Building the badges creates TagBadge and TagNewsDropDown with their element ids before
        ' the task subscription below can refresh them.
        proAppendBadges(tagContainer)

        ' The list is added after all its items and after the toggle container, so the toggle
        ' comes first among the bar's tags.
        Me.Tags.Add(tagContainer)

        ' Sottoscrive i task
        proSubscribeTasks()

    End Sub

#End Region

End Class

End Namespace
