' Base page for the Home area that lays out a fixed side column, a top bar, a main content area
' and a footer, and leaves the page content and the modal windows to handlers of the
' GeneratingContent and GeneratingModals events. Init may queue a browser-version alert in
' dicAlerts. proAppendTagBody then builds the body, writes the queued alerts ahead of the content,
' adds the modals after the main container, and finally calls proAppendBodyScript. Scripts go out
' in a fixed order that ends with one jQuery ready block built from the Functions dictionary. Side
' and top parts are cached in Parent.Library under string keys, so later reads reuse the same tag
' objects instead of rebuilding them.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Components
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Javascript


Namespace Home


''' <summary>
''' Classe base che descrive la struttura di ogni Pagina della Home.
''' </summary>
''' <remarks></remarks>
Public MustInherit Class pageHomeEmpty
    Inherits Jallavik.Macchine.Web.Core.Bootstrap.Pages.absBsPage


    ''' <summary>
    ''' Evento che scatta prima che la pagina generi il proprio contenuto
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event GeneratingContent As EventHandler(Of CancelEventArgs(Of tagDiv))
        AddHandler(value As EventHandler(Of CancelEventArgs(Of tagDiv)))
            ' Handlers live in the shared Events list under the key "GeneratingContent"; the
            ' stored delegate is read first to decide between registering a new entry and
            ' combining into the existing one.
            Dim evHandler As EventHandler(Of CancelEventArgs(Of tagDiv)) = DirectCast(Events.Item("GeneratingContent"), EventHandler(Of CancelEventArgs(Of tagDiv)))
            If (evHandler Is Nothing) Then
                ' No entry yet, so the list registers this first handler itself.
                Events.AddHandler("GeneratingContent", value)
            Else
                ' An entry exists, so the combined delegate replaces it and handlers run in the
                ' order they were added.
                Events.Item("GeneratingContent") = DirectCast([Delegate].Combine(evHandler, value), EventHandler(Of CancelEventArgs(Of tagDiv)))
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs(Of tagDiv)))
            Dim evHandler As EventHandler(Of CancelEventArgs(Of tagDiv)) = DirectCast(Events.Item("GeneratingContent"), EventHandler(Of CancelEventArgs(Of tagDiv)))
            If (evHandler Is Nothing) Then
                Events.RemoveHandler("GeneratingContent", value)
            Else
                ' Delegate.Remove returns Nothing once the last handler is gone, leaving no
                ' delegate under the key, which the raise and OnGeneratingContent checks treat as
                ' no subscribers.
                Events.Item("GeneratingContent") = DirectCast([Delegate].Remove(evHandler, value), EventHandler(Of CancelEventArgs(Of tagDiv)))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs(Of tagDiv))
            ' The delegate is read at raise time, so handlers added or removed between renders
            ' take effect on the next raise.
            Dim evHandler As EventHandler(Of CancelEventArgs(Of tagDiv)) = DirectCast(Events.Item("GeneratingContent"), EventHandler(Of CancelEventArgs(Of tagDiv)))
            If (Not evHandler Is Nothing) Then
                ' Every handler receives the same args object, so a Cancel set by one handler is
                ' visible to the next one and to the caller.
                evHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Evento che scatta prima che la pagina inizi a generare le finestre modali
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event GeneratingModals As EventHandler(Of CancelEventArgs(Of tagDiv))
        AddHandler(value As EventHandler(Of CancelEventArgs(Of tagDiv)))
            ' Same storage pattern as GeneratingContent, under its own key "GeneratingModals".
            Dim evHandler As EventHandler(Of CancelEventArgs(Of tagDiv)) = DirectCast(Events.Item("GeneratingModals"), EventHandler(Of CancelEventArgs(Of tagDiv)))
            If (evHandler Is Nothing) Then
                Events.AddHandler("GeneratingModals", value)
            Else
                Events.Item("GeneratingModals") = DirectCast([Delegate].Combine(evHandler, value), EventHandler(Of CancelEventArgs(Of tagDiv)))
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs(Of tagDiv)))
            Dim evHandler As EventHandler(Of CancelEventArgs(Of tagDiv)) = DirectCast(Events.Item("GeneratingModals"), EventHandler(Of CancelEventArgs(Of tagDiv)))
            If (evHandler Is Nothing) Then
                Events.RemoveHandler("GeneratingModals", value)
            Else
                Events.Item("GeneratingModals") = DirectCast([Delegate].Remove(evHandler, value), EventHandler(Of CancelEventArgs(Of tagDiv)))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs(Of tagDiv))
            Dim evHandler As EventHandler(Of CancelEventArgs(Of tagDiv)) = DirectCast(Events.Item("GeneratingModals"), EventHandler(Of CancelEventArgs(Of tagDiv)))
            If (Not evHandler Is Nothing) Then
                evHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Evento scatenato prima di generare il contenuto della pagina
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Function OnGeneratingContent(main As tagDiv) As Boolean
        Dim bReturn As Boolean

        ' The default is False, so with no subscriber the result says no content was generated.
        ' Example: one handler that leaves Cancel False gives True, and a handler that sets Cancel
        ' gives False.
        bReturn = False
        'Scateno l'evento
        If (Not Events.Item("GeneratingContent") Is Nothing) Then
            ' The args wrap the content container, so handlers append their markup directly into
            ' it.
            Dim ev As New CancelEventArgs(Of tagDiv)(main)
            ev.Cancel = False
            'Scateno l'evento
            RaiseEvent GeneratingContent(Me, ev)
            'La funzione ritornerà True se non è stata richiesta la cancellazione dell'evento
            bReturn = Not ev.Cancel
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Evento scatenato prima di generare le finestre modali della pagina
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Function OnGeneratingModals(main As tagDiv) As Boolean
        Dim bReturn As Boolean

        ' Unlike OnGeneratingContent the default here is True, so with no subscribers the modals
        ' step reports success.
        bReturn = True
        'Scateno l'evento
        If (Not Events.Item("GeneratingModals") Is Nothing) Then
            ' Here main is the outer body container, so modal markup lands outside main_container.
            Dim ev As New CancelEventArgs(Of tagDiv)(main)
            ev.Cancel = False
            'Scateno l'evento
            RaiseEvent GeneratingModals(Me, ev)
            'La funzione ritornerà True se non è stata richiesta la cancellazione dell'evento
            bReturn = Not ev.Cancel
        End If
        Return bReturn
    End Function

    Private sCustomThemePath As String = String.Empty
    Public Overridable Property CustomThemePath() As String
        Get
            ' Lazy default: a Nothing or empty value is replaced by ResourcesRoot combined with
            ' "build" on first read, so setting it empty restores the default. Example: a
            ' ResourcesRoot of "res" gives "res\build" on Windows.
            If (String.IsNullOrEmpty(sCustomThemePath)) Then
                sCustomThemePath = IO.Path.Combine(ResourcesRoot, "build")
            End If
            Return sCustomThemePath
        End Get
        Protected Set(value As String)
            sCustomThemePath = value
        End Set
    End Property

    Private sVendorsPath As String = String.Empty
    Public Overridable Property VendorsPath() As String
        Get
            ' Same lazy default as CustomThemePath, using the "vendors" folder; every vendor
            ' stylesheet and script path below is combined from this value.
            If (String.IsNullOrEmpty(sVendorsPath)) Then
                sVendorsPath = IO.Path.Combine(ResourcesRoot, "vendors")
            End If
            Return sVendorsPath
        End Get
        Protected Set(value As String)
            sVendorsPath = value
        End Set
    End Property

    'Gestione avvisi pagina
    Protected dicAlerts As Dictionary(Of String, tagBsDivAlert) = Nothing

    ''' <summary>
    ''' Restituisce o imposta la funzione richiesta o una stringa vuota
    ''' </summary>
    ''' <param name="sKey">Codice univoco della funzione (case sensitive)</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected dicFunctions As Dictionary(Of String, String)
    ''' <summary>
    ''' Holds JavaScript fragments by key, which proAppendFunctions emits inside one document-ready
    ''' block. Reading a missing key, or reading before anything was set, gives an empty string
    ''' instead of throwing.
    ''' </summary>
    Public Overridable Property Functions(ByVal sKey As String) As String
        Get
            Dim sReturn As String = String.Empty
            If (Not dicFunctions Is Nothing AndAlso dicFunctions.Count > 0) Then
                If (Not dicFunctions.TryGetValue(sKey, sReturn)) Then
                    sReturn = String.Empty
                End If
            End If
            Return sReturn
        End Get
        Set(value As String)
            ' The dictionary is created only for the first non-empty value, so assigning an empty
            ' string before that leaves it Nothing and proAppendFunctions writes no script.
            If (dicFunctions Is Nothing) Then
                'Se la funzione non esiste viene inizializzata
                If (Not String.IsNullOrEmpty(value)) Then
                    dicFunctions = New Dictionary(Of String, String) From {{sKey, value}}
                End If
            Else
                'Se la funzione esiste la elimino
                If (dicFunctions.ContainsKey(sKey)) Then
                    ' Removing before adding makes assignment a replace, since Add would throw on
                    ' a duplicate key; an empty value therefore just deletes the entry.
                    dicFunctions.Remove(sKey)
                End If

                'Se la nuova funzione ha un valore la aggiungo
                If (Not String.IsNullOrEmpty(value)) Then
                    dicFunctions.Add(sKey, value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default property, so Me("ie") = alert in Init goes through this setter. It follows the same
    ''' rules as Functions: a missing key reads as Nothing, assigning Nothing deletes, and assigning
    ''' again replaces.
    ''' </summary>
    Default Public Overridable Property Alerts(ByVal sKey As String) As tagBsDivAlert
        Get
            Dim tbdReturn As tagBsDivAlert = Nothing
            If (Not dicAlerts Is Nothing AndAlso dicAlerts.Count > 0) Then
                If (Not dicAlerts.TryGetValue(sKey, tbdReturn)) Then
                    tbdReturn = Nothing
                End If
            End If
            Return tbdReturn
        End Get
        Set(value As tagBsDivAlert)
            If (dicAlerts Is Nothing) Then
                'Se l'avviso non esiste viene inizializzato
                If (Not value Is Nothing) Then
                    dicAlerts = New Dictionary(Of String, tagBsDivAlert) From {{sKey, value}}
                End If
            Else
                'Se l'avviso esiste lo elimino
                If (dicAlerts.ContainsKey(sKey)) Then
                    dicAlerts.Remove(sKey)
                End If

                'Se il nuovo avviso ha un valore lo aggiungo
                If (Not value Is Nothing) Then
                    dicAlerts.Add(sKey, value)
                End If
            End If
        End Set
    End Property


    'Titolo della pagina
    Public Overrides Property Title() As String
        Get
            ' A title set through the setter wins; otherwise the description from ParentAttribute
            ' is returned.
            If (Not String.IsNullOrEmpty(MyBase.Title)) Then
                'La classe figlio ha un suo titolo (ad esempio quando il titolo viene caricato dal database o cambia dinamicamente)
                Return MyBase.Title
            Else
                'Altrimenti ritorno la descrizione passata durante la creazione
                Return ParentAttribute.Description
            End If
        End Get
        Protected Set(value As String)
            MyBase.Title = value
        End Set
    End Property

    Private Sub pageHomeEmpty_GeneratingHead(sender As Object, e As CancelEventArgs(Of tagHead)) Handles MyBase.GeneratingHead
        ' Stylesheet links are added to the head only when no earlier handler of GeneratingHead
        ' has cancelled it.
        If (Not e.Cancel) Then
            'Aggiungo i riferimenti al tema locale
            Using New tagLink(e.Value, enLinkRel.stylesheet, IO.Path.Combine(VendorsPath, "font-awesome\css\font-awesome.min.css"))
            End Using
            Using New tagLink(e.Value, enLinkRel.stylesheet, IO.Path.Combine(VendorsPath, "nprogress\nprogress.css"))
            End Using

            Using New tagLink(e.Value, enLinkRel.stylesheet, IO.Path.Combine(VendorsPath, "malihu-custom-scrollbar-plugin\jquery.mCustomScrollbar.min.css"))
            End Using

            ' custom.css follows the vendor stylesheets, so by normal CSS cascade its rules win
            ' over vendor rules of equal specificity.
            Using New tagLink(e.Value, enLinkRel.stylesheet, IO.Path.Combine(CustomThemePath, "css\custom.css"))
            End Using

            'Aggiungo l'associazione al template stile
            Using New tagLink(e.Value, enLinkRel.stylesheet, IO.Path.Combine(VendorsPath, "font-liberation\css\font-liberation.css"))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Crea il titolo della colonna sulla sinistra
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property LeftColumnTitle() As INavajoTag
        Get
            Dim tagReturn As INavajoTag

            ' Cached in Parent.Library: the first read builds the title block and stores it, and
            ' later reads return the stored tag unchanged.
            tagReturn = Parent.Library("/home/*.*:LeftColumnTitle")
            If (tagReturn Is Nothing) Then
                ' Fallback markup is a borderless navbar title div wrapping a link and a span.
                tagReturn = New tagDiv("navbar nav_title", String.Empty, "border: 0;")
                Dim tagTitleLink As New tagA(Parent.CreateDomainURL("/home/dashboard.html", GetString("Mostra la dashboard")), "site_title")
                Dim tagTitleText As New tagSpan()
                ' The title text is the application's public name followed by " Home".
                tagTitleText.Tags.Append(String.Concat(BaseApp.Current.PublicName, " Home"), enStringContent.Dirty)
                tagTitleLink.Tags.Add(tagTitleText)
                tagReturn.Tags.Add(tagTitleLink)
                Parent.Library("/home/*.*:LeftColumnTitle") = tagReturn
            End If
            Return tagReturn
        End Get
    End Property

    ''' <summary>
    ''' Crea le informazioni rapide sul profilo dell'utente
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property MenuProfileQuickInfo() As INavajoTag
        Get
            Dim tagReturn As Object

            tagReturn = Parent.Library("/*/*.*:MenuProfileQuickInfo")
            ' A cached object of the expected type is reused, but its greeting is cleared and its
            ' user refreshed; anything else, including Nothing, is replaced by a new tag from
            ' CreateTag and cached.
            If (Not tagReturn Is Nothing AndAlso TypeOf (tagReturn) Is UI.Controls.tagDivMenuProfileQuickInfo) Then
                With DirectCast(tagReturn, UI.Controls.tagDivMenuProfileQuickInfo)
                    .Greetings = String.Empty
                    .User = Users.clUtente.CurrentUser
                End With
            Else
                ' Only a freshly created tag gets the "Benvenuto" greeting; a reused one has its
                ' greeting emptied just above.
                tagReturn = Parent.CreateTag(Of INavajoTag)("/*/*.*:MenuProfileQuickInfo", Users.clUtente.CurrentUser, Parent, GetString("Benvenuto"))
                Parent.Library("/*/*.*:MenuProfileQuickInfo") = tagReturn
            End If
            Return tagReturn
        End Get
    End Property

    ''' <summary>
    ''' Crea il menu di selezione
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property SidebarMenu() As INavajoTag
        Get
            Dim tagReturn As Object

            ' Built once through CreateTag with the "HOME.SIDEBAR" identifier and then cached; the
            ' protected setter writes the same key, so a replacement menu is also what later reads
            ' return.
            tagReturn = Parent.Library("/home/*.*:SidebarMenu")
            If (tagReturn Is Nothing) Then
                tagReturn = Parent.CreateTag(Of INavajoTag)("/home/*.*:SidebarMenu", "HOME.SIDEBAR", Parent)
                Parent.Library("/home/*.*:SidebarMenu") = tagReturn
            End If
            Return tagReturn
        End Get
        Protected Set(value As INavajoTag)
            Parent.Library("/home/*.*:SidebarMenu") = value
        End Set
    End Property

    ''' <summary>
    ''' Crea il footer del menu laterale
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property SidebarFooter() As INavajoTag
        Get
            Dim tagReturn As INavajoTag

            tagReturn = Parent.Library("/home/*.*:SidebarFooter")
            If (tagReturn Is Nothing) Then
                ' Built once and cached: four icon links with top-placed tooltips, for settings,
                ' help, external sites and logout.
                tagReturn = New tagDiv("sidebar-footer hidden-small")
                Dim tagSettings As New tagA(Parent.CreateDomainURL("/home/admin/settings.html", GetString("Impostazioni della Home")), jsBsTooltips.GetAttributes(enBsTooltipsPlacement.Top, String.Empty, GetString("Opzioni")))
                ' The help link is a bridge URL that calls the shared ShowHelp method with an
                ' sTopic parameter.
                Dim tagHelp As New tagA(Parent.CreateBridgeURLForSharedMethod("Jallavik.Macchine.Core.Bridge", "ShowHelp", GetString("Guida in linea del software"), New clDictionaryResolver From {{"sTopic", "cem4_Rapida_Finestre_Home"}}), jsBsTooltips.GetAttributes(enBsTooltipsPlacement.Top, String.Empty, GetString("Aiuto")))
                Dim tagSites As New tagA(Parent.CreateDomainURL("/home/sites.html", GetString("Collegamenti esterni")), jsBsTooltips.GetAttributes(enBsTooltipsPlacement.Top, String.Empty, GetString("Siti")))
                ' The logout link calls Logout on the object returned by the shared CurrentUser
                ' property.
                Dim tagLogOut As New tagA(Parent.CreateBridgeURLForPublicMethodInSharedProperty("Jallavik.Framework.Users.clUtente", "CurrentUser", "Logout", GetString("Cambia utente")), jsBsTooltips.GetAttributes(enBsTooltipsPlacement.Top, String.Empty, GetString("Logout")))
                ' One attribute instance is passed to all four icons.
                Dim attrHidden As New clNavajoTagAttribute("aria-hidden", "true")
                Dim glyphSettings As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_wrench, enFStyle.Italic, attrHidden)
                Dim glyphHelp As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_question_sign, enFStyle.Italic, attrHidden)
                Dim glyphSites As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_globe, enFStyle.Italic, attrHidden)
                Dim glyphLogOut As New tagBsFGlyphicon(enBsGlyphicon.glyphicon_off, enFStyle.Italic, attrHidden)

                tagSettings.Tags.Add(glyphSettings)
                tagHelp.Tags.Add(glyphHelp)
                tagSites.Tags.Add(glyphSites)
                tagLogOut.Tags.Add(glyphLogOut)
                tagReturn.Tags.AddRange(New Object() {
                    tagSettings,
                    tagHelp,
                    tagSites,
                    tagLogOut
                }, True)
                ' The footer is stored only after all four links are added, so a cached footer is
                ' complete.
                Parent.Library("/home/*.*:SidebarFooter") = tagReturn
            End If
            Return tagReturn
        End Get
    End Property

    Public Overridable ReadOnly Property TopNavigation() As INavajoTag
        Get
            Dim tagReturn As Object

            tagReturn = Parent.Library("/*/*.*:TopNavigation")
            ' Same reuse rule as MenuProfileQuickInfo: a cached tagNavTopNavigation only has its
            ' User refreshed, and anything else is rebuilt with "HOME.TOPNAVIGATION" and the
            ' current user, then cached.
            If (Not tagReturn Is Nothing AndAlso TypeOf (tagReturn) Is UI.Bars.tagNavTopNavigation) Then
                DirectCast(tagReturn, UI.Bars.tagNavTopNavigation).User = Users.clUtente.CurrentUser
            Else
                tagReturn = Parent.CreateTag(Of INavajoTag)("/*/*.*:TopNavigation", "HOME.TOPNAVIGATION", Parent, Users.clUtente.CurrentUser)
                Parent.Library("/*/*.*:TopNavigation") = tagReturn
            End If
            Return tagReturn
        End Get
    End Property


    ''' <summary>
    ''' Metodo chiamato in fase di generazione della pagina
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function Init() As Boolean
        ' Home setup runs only if the base Init succeeds, and a base failure returns False without
        ' touching the theme path or alerts. Clearing sCustomThemePath makes the next
        ' CustomThemePath read fall back to the build folder.
        If (MyBase.Init()) Then
            'Considero di default un tema di sistema
            sCustomThemePath = String.Empty

            'Verifica il browser installato sia aggiornato almeno a Explorer 10
            If (BaseApp.Current.EventMan.IEVersion.Major < 10) Then
                'Prepara il messaggio di errore
                Dim sBrowsing As String = GetString("Il software richiede Internet Explorer 10 o superiore installato; se il tuo sistema operativo lo supporta, è consigliabile scaricarlo subito. In caso negativo, è possibile utilizzare la Home precedente.")
                Dim sTitle As String = String.Empty
                ' Major versions below 10 get an alert: below 8 the title says unsupported, while
                ' 8 and 9 say not fully supported. Example: major version 9 passes the outer test,
                ' takes the Else here, and gets the partial-support title with the version text
                ' inserted into the message.
                If (BaseApp.Current.EventMan.IEVersion.Major < 8) Then
                    sTitle = GetString("Versione del browser non supportata")
                    sBrowsing = GetStringFormat("Questa versione del browser ({0}) non è supportata. {1}", BaseApp.Current.EventMan.IEVersion.ToString, sBrowsing)
                Else
                    sTitle = GetString("Versione del browser non pienamente supportata")
                    sBrowsing = GetStringFormat("Questa versione del browser ({0}) non è pienamente supportata: alcune funzioni potrebbero non essere attive. {1}", BaseApp.Current.EventMan.IEVersion.ToString, sBrowsing)
                End If

                If (Not String.IsNullOrEmpty(sBrowsing)) Then
                    'Prepara la struttura per gestire il messaggio
                    Dim tagText As New tagP()
                    Dim tagHeader As New tagH(4)
                    Dim tagIcon As New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle)
                    Dim tagAlert As New tagBsDivAlert(enBsAlertOptions.alert_danger)
                    tagText.Tags.Append(sBrowsing)
                    tagHeader.Tags.Add(tagIcon)
                    tagHeader.Tags.Append(String.Concat(" ", sTitle))
                    tagAlert.Tags.AddRange(New Object() {tagHeader, tagText}, False)
                    ' Stored under the "ie" key through the default Alerts property;
                    ' proAppendAlerts later writes it at the top of the page content, and a second
                    ' Init replaces it instead of adding a duplicate.
                    Me("ie") = tagAlert
                End If
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Riempie il tag BODY
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub proAppendTagBody()
        ' Body layout: a side column, a top bar, the main column and a footer inside
        ' main_container, with modals added to the outer container after it and the scripts last.
        Using tagBody As New tagBody(Me, "nav-md")
            'Inserisce il div contenitore del tema
            Using divContainer As New tagBsDivContainer(enBsDivContainerClass.container, tagBody, "body")
                'Inserisce il div contenitore principale del tema
                Using divMain As New tagDiv(divContainer, "main_container")
                    'La barra laterale 
                    Using divLeftCol As New tagDiv(divMain, "col-md-3 left_col menu_fixed")
                        ' The side column's parts come from the overridable cached properties, so
                        ' a subclass can replace any one of them on its own.
                        Using divScrollView As New tagDiv(divLeftCol, "left_col scroll_view")
                            'Aggiungo un riferimento al titolo
                            divScrollView.Tags.Add(LeftColumnTitle)
                            divScrollView.Tags.Append("<div class=""clearfix""></div>")
                            'Aggiungo un riferimento al profilo
                            divScrollView.Tags.Add(MenuProfileQuickInfo)
                            divScrollView.Tags.Append("<br />")
                            'Aggiungo un riferimento al menu
                            divScrollView.Tags.Add(SidebarMenu)
                            divScrollView.Tags.Add(SidebarFooter)
                        End Using
                    End Using
                    'Barra superiore con menu principale
                    Using divTopNav As New tagDiv(divMain, "top_nav")
                        Using divNavMenu As New tagDiv(divTopNav, "nav_menu")
                            'Aggiungo un riferimento al menu principale
                            divNavMenu.Tags.Add(TopNavigation)
                        End Using
                    End Using
                    'Contenitore principale
                    Using divRightCol As New tagDiv(divMain, "right_col", New clNavajoTagAttribute() {New clNavajoTagAttribute("role", "main")})
                        'Contenitore del contenuto della pagina
                        Using divContent As New tagBsDivContainer(enBsDivContainerClass.container_fluid, divRightCol)
                            ' Alerts are written before the content event so they appear above the
                            ' page content; the Boolean results of both calls are not used here.
                            proAppendAlerts(divContent)
                            OnGeneratingContent(divContent)
                        End Using
                    End Using
                    'Piede della pagina
                    Using footerPage As New tagFooter(divMain)
                        Using divPullRight As New tagDiv(footerPage, "pull-right")
                            divPullRight.Tags.Append(String.Concat("Copyright Jallavik ", Now.Year.ToString))
                        End Using
                        footerPage.Tags.Append("<div class=""clearfix""></div>")
                    End Using
                End Using

                'Inserisco le finestre modali
                OnGeneratingModals(divContainer)
            End Using
            ' Scripts are appended after the container, so they follow all markup in the body,
            ' including the modals added just before.
            proAppendBodyScript(tagBody)
        End Using
    End Sub


    ''' <summary>
    ''' Inserisce le informazioni del Body relative agli script JS nella coda di elaborazione
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Function proAppendBodyScript(ByRef body As tagBody) As Boolean
        ' Nothing is written and False is returned when body is Nothing; otherwise the result is
        ' True.
        Dim bReturn As Boolean = False
        If (Not body Is Nothing) Then
            'Appendo lo script obbligatorio
            Using New tagScript(body, IO.Path.Combine(VendorsPath, "jquery\dist\jquery.min.js"))
            End Using

            'Appendo prima gli script della classe base e in seguito quelli della classe pubblica
            'e del componente specifico; le dipendenze esternale tornano solo facendo così
            MyBase.proAppendBodyScript(body)
            ' jQuery goes before the base class scripts, and these plugins come after the base
            ' scripts.
            Using New tagScript(body, IO.Path.Combine(VendorsPath, "fastclick\lib\fastclick.js"))

            End Using
            Using New tagScript(body, IO.Path.Combine(VendorsPath, "nprogress\nprogress.js"))
            End Using
            Using New tagScript(body, IO.Path.Combine(VendorsPath, "malihu-custom-scrollbar-plugin\jquery.mCustomScrollbar.concat.min.js"))
                'Importante SOLO se si carica dopo nprogress
            End Using

            ' CURRENT_URL is written before custom.js and before the ready block from
            ' proAppendFunctions.
            proAppendBodyScriptCurrentURL(body)

            'Appendo il file custom per avviare tutto
            Using New tagScript(body, IO.Path.Combine(CustomThemePath, "js\custom.js"))

            End Using

            ' The ready block goes last, after jQuery and the theme script, since it calls $.
            proAppendFunctions(body)

            bReturn = True
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Inserisce le informazioni del Body relative alla variabile che gestisce l'URL corrente
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Function proAppendBodyScriptCurrentURL(ByRef body As tagBody) As Boolean
        Dim bReturn As Boolean = False

        ' Writes nothing and returns False when there is no body or no CurrentURL.
        If (Not body Is Nothing AndAlso Not CurrentURL Is Nothing) Then
            'Appendo l'informazione dell'URL
            Using jsUrl As New tagScript(body)
                ' Example: a CurrentURL whose ToString is "/home/dashboard.html" gives var
                ' CURRENT_URL = '/home/dashboard.html'; the text is escaped for the single quotes.
                jsUrl.Tags.Append(String.Format("var CURRENT_URL = '{0}';", System.Web.HttpUtility.JavaScriptStringEncode(CurrentURL.ToString)))
            End Using

            bReturn = True
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Always returns True, whether or not there were alerts. Nothing is written when no alert was
    ''' ever set; otherwise a clearfix div comes first, followed by the alerts in the dictionary's
    ''' enumeration order.
    ''' </summary>
    Protected Overridable Function proAppendAlerts(ByRef tagDivContent As tagDiv) As Boolean
        Dim bReturn As Boolean = True

        If (Not dicAlerts Is Nothing AndAlso dicAlerts.Count > 0) Then
            'Prepara ad aggiungere il contenuto
            tagDivContent.Tags.Append("<div class=""clearfix""></div>")
            'Inserisce gli avvisi
            For Each objAlert As KeyValuePair(Of String, tagBsDivAlert) In dicAlerts
                tagDivContent.Tags.Add(objAlert.Value)
            Next
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Wraps every stored fragment in a single $(document).ready handler, and always returns True.
    ''' Example: Functions("a") = "x();" and Functions("b") = "y();" give
    ''' $(document).ready(function(){x(); newline y(); newline});. Fragments are concatenated as
    ''' they are, so each must be a complete statement.
    ''' </summary>
    Protected Overridable Function proAppendFunctions(ByRef body As tagBody) As Boolean
        Dim bReturn As Boolean = True

        If (Not dicFunctions Is Nothing AndAlso dicFunctions.Count > 0) Then
            ' <script>
            '  $(document).ready(function () {
            '     ... le mie funzioni ...
            ' })
            ' </script>
            Using tagScr As New tagScript(body)
                'Prepara ad aggiungere il contenuto
                tagScr.Tags.Append("$(document).ready(function(){")
                'Scrive le funzioni
                For Each objAlert As KeyValuePair(Of String, String) In dicFunctions
                    tagScr.Tags.Append(objAlert.Value)
                    tagScr.Tags.Append(Environment.NewLine)
                Next
                tagScr.Tags.Append("});")
            End Using
        End If
        Return bReturn
    End Function

End Class

End Namespace
