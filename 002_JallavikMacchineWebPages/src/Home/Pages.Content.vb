' The content handlers that the pages add to GeneratingContent (in their constructors, Sync or
' proAddHandlersToEvents) and that their files do not hold: each writes the page's body in the
' content div from the members that the page and its managers already have.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Base
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core
Imports Jallavik.Macchine.Web.Pages.UI.Panels
Imports Jallavik.Macchine.Web.Pages.UI.Widgets

Namespace Home

    Partial Public Class pageHomeDashboard
        ''' <summary>
        ''' The dashboard: one row of tiles (recent items, projects, machineries, documents), each counted by its own
        ''' query; the projects, machineries and documents tiles link to the manager page that lists what they count.
        ''' </summary>
        Private Sub pageHomeDashboard_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using cContainer As New tagBsDivContainer(enBsDivContainerClass.container_fluid, e.Value)
                Using cRow As New tagBsDivRow(cContainer, "tile_count")
                    Using New wdgTileRecentsCount(cRow)
                    End Using
                    Using New wdgTileProjectsCount(cRow, Nothing, Me.Parent.CreateDomainURL("/home/man/projects.html"))
                    End Using
                    Using New wdgTileMachineriesCount(cRow, Nothing, Me.Parent.CreateDomainURL("/home/man/machineries.html"))
                    End Using
                    Using New wdgTileDocumentsCount(cRow, Nothing, Me.Parent.CreateDomainURL("/home/man/documents.html"))
                    End Using
                End Using
            End Using
        End Sub
    End Class

    Partial Public Class pageHomeNews
        ''' <summary>One news item: its title linking to the item, its date and its description.</summary>
        Protected Overridable Sub proAppendNews(feedItem As clRSSItem, divMain As tagBsDivContainer)
            Using xPanel As New tagGnDivXPanel(divMain, System.Web.HttpUtility.HtmlEncode(feedItem.Title), BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(feedItem.pubDate))
                If Not String.IsNullOrEmpty(feedItem.Description) Then
                    Using p As New tagP(xPanel.XContent)
                        p.Tags.Append(feedItem.Description, enStringContent.Dirty)
                    End Using
                End If
                If Not String.IsNullOrEmpty(feedItem.Link) Then
                    Using a As New tagA(New System.Uri(feedItem.Link), xPanel.XContent)
                        a.Tags.Append(BaseApp.GetString("Leggi"), enStringContent.Dirty)
                    End Using
                End If
            End Using
        End Sub
    End Class

    Partial Public Class pageHomeSites
        ''' <summary>
        ''' The sites of the locale data set's HomeSites table (Text, Tag = address, ToolTipText),
        ''' one panel each: a site with an address links to it, its description is written as text.
        ''' </summary>
        Private Sub pageHomeSites_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing OrElse Me.tableSites Is Nothing Then Exit Sub
            Using cContainer As New tagBsDivContainer(enBsDivContainerClass.container_fluid, e.Value)
                For Each row As DataRow In Me.tableSites.Rows
                    Using xPanel As New tagGnDivXPanel(cContainer, If(row.IsNull("Text"), String.Empty, row("Text").ToString()))
                        If Not row.IsNull("Tag") Then
                            Using a As New tagA(New System.Uri(row("Tag").ToString()), xPanel.XContent)
                                a.Tags.Append(row("Tag").ToString(), enStringContent.Dirty)
                            End Using
                        End If
                        If Not row.IsNull("ToolTipText") Then
                            Using p As New tagP(xPanel.XContent)
                                p.Tags.Append(row("ToolTipText").ToString(), enStringContent.Dirty)
                            End Using
                        End If
                    End Using
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace Home.Admin

    Partial Public Class pageAdminCalendar
        ''' <summary>The element that the calendar script (CalendarScriptPath, written in Init) fills with the events.</summary>
        Private Sub pageAdminCalendar_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using xPanel As New tagGnDivXPanel(e.Value, BaseApp.GetString("Calendario"))
                Using New tagDiv(xPanel.XContent, String.Empty, "calendar")
                End Using
            End Using
        End Sub
    End Class

    Partial Public Class pageAdminMain
        ''' <summary>The administration home: its pages, unless Init refused the user (the alert stands then).</summary>
        Private Sub pageAdminMain_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing OrElse Me("admin") IsNot Nothing Then Exit Sub
            Using xPanel As New tagGnDivXPanel(e.Value, BaseApp.GetString("Amministrazione"))
                Using ul As New tagUl(xPanel.XContent)
                    For Each sPage As String() In {New String() {"/home/admin/calendar.html", "Calendario"}, New String() {"/home/admin/sessions.html", "Sessioni"}, New String() {"/home/admin/settings.html", "Impostazioni"}}
                        Using li As New tagLi(ul)
                            Using a As New tagA(Me.Parent.CreateDomainURL(sPage(0)), li)
                                a.Tags.Append(BaseApp.GetString(sPage(1)), enStringContent.Dirty)
                            End Using
                        End Using
                    Next
                End Using
            End Using
        End Sub
    End Class

End Namespace

Namespace Home.Machinery

    Partial Public Class pageMacDetails
        ''' <summary>The machinery's details, tools and annexes panels.</summary>
        Private Sub pageMacDetails_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing OrElse Me.Current Is Nothing Then Exit Sub
            Using New panDivMacDetails(Me.Current, Me.Parent, e.Value)
            End Using
            Using New panDivMacTool(Me.Current, Me.Parent, e.Value)
            End Using
            Using New panDivMacAnnex(Me.Current, Me.Parent, e.Value)
            End Using
        End Sub
    End Class

    Partial Public Class pageMacRules
        ''' <summary>The standards applied to the machinery, in the flat view.</summary>
        Private Sub pageMacRules_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            proGenerateRulesPanelList(e.Value)
        End Sub
    End Class

    Partial Public Class pageMacPrint
        ''' <summary>A selection being printed or exported: its queue and progress.</summary>
        Private Sub pageMacPrint_GeneratingContent_Queue(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using ENG As New clPrintEngineManager(Me.Parent)
                ENG.GenerateQueueProgressBar(e.Value)
                ENG.GenerateQueueTable(e.Value, Me.Selection)
            End Using
        End Sub

        ''' <summary>A selection still open: the machinery's documents and reports to choose from.</summary>
        Private Sub pageMacPrint_GeneratingContent_Selection(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using ENG As New clPrintEngineManager(Me.Parent)
                ENG.GenerateSelectionTable(e.Value, Me.Selection, Me.Current)
            End Using
        End Sub
    End Class

End Namespace

Namespace Home.Manager

    Partial Public Class pageManDocuments
        ''' <summary>The filter, the current page of the documents and the page counter.</summary>
        Private Sub pageManDocuments_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            proGenerateDropDownFilter(e.Value)
            ' The rows are read only when the count found some (Init): an empty list has no table.
            If Me.LoadedItems IsNot Nothing Then GenerateTableList(e.Value)
            GenerateManPageCounter(e.Value)
        End Sub
    End Class

    Partial Public Class pageManVRLegacy
        ''' <summary>The legacy risk assessments with non-conformities (filter LGC_AS_NC).</summary>
        Private Sub pageManVRLegacyNC_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            ' The rows are read only when the count found some (Init): an empty list has no table.
            If Me.LoadedItems IsNot Nothing Then GenerateTableList(e.Value)
            GenerateManPageCounter(e.Value)
        End Sub

        ''' <summary>The legacy risk assessments of filter LGC_AS_CD.</summary>
        Private Sub pageManVRLegacyCD_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            ' The rows are read only when the count found some (Init): an empty list has no table.
            If Me.LoadedItems IsNot Nothing Then GenerateTableList(e.Value)
            GenerateManPageCounter(e.Value)
        End Sub
    End Class

End Namespace

Namespace Home.Search

    Partial Public Class pageSearchResults
        ''' <summary>The results of the engine named by the page's parameter, on the current page, with the page counter.</summary>
        Private Sub pageSearchResults_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using srchMgr As New clSearchEngineManager(Me.Parent)
                If Me.Engine Is Nothing Then
                    srchMgr.GenerateSearchPageNoResultsJumbotron(e.Value)
                Else
                    srchMgr.GenerateSearchDropDownFilterCounter(e.Value, Me.Engine, Me.Filter)
                    ' The results go in the container that the running search refreshes, as its cards with their Apri button.
                    Using cContent As New tagDiv(e.Value, String.Empty, String.Format(clSearchEngineManager.SEARCH_ARRAY_TABS_CONTENT_MASK, Me.Engine.Name))
                        srchMgr.GenerateSearchPageResultsCardDeck(cContent, Me.Engine, Me.CurrentPage, Me.Filter)
                    End Using
                    srchMgr.GenerateSearchPageCounter(e.Value, Me.Engine, Me.CurrentPage, Me.Filter)
                End If
            End Using
        End Sub
    End Class

    Partial Public Class pageSearchManage
        ''' <summary>The active searches, grouped, with their commands.</summary>
        Private Sub pageSearchManage_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using srchMgr As New clSearchEngineManager(Me.Parent)
                srchMgr.GenerateSearchPanelGroups(e.Value)
            End Using
        End Sub
    End Class

End Namespace

Namespace Home.Machinery

    Partial Public Class pageMacLimits
        ''' <summary>The machinery's limits document (docFTLM): its date and the command that opens it; without one, the command that opens the machinery.</summary>
        Private Sub pageMacLimits_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using xPanel As New tagGnDivXPanel(e.Value, BaseApp.GetString("Limiti della macchina"))
                If Me.CurrentLM Is Nothing Then
                    Using p As New tagP(xPanel.XContent)
                        p.Tags.Append(BaseApp.GetString("Nessun documento dei limiti per questa macchina"), enStringContent.Dirty)
                    End Using
                    Using New tagBsButton(enButtonType.button, enBsButtonOptions.btn_default, enBsButtonSizes.NOT_SET, xPanel.XContent, Me.Parent.CreateDelegateURL(Of Object)(AddressOf OpenMachineryForm, BaseApp.GetString("Apri la macchina")))
                    End Using
                Else
                    Using p As New tagP(xPanel.XContent)
                        p.Tags.Append(BaseApp.Current.ThemeMan.ApplyApplicationDateFormat(Me.CurrentLM.dtDoc), enStringContent.Dirty)
                    End Using
                    Using btn As New tagBsButton(enButtonType.button, enBsButtonOptions.btn_primary, enBsButtonSizes.NOT_SET, xPanel.XContent, Me.Parent.CreateDelegateURL(Of Object)(AddressOf OpenLimitsDocument, BaseApp.GetString("Apri il documento dei limiti")))
                        btn.Tags.Append(BaseApp.GetString("Apri"), enStringContent.Dirty)
                    End Using
                End If
            End Using
        End Sub
    End Class

End Namespace

Namespace Home.Manager

    Partial Public Class pageManMachineries
        '''<summary>The current page of the machines and the page counter.</summary>
        Private Sub pageManMachineries_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            ' The rows are read only when the count found some (Init): an empty list has no table.
            If Me.LoadedItems IsNot Nothing Then GenerateTableList(e.Value)
            GenerateManPageCounter(e.Value)
        End Sub
    End Class

    Partial Public Class pageManProjects
        ''' <summary>The current page of the projects and the page counter.</summary>
        Private Sub pageManProjects_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            ' The rows are read only when the count found some (Init): an empty list has no table.
            If Me.LoadedItems IsNot Nothing Then GenerateTableList(e.Value)
            GenerateManPageCounter(e.Value)
        End Sub
    End Class

End Namespace

Namespace Home.Admin

    Partial Public Class pageAdminSettings
        ''' <summary>The settings page's panel, which shows no setting.</summary>
        Private Sub pageAdminSettings_GeneratingContent(sender As Object, e As CancelEventArgs(Of tagDiv))
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            Using New tagGnDivXPanel(e.Value, BaseApp.GetString("Impostazioni"))
            End Using
        End Sub
    End Class

End Namespace
