' Builds the HTML body of an AdminLTE-styled home page shell: a top navbar, a left sidebar with a
' brand link and menu, a content area, a footer, and the stylesheet and script tags the theme
' needs. Subclasses and listeners fill the content area through three cancellable events (content
' header, content, modals), raised in that order while the body is built. Navbar, sidebar and
' brand link are cached in the parent's Library under fixed keys, so they are built once and
' reused. Alerts and jQuery snippets are collected in keyed dictionaries, typically during Init,
' and written out when the body is built. A browser check in Init can add one of these alerts.
Imports System.IO
Imports Navajo = Jallavik.Framework.UI.Navajo
Imports Bootstrap = Jallavik.ADR.Web.Core.Bootstrap
Imports BaseApp = Jallavik.Framework.App.BaseApp
Imports ADRBaseApp = Jallavik.Framework.App.BaseApp(Of Jallavik.ADR.App.ADRApp)


Namespace Home
  Partial Public MustInherit Class pageHomeEmpty
    Inherits Bootstrap.Pages.absBsPage

#Region " Eventi "
    ''' <summary>
    ''' Returns False when nobody is subscribed. Because this class handles its own
    ''' GeneratingContentHeader event, the instance always has at least that handler, so in practice
    ''' the event is raised. Only when no handler sets Cancel is the args object passed on to the
    ''' overload that takes it, and that overload's result becomes the return value.
    ''' </summary>
    Protected Overridable Function OnGeneratingContentHeader(ByVal main As Navajo.Base.tagDiv) As Boolean
      Dim bOK As Boolean = False

      If Events("GeneratingContentHeader") IsNot Nothing Then
        Dim oArgs As New AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventArgs(Of Navajo.Base.tagDiv)(main)
        oArgs.Cancel = False
        RaiseEvent GeneratingContentHeader(Me, oArgs)
        bOK = Not oArgs.Cancel

        If bOK Then
          bOK = OnGeneratingContentHeader(oArgs)
        End If
      End If

      Return bOK
    End Function

    ''' <summary>
    ''' Handlers are stored in the Events list under the event's name, not in a field. When a
    ''' delegate is already stored, the new one is chained onto it with Delegate.Combine; when none
    ''' is stored, it goes through Events.AddHandler.
    ''' </summary>
    Public Custom Event GeneratingContentHeader As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv)
      AddHandler(ByVal value As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))
        Dim oHandler As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv) = CType(Events("GeneratingContentHeader"), AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))

        If oHandler Is Nothing Then
          Events.AddHandler("GeneratingContentHeader", value)
        Else
          Events("GeneratingContentHeader") = CType([Delegate].Combine(oHandler, value), AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))
        End If
      End AddHandler

      RemoveHandler(ByVal value As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))
        Dim oHandler As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv) = CType(Events("GeneratingContentHeader"), AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))

        If oHandler Is Nothing Then
          Events.RemoveHandler("GeneratingContentHeader", value)
        Else
          Events("GeneratingContentHeader") = CType([Delegate].Remove(oHandler, value), AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))
        End If
      End RemoveHandler

      RaiseEvent(ByVal sender As Navajo.Core.Interfaces.INavajoTag, ByVal e As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventArgs(Of Navajo.Base.tagDiv))
        ' Reads the stored delegate at raise time, so handlers added or removed during rendering
        ' take effect on the next raise. If nothing is stored, the raise does nothing.
        Dim oHandler As AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv) = CType(Events("GeneratingContentHeader"), AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventHandler(Of Navajo.Base.tagDiv))

        If oHandler IsNot Nothing Then
          oHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True only when at least one handler is subscribed and none set Cancel; with no
    ''' subscribers it returns False. The caller in proAppendTagBody ignores the result.
    ''' </summary>
    Protected Overridable Function OnGeneratingContent(ByVal main As Navajo.Base.tagDiv) As Boolean
      Dim bOK As Boolean = False

      If Events("GeneratingContent") IsNot Nothing Then
        Dim oArgs As New Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)(main)
        oArgs.Cancel = False
        RaiseEvent GeneratingContent(Me, oArgs)
        bOK = Not oArgs.Cancel
      End If

      Return bOK
    End Function

    Public Custom Event GeneratingContent As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv))
      AddHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        Dim oHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)) = CType(Events("GeneratingContent"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))

        If oHandler Is Nothing Then
          Events.AddHandler("GeneratingContent", value)
        Else
          Events("GeneratingContent") = CType([Delegate].Combine(oHandler, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        End If
      End AddHandler

      RemoveHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        Dim oHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)) = CType(Events("GeneratingContent"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))

        If oHandler Is Nothing Then
          Events.RemoveHandler("GeneratingContent", value)
        Else
          Events("GeneratingContent") = CType([Delegate].Remove(oHandler, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        End If
      End RemoveHandler

      RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv))
        Dim oHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)) = CType(Events("GeneratingContent"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))

        If oHandler IsNot Nothing Then
          oHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Unlike the two methods above, starts from True, so with no subscribers the result is True.
    ''' It is False only if a handler cancels.
    ''' </summary>
    Protected Overridable Function OnGeneratingModals(ByVal main As Navajo.Base.tagDiv) As Boolean
      Dim bOK As Boolean = True

      If Events("GeneratingModals") IsNot Nothing Then
        Dim oArgs As New Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)(main)
        oArgs.Cancel = False
        RaiseEvent GeneratingModals(Me, oArgs)
        bOK = Not oArgs.Cancel
      End If

      Return bOK
    End Function

    ''' <summary>
    ''' Same storage scheme as the other custom events: keyed by name in Events, with Combine and
    ''' Remove applied to the stored delegate.
    ''' </summary>
    Public Custom Event GeneratingModals As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv))
      AddHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        Dim oHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)) = CType(Events("GeneratingModals"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))

        If oHandler Is Nothing Then
          Events.AddHandler("GeneratingModals", value)
        Else
          Events("GeneratingModals") = CType([Delegate].Combine(oHandler, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        End If
      End AddHandler

      RemoveHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        Dim oHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)) = CType(Events("GeneratingModals"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))

        If oHandler Is Nothing Then
          Events.RemoveHandler("GeneratingModals", value)
        Else
          Events("GeneratingModals") = CType([Delegate].Remove(oHandler, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))
        End If
      End RemoveHandler

      RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv))
        Dim oHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)) = CType(Events("GeneratingModals"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagDiv)))

        If oHandler IsNot Nothing Then
          oHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event
#End Region 'Eventi

#Region " Proprietà "
    ''' <summary>
    ''' Empty means "not yet resolved"; the getter fills it in lazily.
    ''' </summary>
    Private sCustomThemePath As String = String.Empty

    ''' <summary>
    ''' On first read after Init, or after being set to an empty string, this falls back to the
    ''' "dist" folder under ResourcesRoot. For example, if ResourcesRoot is "res", the result is
    ''' Path.Combine("res", "dist"). Theme CSS and JS paths in this class are built from this value.
    ''' </summary>
    Public Overridable Property CustomThemePath As String
      Get
        If String.IsNullOrEmpty(sCustomThemePath) Then
          sCustomThemePath = Path.Combine(ResourcesRoot, "dist")
        End If

        Return sCustomThemePath
      End Get
      Protected Set(ByVal value As String)
        sCustomThemePath = value
      End Set
    End Property

    Public Overridable ReadOnly Property AsideColumnBrandLogo As Navajo.Core.Interfaces.INavajoTag
      Get
        ' The parent's Library acts as a shared cache keyed by this path-like string. A tag stored
        ' here by anyone, including another page, is reused as is.
        Dim oTag As Navajo.Core.Interfaces.INavajoTag = Parent.Library("/*/*.*:AsideColumnBrandLogo")

        If oTag Is Nothing Then
          ' Default brand link points to the dashboard URL, with a localized tooltip text. Its
          ' label is the application's public name followed by " Home".
          oTag = New Navajo.Base.tagA(Parent.CreateDomainURL("/home/dashboard.html", BaseApp.GetString("Mostra la dashboard")), _
                                      "brand-link")
          Dim oBrandText As New Navajo.Base.tagSpan("brand-text font-weight-light")
          oBrandText.Tags.Append(BaseApp.Current.PublicName & " Home")
          oTag.Tags.Add(oBrandText)

          Parent.Library("/*/*.*:AsideColumnBrandLogo") = oTag
        End If

        Return oTag
      End Get
    End Property

    ''' <summary>
    ''' On a cache hit of the expected type, only the User is refreshed to the current user, so a
    ''' cached sidebar reflects whoever is signed in now. A missing entry, or one of another type,
    ''' is replaced by a new tag from Parent.CreateTag using the "HOME.ASIDESIDEBAR" identifier.
    ''' </summary>
    Public Overridable ReadOnly Property AsideSidebar As Navajo.Core.Interfaces.INavajoTag
      Get
        Dim o As Object = Parent.Library("/*/*.*:AsideSidebar")

        If o IsNot Nothing AndAlso TypeOf (o) Is UI.Bars.tagAsideSidebar Then
          DirectCast(o, UI.Bars.tagAsideSidebar).User = Framework.Users.clUtente.CurrentUser
        Else
          o = Parent.CreateTag(Of Navajo.Core.Interfaces.INavajoTag)("/*/*.*:AsideSidebar", _
                                                                     "HOME.ASIDESIDEBAR", _
                                                                     Parent, _
                                                                     Framework.Users.clUtente.CurrentUser)

          Parent.Library("/*/*.*:AsideSidebar") = o
        End If

        Return CType(o, Navajo.Core.Interfaces.INavajoTag)
      End Get
    End Property

    ''' <summary>
    ''' Same caching and refresh rule as AsideSidebar, applied to tagTopNavbar with the
    ''' "HOME.TOPNAVBAR" identifier.
    ''' </summary>
    Public Overridable ReadOnly Property TopNavbar As Navajo.Core.Interfaces.INavajoTag
      Get
        Dim o As Object = Parent.Library("/*/*.*:TopNavbar")

        If o IsNot Nothing AndAlso TypeOf (o) Is UI.Bars.tagTopNavbar Then
          DirectCast(o, UI.Bars.tagTopNavbar).User = Framework.Users.clUtente.CurrentUser
        Else
          o = Parent.CreateTag(Of Navajo.Core.Interfaces.INavajoTag)("/*/*.*:TopNavbar", _
                                                                     "HOME.TOPNAVBAR", _
                                                                     Parent, _
                                                                     Framework.Users.clUtente.CurrentUser)

          Parent.Library("/*/*.*:TopNavbar") = o
        End If

        Return CType(o, Navajo.Core.Interfaces.INavajoTag)
      End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until the first non-null alert is set. Readers must handle the Nothing case,
    ''' as the indexer below does.
    ''' </summary>
    Protected dicAlerts As Dictionary(Of String, Bootstrap.Components.tagBsDivAlert) = Nothing
    ''' <summary>
    ''' Collezione dei Bootstrap.Components.tagBsDivAlert da visualizzare prima del contenuto messaggio della pagina
    ''' </summary>
    Default Public Overridable Property Alerts(ByVal sKey As String) As Bootstrap.Components.tagBsDivAlert
      Get
        ' Returns Nothing for an unknown key, or when no alert has been stored yet; it never
        ' throws for a missing key.
        Dim oTag As Bootstrap.Components.tagBsDivAlert = Nothing

        If dicAlerts IsNot Nothing AndAlso dicAlerts.Count > 0 Then
          If Not dicAlerts.TryGetValue(sKey, oTag) Then
            oTag = Nothing
          End If
        End If

        Return oTag
      End Get
      Set(ByVal value As Bootstrap.Components.tagBsDivAlert)
        ' Assigning Nothing removes the key, and assigning a value replaces any existing one. For
        ' example, Alerts("ie") = tag followed by Alerts("ie") = Nothing leaves the dictionary
        ' empty but not Nothing.
        If dicAlerts Is Nothing Then
          If value IsNot Nothing Then
            dicAlerts = New Dictionary(Of String, Bootstrap.Components.tagBsDivAlert) From {{sKey, value}}
          End If
        Else
          If dicAlerts.ContainsKey(sKey) Then dicAlerts.Remove(sKey)

          If value IsNot Nothing Then dicAlerts.Add(sKey, value)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Key per snippet, so setting the same key twice keeps only the last snippet.
    ''' </summary>
    Protected dicFunctions As Dictionary(Of String, String)
    ''' <summary>
    ''' Collezione delle funzioni jscript da inserire in <see cref="Navajo.Base.tagBody"/> della pagina.
    ''' </summary>
    Public Overridable Property Functions(ByVal sKey As String) As String
      Get
        Dim sFunc As String = String.Empty

        If dicFunctions IsNot Nothing AndAlso dicFunctions.Count > 0 Then
          If Not dicFunctions.TryGetValue(sKey, sFunc) Then
            sFunc = String.Empty
          End If
        End If

        Return sFunc
      End Get
      Set(ByVal value As String)
        ' Null or empty text acts as a delete. The dictionary is created only when the first
        ' non-empty snippet arrives, and the getter returns String.Empty for a missing key.
        If dicFunctions Is Nothing Then
          If Not String.IsNullOrEmpty(value) Then
            dicFunctions = New Dictionary(Of String, String) From {{sKey, value}}
          End If
        Else
          If dicFunctions.ContainsKey(sKey) Then dicFunctions.Remove(sKey)

          If Not String.IsNullOrEmpty(value) Then dicFunctions.Add(sKey, value)
        End If
      End Set
    End Property
#End Region 'Proprietò

#Region " Inizializzazione "
    ''' <summary>
    ''' Returns False only when the base Init fails; otherwise True, whether or not a browser alert
    ''' was added.
    ''' </summary>
    Public Overrides Function Init() As Boolean
      If MyBase.Init Then
        ' Clears the cached theme path so that CustomThemePath is recomputed from the current
        ' ResourcesRoot on its next read.
        Me.sCustomThemePath = String.Empty

        ' Browsers reporting a major version below 10 get a danger alert. Below 8 they are told
        ' the version is unsupported; 8 and 9 get the "not fully supported" wording. For example,
        ' version 9.0 gives the second title, with "9.0" inserted into the message and the upgrade
        ' advice appended.
        If BaseApp.Current.EventMan.IEVersion.Major < 10 Then
          Dim sMessage As String = BaseApp.GetString("Il software richiede Internet Explorer 10 o superiore installato; se il tuo sistema operativo lo supporta, è consigliabile scaricarlo subito.")
          Dim sTitle As String = String.Empty

          If BaseApp.Current.EventMan.IEVersion.Major < 8 Then
            sTitle = BaseApp.GetString("Versione del browser non supportata")
            sMessage = BaseApp.GetStringFormat("Questa versione del browser ({0}) non è supportata. {1}", _
                                               BaseApp.Current.EventMan.IEVersion.ToString, _
                                               sMessage)
          Else
            sTitle = BaseApp.GetString("Versione del browser non pienamente supportata")
            sMessage = BaseApp.GetStringFormat("Questa versione del browser ({0}) non è pienamente supportata: alcune funzioni potrebbero non essere attive. {1}", _
                                               BaseApp.Current.EventMan.IEVersion.ToString, _
                                               sMessage)
          End If

          If Not String.IsNullOrEmpty(sMessage) Then
            Dim oP As New Navajo.Base.tagP
            Dim oHTitle As New Navajo.Base.tagH(4)
            Dim oIcon As New AdminLTE.Base.tagAdFAwesome(AdminLTE.Core.Enums.enSymbolsAwesome.fa_exclamation_triangle)
            Dim oTag As New Bootstrap.Components.tagBsDivAlert(Bootstrap.Core.Enums.enBsAlertOptions.alert_danger)

            oP.Tags.Append(sMessage)
            oHTitle.Tags.Add(oIcon)
            oHTitle.Tags.Append(" " & sTitle)
            ' The heading (icon plus title) goes before the paragraph, so the alert reads title
            ' first, then the message.
            oTag.Tags.AddRange(New Object() {oHTitle, oP}, False)

            ' The fixed key "ie" means repeated Init calls overwrite this alert instead of adding
            ' a second one.
            Alerts("ie") = oTag
          End If
        End If

        Return True
      Else
        Return False
      End If
    End Function
#End Region 'Inizializzazione

#Region " Append Tag "
    Protected Overrides Sub proAppendTagBody()
      ' Each tag is constructed with its parent, so the nesting of the Using blocks mirrors the
      ' nesting of the generated elements. The body classes select the fixed-layout, mini-sidebar
      ' AdminLTE layout.
      Using oBody As New Navajo.Base.tagBody(Me, "hold-transition sidebar-mini layout-fixed layout-navbar-fixed layout-footer-fixed text-sm")
        ' Wrapper
        Using oWrapper As New Navajo.Base.tagDiv(oBody, "wrapper")
          ' Navbar
          oWrapper.Tags.Add(TopNavbar)

          ' Aside-SideBar
          Using oAside As New Navajo.Base.tagAside(oWrapper, "main-sidebar sidebar-dark-orange bg-secondary elevation-4")
            ' Aside-SideBar Colonna Brand-Logo
            oAside.Tags.Add(AsideColumnBrandLogo)

            ' Aside-SideBar Colonna SideBar 
            Using oSideBar As New Navajo.Base.tagDiv(oAside, "sidebar")
              Using oNav As New Navajo.Base.tagNav(oSideBar, "mt-2", "sidebar-menu")
                oNav.Tags.Add(AsideSidebar)
              End Using
            End Using
          End Using

          ' Content Wrapper. Contains page content
          Using oContentWrapper As New Navajo.Base.tagDiv(oWrapper, "content-wrapper")
            ' Order inside the content wrapper is alerts, then content header, then content, so
            ' alerts appear above everything a subclass or listener adds.
            proAppendAlerts(oContentWrapper)
            OnGeneratingContentHeader(oContentWrapper)
            OnGeneratingContent(oContentWrapper)
          End Using

          ' <footer class="main-footer">
          Using oFooter As New Navajo.Base.tagFooter(oWrapper, "main-footer")
            Using oStrong As New Navajo.Base.tagF(Navajo.Core.Enums.enFStyle.strong, oFooter)
              ' The year is taken from the server clock each time the page is rendered.
              oStrong.Tags.Append("Copyright Jallavik " & Now.Year.ToString)
            End Using
            oFooter.Tags.Append(BaseApp.GetString("Tutti i diritti riservati"))
            ' <div class="float-right d-none d-sm-inline-block">
            Using oDiv As New Navajo.Base.tagDiv(oFooter, "float-right d-none d-sm-inline-block")
              oDiv.Tags.Append(ADRBaseApp.Current.ADRCaption)
            End Using
          End Using

          ' Modals are added to the wrapper after the footer, so they sit outside the content
          ' wrapper.
          OnGeneratingModals(oWrapper)
        End Using

        ' Scripts are appended after the wrapper is finished, which places them at the end of the
        ' body.
        proAppendBodyScript(oBody)
      End Using

    End Sub

    ''' <summary>
    ''' The base scripts are added first. If the base reports failure or the body is Nothing,
    ''' nothing here is added and the base result is returned.
    ''' </summary>
    Protected Overrides Function proAppendBodyScript(ByRef body As Navajo.Base.tagBody) As Boolean
      Dim bOK As Boolean = MyBase.proAppendBodyScript(body)

      If bOK AndAlso body IsNot Nothing Then
        ' Script AdminLTE
        Using oScriptTheme As New Navajo.Base.tagScript(body, Path.Combine(VendorsPath, "overlayScrollbars\js\jquery.overlayScrollbars.min.js"))
        End Using

        Using oScriptTheme As New Navajo.Base.tagScript(body, Path.Combine(CustomThemePath, "js\adminlte.js"))
        End Using

        If CurrentURL IsNot Nothing Then
          Using oScriptCurrentURL As New Navajo.Base.tagScript(body)
            ' JavaScriptStringEncode escapes quotes and backslashes, so the URL cannot break out
            ' of the single-quoted literal.
            oScriptCurrentURL.Tags.Append(String.Format("var CURRENT_URL = '{0}';", System.Web.HttpUtility.JavaScriptStringEncode(CurrentURL.ToString)))
          End Using
        End If

        Using oScriptCustom As New Navajo.Base.tagScript(body, Path.Combine(CustomThemePath, "js\custom.js"))
        End Using

        ' The result of proAppendFunctions is not checked; this method reports True once the base
        ' succeeded.
        proAppendFunctions(body)

        bOK = True
      End If

      Return bOK
    End Function
#End Region 'Append Tag

#Region " Evento GeneratingHead "
    ''' <summary>
    ''' Titolo della pagina.
    ''' </summary>
    Public Overrides Property Title() As String
      Get
        ' A null or empty base title falls back to the Description of ParentAttribute.
        If Not String.IsNullOrEmpty(MyBase.Title) Then
          Return MyBase.Title
        Else
          Return ParentAttribute.Description
        End If
      End Get
      Protected Set(ByVal value As String)
        MyBase.Title = value
      End Set
    End Property

    ''' <summary>
    ''' Runs on every raise of GeneratingContentHeader and always sets the "Home" breadcrumb to the
    ''' dashboard link, overwriting any earlier value under that key.
    ''' </summary>
    Private Sub pageHomeEmpty_GeneratingContentHeader(ByVal sender As Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoTag, ByVal e As Jallavik.ADR.Web.Pages.AdminLTE.Core.Events.AdGeneratingContentHeaderCancelEventArgs(Of Jallavik.Framework.UI.Navajo.Base.tagDiv)) Handles Me.GeneratingContentHeader
      ' Predispongo i link per Bread Crumbs
      e.BreadCrumbs.Item("Home") = Parent.CreateDomainURL("/home/dashboard.html", BaseApp.GetString("Mostra la dashboard"))
    End Sub

    ''' <summary>
    ''' Adds nothing if an earlier handler already cancelled head generation. The links are created
    ''' in this order: icon font, scrollbar CSS, AdminLTE theme, custom.css, then the
    ''' font-liberation stylesheet.
    ''' </summary>
    Private Sub pageHomeEmpty_GeneratingHead(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Navajo.Base.tagHead)) Handles MyBase.GeneratingHead
      If Not e.Cancel Then
        Using oLinkFontAwesome As New Navajo.Base.tagLink(e.Value, Navajo.Core.Enums.enLinkRel.stylesheet, Path.Combine(VendorsPath, "fontawesome-free\css\all.min.css"))
        End Using

        Using oLinkScrollbars As New Navajo.Base.tagLink(e.Value, Navajo.Core.Enums.enLinkRel.stylesheet, Path.Combine(VendorsPath, "overlayScrollbars\css\OverlayScrollbars.min.css"))
        End Using

        Using oLinkTheme As New Navajo.Base.tagLink(e.Value, Navajo.Core.Enums.enLinkRel.stylesheet, Path.Combine(CustomThemePath, "css\adminlte.min.css"))
        End Using

        ' custom.css is linked after the theme stylesheet, so its rules can override the theme's
        ' rules of equal specificity.
        Using oLinkCustom As New Navajo.Base.tagLink(e.Value, Navajo.Core.Enums.enLinkRel.stylesheet, Path.Combine(CustomThemePath, "css\custom.css"))
        End Using

        Using oLinkFont As New Navajo.Base.tagLink(e.Value, Navajo.Core.Enums.enLinkRel.stylesheet, Path.Combine(VendorsPath, "font-liberation\css\font-liberation.css"))
        End Using
      End If
    End Sub

#End Region

#Region " Append Function "
    ''' <summary>
    ''' Always returns True. With no stored snippets, no script tag is emitted at all.
    ''' </summary>
    Protected Overridable Function proAppendFunctions(ByRef body As Navajo.Base.tagBody) As Boolean
      Dim bOK As Boolean = True

      If dicFunctions IsNot Nothing AndAlso dicFunctions.Count > 0 Then
        ' All snippets share one jQuery document-ready callback, so they run after the DOM is
        ' loaded and can see each other's top-level declarations inside that callback.
        Using oScript As New Navajo.Base.tagScript(body)
          oScript.Tags.Append("$(document).ready(function(){")

          ' Snippets are written in the dictionary's enumeration order, each followed by a newline
          ' so that adjacent snippets do not run together on one line.
          For Each sKey As String In dicFunctions.Keys
            oScript.Tags.Append(dicFunctions.Item(sKey))
            oScript.Tags.Append(Environment.NewLine)
          Next

          oScript.Tags.Append("});")
        End Using
      End If

      Return bOK
    End Function
#End Region 'Append Function

  End Class 'pageHomeEmpty

End Namespace
