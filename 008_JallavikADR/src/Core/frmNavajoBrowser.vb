' Hosts a WebBrowser control in a dockable window and routes its navigation through a
' clNavajoFakeWebServer. Outside URLs are cancelled in webView_Navigating and handed to the
' server, whose Navigating event returns page HTML that is written to a temporary file (or set as
' DocumentText) and loaded back into webView. The PendingNavigation flag is raised when any
' navigation starts and cleared on DocumentCompleted. Work that must touch the finished document,
' such as page OnNavigating callbacks and node refreshes, is queued in PendingEvents and runs only
' once that flag is down. Menu and toolbar clicks arrive as ExecuteUICommand, which drives
' history, report export/print/share and proxy settings. Each server and browser event handler
' first re-enters itself on the UI thread through clThreadSafeCalls.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Reports.Interfaces

Namespace Core
''' <summary>
''' Dockable browser window. It serves as the click and drop-down target for the menu and toolbar
''' items it builds from its layout names.
''' </summary>
Public Class frmNavajoBrowser
    Inherits DockingSuite.Docking.DockContent
    Implements ISupportContextMenuClickAndOpening

#Region " Commands "

    ''' <summary>
    ''' Back and forward items found after the menu and toolbar are built. They stay Nothing when
    ''' the layout has no such item, so every use checks for Nothing first.
    ''' </summary>
    Private tbrPrevious As ToolStripButton = Nothing
    Private tbrNext As ToolStripButton = Nothing
    Private mnuViewPrevious As ToolStripMenuItem = Nothing
    Private mnuViewNext As ToolStripMenuItem = Nothing

    ''' <summary>
    ''' Handlers are stored in the component's Events list under a string key rather than in a
    ''' backing field. OnExecuteUICommand can therefore test that key to learn whether anyone
    ''' listens.
    ''' </summary>
    Public Shadows Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim dele As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If (dele Is Nothing) Then
                Events.AddHandler("ExecuteUICommand", value)
            Else
                Events("ExecuteUICommand") = DirectCast([Delegate].Combine(dele, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' When no delegate is stored the removal goes through Events.RemoveHandler; otherwise
            ' the value is taken out of the stored multicast delegate.
            Dim dele As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If (dele Is Nothing) Then
                Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Events("ExecuteUICommand") = DirectCast([Delegate].Remove(dele, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            Dim dele As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If (dele IsNot Nothing) Then dele.Invoke(sender, e)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same Events-list storage as ExecuteUICommand, under its own key, so the two events never
    ''' share handlers.
    ''' </summary>
    Public Shadows Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim dele As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If (dele Is Nothing) Then
                Events.AddHandler("DropDownOpeningUICommand", value)
            Else
                Events("DropDownOpeningUICommand") = DirectCast([Delegate].Combine(dele, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim dele As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If (dele Is Nothing) Then
                Events.RemoveHandler("DropDownOpeningUICommand", value)
            Else
                Events("DropDownOpeningUICommand") = DirectCast([Delegate].Remove(dele, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            Dim dele As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If (dele IsNot Nothing) Then dele.Invoke(sender, e)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns False when nobody handles the event. Otherwise it returns True unless a handler set
    ''' Cancel. For example, a failed export sets Cancel, so the caller receives False.
    ''' </summary>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        Dim boValue As Boolean = False
        If Not (Events("ExecuteUICommand") Is Nothing) Then
            Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, e)
            boValue = Not e.Cancel
        End If
        Return boValue
    End Function
    ''' <summary>
    ''' Mirrors OnExecuteUICommand for the drop-down opening event: False with no listeners,
    ''' otherwise the inverse of the handler's Cancel.
    ''' </summary>
    Protected Function OnDropDownOpeningUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
        Dim boValue As Boolean = False
        If Not (Events("DropDownOpeningUICommand") Is Nothing) Then
            Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent DropDownOpeningUICommand(sender, e)
            boValue = Not e.Cancel
        End If
        Return boValue
    End Function

    ''' <summary>
    ''' Layout name passed to clContextMenuManager.CreateItems to build the top menu. A subclass may
    ''' return an empty string to skip the menu.
    ''' </summary>
    Public Overridable ReadOnly Property MenuLayout As String
        Get
            Return "NAVAJO.MENU"
        End Get
    End Property
    ''' <summary>
    ''' Layout name for the toolbar items. Together with MenuLayout, it decides whether
    ''' InitializeCommands does anything at all.
    ''' </summary>
    Public Overridable ReadOnly Property BarLayout As String
        Get
            Return "NAVAJO.BAR"
        End Get
    End Property
    ''' <summary>
    ''' Shows and enables the four report items in the File menu and on the toolbar, or hides and
    ''' disables them together, by matching item names. If the File menu is absent the cast target
    ''' is Nothing, the exception is logged, and the toolbar loop below is not reached either.
    ''' </summary>
    Protected Overridable Sub proDisableReportButtons(ByVal boEnabledValue As Boolean)
        Try

            If Not (BaseApp.DesignMode) Then
                ' Only the direct children of the File menu are scanned. Deeper submenus are not
                ' searched.
                With DirectCast(barFile.Items("mnuFile"), ToolStripMenuItem)
                    For Each item As ToolStripItem In .DropDownItems
                        Select Case item.Name
                            Case "mnuFileExport",
                                 "mnuFilePrint",
                                 "mnuFilePrintPreview",
                                 "mnuFileShare"
                                item.Enabled = boEnabledValue
                                item.Visible = boEnabledValue
                        End Select
                    Next
                End With

                ' The toolbar buttons get the same state as their File menu counterparts, so the
                ' two never disagree.
                For Each item As ToolStripItem In barMain.Items
                    Select Case item.Name
                        Case "tbrExport",
                             "tbrPrint",
                             "tbrPrintPreview",
                             "tbrShare"
                            item.Enabled = boEnabledValue
                            item.Visible = boEnabledValue
                    End Select

                Next

            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Subscribed and unsubscribed with the command events, but it takes no action on drop-down
    ''' opening.
    ''' </summary>
    Private Sub frmNavajoBrowser_DropDownOpeningUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

    End Sub
    ''' <summary>
    ''' Central command dispatcher for menu and toolbar items, keyed by item name. Toolbar back and
    ''' forward buttons carry the menu names, so one case serves both.
    ''' </summary>
    Private Sub frmNavajoBrowser_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)

        ' A command already handled by another subscriber is left alone.
        If Not e.Managed Then

            Dim boValue As Boolean = True
            Dim boShare As Boolean = False
            ' Marked handled up front. The Case Else branch undoes this for names this form does
            ' not know.
            e.Managed = True

            Select Case e.Name
                Case "mnuViewPrevious"
                    If (cServer IsNot Nothing) Then cServer.Chronology.NavigateBack()
                Case "mnuViewNext"
                    If (cServer IsNot Nothing) Then cServer.Chronology.NavigateNext()
                ' With no report page, boValue stays True, so the command is reported as not
                ' cancelled even though nothing ran.
                Case "mnuFileExport", "tbrExport"
                    If (ReportSupportPage IsNot Nothing) Then boValue = ReportSupportPage.ExportMe()

                Case "mnuFilePrint", "tbrPrint"
                    If (ReportSupportPage IsNot Nothing) Then boValue = ReportSupportPage.PrintMe()
                Case "mnuFilePrintPreview", "tbrPrintPreview"
                    If (ReportSupportPage IsNot Nothing) Then boValue = ReportSupportPage.PrintPreview()
                Case "mnuFileShare", "tbrShare"
                    boShare = True
                    If (ReportSupportPage IsNot Nothing) Then boValue = ReportSupportPage.ShareMe()
                Case "mnuToolsProxy", "tbrProxySettings"

                    Using frm As New frmProxySettings
                        frm.ShowDialog(Me)
                    End Using

                ' Unknown names fall through with boValue still True, so Cancel ends up False but
                ' Managed is False, leaving the command for other handlers.
                Case Else
                    e.Managed = False
            End Select


            ' Cancel reflects the report call's result. A failed share also opens the
            ' application's event display so the user sees why.
            If Not (boValue) Then
                e.Cancel = True
                If (boShare) Then BaseApp.Current.EventMan.Display()
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once when the form closes and removes the three handlers that InitializeCommands added,
    ''' including itself.
    ''' </summary>
    Private Sub frmNavajoBrowser_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        RemoveHandler DropDownOpeningUICommand, AddressOf Me.frmNavajoBrowser_DropDownOpeningUICommand
        RemoveHandler ExecuteUICommand, AddressOf Me.frmNavajoBrowser_ExecuteUICommand
        RemoveHandler FormClosed, AddressOf Me.frmNavajoBrowser_FormClosed_Commands

    End Sub


#End Region

#Region " UI Construction "

    ''' <summary>
    ''' Builds the menu and toolbar from the layout names and subscribes the command handlers. If
    ''' anything throws, the handlers are removed again, so the form is left without command wiring
    ''' rather than half-wired.
    ''' </summary>
    Private Sub InitializeCommands()
        ' Skips everything only when both layout names are empty. One non-empty name is enough to
        ' build that part.
        If Not (String.IsNullOrEmpty(Me.MenuLayout) And String.IsNullOrEmpty(Me.BarLayout)) Then
            Try


                ' Handlers are attached before the items are created, so items built with this
                ' form as their target already find listeners.
                AddHandler DropDownOpeningUICommand, AddressOf Me.frmNavajoBrowser_DropDownOpeningUICommand
                AddHandler ExecuteUICommand, AddressOf Me.frmNavajoBrowser_ExecuteUICommand
                AddHandler FormClosed, AddressOf Me.frmNavajoBrowser_FormClosed_Commands

                ' CreateItems receives this form, which implements the click and opening
                ' interfaces, as the owner that receives the item commands.
                Dim arrMenuItems As ToolStripItem() = If(String.IsNullOrEmpty(Me.MenuLayout), Nothing, clContextMenuManager.CreateItems(Me.MenuLayout, Nothing, Me))
                Dim arrBarItems As ToolStripItem() = If(String.IsNullOrEmpty(Me.BarLayout), Nothing, clContextMenuManager.CreateItems(Me.BarLayout, Nothing, Me))

                If Not (arrMenuItems Is Nothing) AndAlso (arrMenuItems.Length > 0) Then
                    ' Icon size follows the theme's preferred menu icon size.
                    barFile.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(EasyRender.ApplicationUIElement.MenuStripIcon))
                    barFile.Items.AddRange(arrMenuItems)

                    If barFile.Items.ContainsKey("mnuView") Then
                        Dim obj = DirectCast(barFile.Items(barFile.Items.IndexOfKey("mnuView")), ToolStripMenuItem)
                        ' Back and forward items are looked up inside the View submenu, so their
                        ' enabled state can later follow the server's history.
                        If obj.DropDownItems.ContainsKey("mnuViewPrevious") Then mnuViewPrevious = obj.DropDownItems(obj.DropDownItems.IndexOfKey("mnuViewPrevious"))
                        If obj.DropDownItems.ContainsKey("mnuViewNext") Then mnuViewNext = obj.DropDownItems(obj.DropDownItems.IndexOfKey("mnuViewNext"))
                    End If

                End If
                If Not (arrBarItems Is Nothing) AndAlso (arrBarItems.Length > 0) Then

                    barMain.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(EasyRender.ApplicationUIElement.ToolStripIcon))
                    barMain.Items.AddRange(arrBarItems)

                    ' The toolbar's back and forward buttons are found under the menu item names,
                    ' which is why the dispatcher handles them with the same cases.
                    If barMain.Items.ContainsKey("mnuViewPrevious") Then tbrPrevious = barMain.Items(barMain.Items.IndexOfKey("mnuViewPrevious"))
                    If barMain.Items.ContainsKey("mnuViewNext") Then tbrNext = barMain.Items(barMain.Items.IndexOfKey("mnuViewNext"))
                End If

                barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(EasyRender.ApplicationUIElement.DebugConsoleIcon))
                panProgress.Visible = False
            Catch ex As Exception
                ' Rolls back the subscriptions made above so that a failed build leaves no
                ' dangling handlers.
                RemoveHandler DropDownOpeningUICommand, AddressOf Me.frmNavajoBrowser_DropDownOpeningUICommand
                RemoveHandler ExecuteUICommand, AddressOf Me.frmNavajoBrowser_ExecuteUICommand
                RemoveHandler FormClosed, AddressOf Me.frmNavajoBrowser_FormClosed_Commands

                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Selects how server pages reach webView: 0 assigns HTML directly as DocumentText, 1 writes it
    ''' to a temporary file and navigates to that file.
    ''' </summary>
    Public Const HTML_SOURCE As Byte = 0
    Public Const FILE_SOURCE As Byte = 1

#Region " Internal Fields "
    ''' <summary>
    ''' Server that resolves navigation and raises page, refresh, script and login events. Created
    ''' in the constructor and disposed on closing.
    ''' </summary>
    Private cServer As clNavajoFakeWebServer = Nothing
    ''' <summary>
    ''' Set by Init once webView is configured. The URL setter navigates only after this is True.
    ''' </summary>
    Private boInit As Boolean = False
    ''' <summary>
    ''' Last status text shown, used to skip repeated identical updates.
    ''' </summary>
    Private sLastStatusText As String = String.Empty
    ''' <summary>
    ''' Path of the temporary HTML file reused for every page in file-source mode. It is empty in
    ''' HTML-source mode.
    ''' </summary>
    Private sTempFileName As String
    Private uURL As System.Uri = Nothing
    ''' <summary>
    ''' True from the moment webView starts navigating until DocumentCompleted. While True, queued
    ''' work is held back.
    ''' </summary>
    Private boPendingNavigation As Boolean = False
    ''' <summary>
    ''' Multicast queue of work to run against the finished document. It is cleared after each
    ''' successful run.
    ''' </summary>
    Private delePendingEvents As EventHandler
    ''' <summary>
    ''' Page that provides export, print, preview and share. Replacing it disposes the previous one.
    ''' </summary>
    Private cReportSupportPage As IReportSystemSupportBase = Nothing
#End Region

#Region " Public "
    ''' <summary>
    ''' Setting a URL before Init only stores it, and Load navigates to it later. After Init the
    ''' history is cleared and the server navigates immediately.
    ''' </summary>
    Public Property URL As System.Uri
        Get
            Return uURL
        End Get
        Set
            uURL = Value

            If boInit AndAlso (uURL IsNot Nothing) Then
                Using New clWaitCursor
                    ' The history is cleared first so the new URL starts a fresh back/forward
                    ' chain.
                    cServer.Chronology.Clear()
                    cServer.Navigate(uURL)
                End Using
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always returns FILE_SOURCE, so the constructor and FormClosing both take the temporary-file
    ''' branch.
    ''' </summary>
    Public ReadOnly Property Source As Byte
        Get
            Return FILE_SOURCE
        End Get
    End Property

    ''' <summary>
    ''' Raised by webView_Navigating and lowered on DocumentCompleted, or when a page is opened
    ''' outside the browser.
    ''' </summary>
    Public Overridable Property PendingNavigation As Boolean
        Get
            Return boPendingNavigation
        End Get
        Protected Set(value As Boolean)
            boPendingNavigation = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a handler appends it to the queue, and assigning Nothing empties it. For example,
    ''' two refreshes arriving during one navigation are both kept and run in order.
    ''' </summary>
    Public Overridable Property PendingEvents As EventHandler
        Get
            Return delePendingEvents
        End Get
        Protected Set(value As EventHandler)
            If (value Is Nothing) Then
                delePendingEvents = Nothing
            Else
                If (delePendingEvents Is Nothing) Then
                    delePendingEvents = value
                Else
                    ' Combine keeps the earlier handlers, so each assignment adds to the queue
                    ' rather than replacing it.
                    delePendingEvents = DirectCast([Delegate].Combine(delePendingEvents, value), EventHandler)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Current report-capable page. Changing it updates the report buttons through
    ''' proDisableReportButtons.
    ''' </summary>
    Public Overridable Property ReportSupportPage As IReportSystemSupportBase
        Get
            Return cReportSupportPage
        End Get
        Protected Set(value As IReportSystemSupportBase)
            ' Runs on any change of page, and also when Nothing is assigned again, which re-hides
            ' the buttons. Re-assigning the same non-null page does nothing, so that page is not
            ' disposed.
            If (value IsNot cReportSupportPage) Or (value Is Nothing) Then

                ' The outgoing page is disposed here, so callers must not keep using it after
                ' replacing it.
                If (cReportSupportPage IsNot Nothing) AndAlso (TypeOf (cReportSupportPage) Is IDisposable) Then DirectCast(cReportSupportPage, IDisposable).Dispose()
                
                cReportSupportPage = value
                ' Buttons are shown only when the page exists and has a report manager.
                Dim boEnabled As Boolean = (cReportSupportPage IsNot Nothing) AndAlso (cReportSupportPage.ReportManager IsNot Nothing)
                proDisableReportButtons(boEnabled)

            End If
        End Set
    End Property
#End Region

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Configures webView once and returns whether that succeeded. After a failure, the next call
    ''' tries again.
    ''' </summary>
    Public Function Init() As Boolean
        If Not (boInit) Then
            Try
                webView.AllowWebBrowserDrop = False
                webView.IsWebBrowserContextMenuEnabled = False
                webView.WebBrowserShortcutsEnabled = False
                webView.AllowNavigation = True
                ' Exposes the server to page scripts through the WebBrowser scripting object
                ' (window.external).
                webView.ObjectForScripting = cServer
                webView.ScriptErrorsSuppressed = True
                boInit = True
            Catch ex As Exception
                boInit = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If

        ' Reports the stored flag, so repeated calls after success return True without
        ' reconfiguring.
        Return boInit
    End Function

    ''' <summary>
    ''' Runs and then clears the queued handlers, but only when a queue exists and no navigation is
    ''' in progress. Returns False if a handler throws, and in that case the queue is not cleared.
    ''' </summary>
    Protected Overridable Function proConsumePendingEvents() As Boolean
        Dim boValue As Boolean = True
        Try
            ' While a navigation is pending the queue is kept for DocumentCompleted to run later.
            If (PendingEvents IsNot Nothing) AndAlso Not (PendingNavigation) Then
                If (clThreadSafeCalls.InvokeRequired) Then
                    clThreadSafeCalls.Invoke(PendingEvents, {Me, EventArgs.Empty})
                    ' Cleared after invoking so each queued handler runs only once per successful
                    ' flush.
                    PendingEvents = Nothing
                Else
                    PendingEvents.Invoke(Me, EventArgs.Empty)
                    PendingEvents = Nothing
                End If
            End If
        Catch ex As Exception
            boValue = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boValue
    End Function

#End Region

#Region " Private routines (Delegates) "

    ''' <summary>
    ''' Receives the server's navigation result in HTML-source mode. A page sender means e.Value
    ''' holds HTML for webView. A Nothing sender means e.Value is a link to open outside, or
    ''' e.RedirectUrl is a location for webView.
    ''' </summary>
    Private Sub server_Navigating_FromHTMLSource(sender As Object, e As NavigatingCancelEventArgs)

        Try
            ' Re-enters on the UI thread, because webView and the menu items may only be touched
            ' there.
            If (clThreadSafeCalls.InvokeRequired) Then
                clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_Navigating_FromHTMLSource), sender, e)
            Else
                ' A different sender disposes and clears the old report page before the new one is
                ' considered.
                If sender IsNot cReportSupportPage Then ReportSupportPage = Nothing
                If (sender IsNot Nothing) Then

                    BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'server_Navigating_FromHTMLSource'.")

                    ' Back and forward stay disabled until DocumentCompleted recomputes them from
                    ' the server's history.
                    If (tbrPrevious IsNot Nothing) Then tbrPrevious.Enabled = False
                    If (tbrNext IsNot Nothing) Then tbrNext.Enabled = False

                    If (mnuViewPrevious IsNot Nothing) Then mnuViewPrevious.Enabled = False
                    If (mnuViewNext IsNot Nothing) Then mnuViewNext.Enabled = False

                    ' Setting DocumentText makes webView navigate to about:blank.
                    ' webView_Navigating lets the about scheme through, but still raises
                    ' PendingNavigation.
                    webView.DocumentText = e.Value

                    If TypeOf (sender) Is IReportSystemSupportBase Then
                        ReportSupportPage = DirectCast(sender, IReportSystemSupportBase)
                    End If

                    ' The page's OnNavigating callback is queued rather than called, so it runs
                    ' only after webView has finished loading the new document.
                    If TypeOf (sender) Is INavigationEvents AndAlso TypeOf (sender) Is INavajoPage Then
                        ' Uses the page captured from the outer sender and e.Value, not the
                        ' lambda's own arguments.
                        Dim page_Navigating As EventHandler = Sub(sender2 As Object, args As EventArgs)
                                                                  BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'page_Navigating'.")
                                                                  DirectCast(sender, INavigationEvents).OnNavigating(DirectCast(sender, INavajoPage), e.Value)
                                                                  BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'page_Navigating'.")
                                                              End Sub
                        PendingEvents = page_Navigating
                    End If

                    BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'server_Navigating_FromHTMLSource'.")

                Else
                    ' With no redirect, the value is opened by the application outside this
                    ' browser. No document load follows, so the pending flag is dropped and the
                    ' queue flushed here.
                    If String.IsNullOrEmpty(e.RedirectUrl) Then
                        BaseApp.OpenURL(e.Value)
                        PendingNavigation = False
                        proConsumePendingEvents()
                    Else
                        ' Redirect target loaded directly in webView.
                        webView.Navigate(e.RedirectUrl)
                    End If
                End If
                ' Any cancellation set earlier is undone so the server treats the navigation as
                ' accepted.
                If e.Cancel Then e.Cancel = False
            End If

        Catch ex As Exception
            ' On failure the navigation is cancelled and the report page is cleared, which also
            ' hides the report buttons.
            e.Cancel = True
            ReportSupportPage = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' File-source counterpart of the HTML handler. The page HTML is written to the reused
    ''' temporary file and webView navigates to it. Because the path is a file URL,
    ''' webView_Navigating does not send it back to the server.
    ''' </summary>
    Private Sub server_Navigating_FromFileSource(sender As Object, e As NavigatingCancelEventArgs)

        Try
            If (clThreadSafeCalls.InvokeRequired) Then
                clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_Navigating_FromFileSource), sender, e)
            Else
                If sender IsNot cReportSupportPage Then ReportSupportPage = Nothing

                If (sender IsNot Nothing) Then
                    BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'server_Navigating_FromFileSource'.")

                    If (tbrPrevious IsNot Nothing) Then tbrPrevious.Enabled = False
                    If (tbrNext IsNot Nothing) Then tbrNext.Enabled = False

                    If (mnuViewPrevious IsNot Nothing) Then mnuViewPrevious.Enabled = False
                    If (mnuViewNext IsNot Nothing) Then mnuViewNext.Enabled = False

                    ' Without a reserved file name, a new resource with an .html extension is
                    ' created and its path kept for later pages.
                    If String.IsNullOrEmpty(sTempFileName) Then
                        sTempFileName = cServer.Resources.WriteResource(e.Value, ".html")
                    Else
                        ' Later pages overwrite the same file, so one temporary file serves the
                        ' whole session.
                        sTempFileName = cServer.Resources.WriteResource(e.Value, sTempFileName, String.Empty)
                    End If
                    webView.Navigate(sTempFileName)

                    If TypeOf (sender) Is IReportSystemSupportBase Then
                        ReportSupportPage = DirectCast(sender, IReportSystemSupportBase)
                    End If

                    If TypeOf (sender) Is INavigationEvents AndAlso TypeOf (sender) Is INavajoPage Then
                        Dim page_Navigating As EventHandler = Sub(sender2 As Object, args As EventArgs)
                                                                  BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'page_Navigating'.")
                                                                  DirectCast(sender, INavigationEvents).OnNavigating(DirectCast(sender, INavajoPage), e.Value)
                                                                  BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'page_Navigating'.")
                                                              End Sub
                        PendingEvents = page_Navigating
                    End If

                    BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'server_Navigating_FromFileSource'.")

                Else
                    If String.IsNullOrEmpty(e.RedirectUrl) Then
                        BaseApp.OpenURL(e.Value)
                        PendingNavigation = False
                        proConsumePendingEvents()
                    Else
                        webView.Navigate(e.RedirectUrl)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure clears the report page and retries the same result through the
            ' HTML-source path.
            ReportSupportPage = Nothing
            server_Navigating_FromHTMLSource(sender, e)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces part of the current document for the server. When e.OuterHTML is empty only the
    ''' element's content changes; otherwise the whole element is replaced. A missing document or
    ''' element leaves the page unchanged.
    ''' </summary>
    Private Sub server_RefreshingNode(sender As clNavajoFakeWebServer, e As RefreshingNodeCancelEventArgs)
        Try
            If (clThreadSafeCalls.InvokeRequired) Then
                clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_RefreshingNode), sender, e)
            ElseIf Not (PendingNavigation) Then
                If (clThreadSafeCalls.InvokeRequired) Then
                    clThreadSafeCalls.Invoke(New RefreshingNodeEventHandler(Of RefreshingNodeCancelEventArgs)(AddressOf server_RefreshingNode), sender, e)
                Else
                    If (webView.Document IsNot Nothing) Then
                        Dim el = webView.Document.GetElementById(e.Id)
                        If (el IsNot Nothing) Then
                            If String.IsNullOrEmpty(e.OuterHTML) Then
                                el.InnerHtml = e.InnerHTML
                            Else
                                el.OuterHtml = e.OuterHTML
                            End If
                        End If
                    End If
                End If
            Else
                ' Queued copy of the same edit, run by proConsumePendingEvents after
                ' DocumentCompleted against the new document.
                Dim refreshNode_Refreshing As EventHandler = Sub(sender2 As Object, args As EventArgs)
                                                                 If (webView.Document IsNot Nothing) Then
                                                                     Dim el = webView.Document.GetElementById(e.Id)
                                                                     If (el IsNot Nothing) Then
                                                                         If String.IsNullOrEmpty(e.OuterHTML) Then
                                                                             el.InnerHtml = e.InnerHTML
                                                                         Else
                                                                             el.OuterHtml = e.OuterHTML
                                                                         End If
                                                                     End If
                                                                 End If
                                                             End Sub
                PendingEvents = refreshNode_Refreshing
            End If
        Catch ex As Exception
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Evaluates script text from the server in the loaded page and hands back the value. With no
    ''' document or a script error, the exception sets Cancel instead.
    ''' </summary>
    Private Sub server_EvokingScript(ByVal sender As clNavajoFakeWebServer, ByVal e As EvokingScriptCancelEventArgs)
        Try
            If (clThreadSafeCalls.InvokeRequired) Then
                clThreadSafeCalls.Invoke(New EvokingScriptEventHandler(Of EvokingScriptCancelEventArgs)(AddressOf server_EvokingScript), sender, e)
            Else
                ' Eval is invoked with the script as its single argument, so the server can run
                ' arbitrary expressions and read their result.
                e.Result = webView.Document.InvokeScript("eval", {e.Script})
            End If
        Catch ex As Exception
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user for credentials on the server's behalf. Any outcome other than OK leaves
    ''' Cancel True.
    ''' </summary>
    Private Sub server_AuthenticatingUser(ByVal sender As clNavajoFakeWebServer, ByVal e As AuthenticatingUserCancelEventArgs)
        Try
            If (clThreadSafeCalls.InvokeRequired) Then
                clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_AuthenticatingUser), sender, e)
            Else
                ' Cancel starts True so that a closed dialog or an exception counts as refusal.
                e.Cancel = True
                Using frm As New frmGenericCredentials()
                    frm.Prompt = e.Prompt
                    If Not String.IsNullOrEmpty(e.UserName) Then frm.UserName = e.UserName
                    If Not String.IsNullOrEmpty(e.Password) Then frm.Password = e.Password
                    If e.UserNameReadOnly Then frm.UserNameReadOnly = True
                    If (frm.ShowDialog = Windows.Forms.DialogResult.OK) Then
                        ' A read-only user name is never overwritten from the dialog.
                        If Not e.UserNameReadOnly Then e.UserName = frm.UserName
                        e.Password = frm.Password
                        e.Cancel = False
                    End If
                End Using
            End If
        Catch ex As Exception
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the document title onto the window and its tab, falling back to "Browser" when the
    ''' title is blank or whitespace.
    ''' </summary>
    Private Sub webView_DocumentTitleChanged(sender As [Object], e As EventArgs)
        If (clThreadSafeCalls.InvokeRequired) Then
            clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_DocumentTitleChanged), sender, e)
        Else
            If String.IsNullOrEmpty(webView.DocumentTitle.Trim()) Then
                Text = "Browser"
            Else
                Text = webView.DocumentTitle
            End If
            TabText = [Text]
        End If
    End Sub

    ''' <summary>
    ''' Forwards the browser's status text to the logger's "Indicate" channel, translating URLs
    ''' through the server when it has a description for them.
    ''' </summary>
    Private Sub webView_StatusTextChanged(sender As Object, e As EventArgs)
        If (clThreadSafeCalls.InvokeRequired) Then
            clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_StatusTextChanged), sender, e)
        Else
            Dim sText As String = webView.StatusText
            ' Unchanged text is ignored, so repeated status events do not rewrite the channel.
            If (sText <> sLastStatusText) Then

                sLastStatusText = sText
                If String.IsNullOrEmpty(sText) Then
                    BaseApp.Current.GlobalLogger.Clear("Indicate")
                Else
                    ' An empty description means the server has none, so the raw status text is
                    ' kept.
                    Dim sNewText As String = cServer.URLDescription(sText)
                    If Not String.IsNullOrEmpty(sNewText) Then sText = sNewText
                    BaseApp.Current.GlobalLogger.AppendLine("Indicate", sText)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Drives the status-bar progress panel on a fixed 0–100 scale. A maximum of zero or less hides
    ''' the panel.
    ''' </summary>
    Private Sub webView_ProgressChanged(sender As Object, e As WebBrowserProgressChangedEventArgs)
        If (clThreadSafeCalls.InvokeRequired) Then
            clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_ProgressChanged), sender, e)
        Else
            ' The panel is reset and shown only on the first progress event after it was hidden.
            If (e.MaximumProgress > 0) Then
                If Not (panProgress.Visible) Then
                    panProgress.Maximum = 100
                    panProgress.Minimum = 0
                    panProgress.Value = panProgress.Minimum
                    panProgress.Visible = True
                End If
                ' Scales bytes to percent. For example, 2500 of 10000 gives CInt(100 * 2500 /
                ' 10000) = 25.
                Dim iValue As Integer = CInt(panProgress.Maximum * e.CurrentProgress / e.MaximumProgress)
                ' Negative or over-maximum ratios are clamped, so setting Value never falls
                ' outside the panel's range.
                If (iValue < panProgress.Minimum) Then
                    iValue = panProgress.Minimum
                Else
                    If (iValue > panProgress.Maximum) Then iValue = panProgress.Maximum
                End If
                panProgress.Value = iValue
                panProgress.ToolTipText = BaseApp.GetStringFormat("Download di {0} byte su {1}...", e.CurrentProgress, e.MaximumProgress)
            Else
                panProgress.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every webView navigation passes here. Local files and about: pages load normally. Anything
    ''' else is cancelled and resolved by the server, which answers through its Navigating event.
    ''' </summary>
    Private Sub webView_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs)

        If (clThreadSafeCalls.InvokeRequired) Then
            clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_Navigating), sender, e)
        Else

            BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'webView_Navigating'.")

            ' Raised before the scheme test, so even file and about: loads hold back the queue
            ' until DocumentCompleted.
            PendingNavigation = True
            ' For example, an http link is cancelled here and given to the server, while the
            ' temporary file path or the about:blank from DocumentText passes through.
            If Not (e.Url.IsFile) AndAlso (e.Url.Scheme <> "about") Then
                e.Cancel = True
                ' If the server cannot resolve the URL, it is asked to show its error page for
                ' that URL with code 404 instead.
                If Not (cServer.Navigate(e.Url)) Then cServer.Navigate(cServer.CreateErrorPage(e.Url, 404))
            End If

            BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'webView_Navigating'.")

        End If
    End Sub

    ''' <summary>
    ''' End of a load. It refreshes back/forward from the server's history, then lowers the pending
    ''' flag and runs the queued work against the new document.
    ''' </summary>
    Private Sub webView_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webView.DocumentCompleted
        If (clThreadSafeCalls.InvokeRequired) Then
            clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_DocumentCompleted), sender, e)
        Else

            BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'webView_DocumentCompleted'.")


            ' Enabled state comes from the server's history, not from webView's own history.
            If (tbrPrevious IsNot Nothing) Then tbrPrevious.Enabled = cServer.Chronology.CanGoBack
            If (tbrNext IsNot Nothing) Then tbrNext.Enabled = cServer.Chronology.CanGoNext

            ' Each menu item takes the same chronology state as the toolbar button.
            If (mnuViewPrevious IsNot Nothing) Then mnuViewPrevious.Enabled = cServer.Chronology.CanGoBack
            If (mnuViewNext IsNot Nothing) Then mnuViewNext.Enabled = cServer.Chronology.CanGoNext

            ' The flag is lowered before flushing because proConsumePendingEvents does nothing
            ' while it is set.
            PendingNavigation = False
            proConsumePendingEvents()

            BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'webView_DocumentCompleted'.")

        End If
    End Sub

#End Region

#Region " Windows Form "

    ''' <summary>
    ''' The three bars are shown only while the window floats. Docked or tabbed, only the browser is
    ''' visible.
    ''' </summary>
    Private Sub frmNavajoBrowser_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
        barFile.Visible = (DockState = DockingSuite.Docking.DockState.Float)
        barMain.Visible = (DockState = DockingSuite.Docking.DockState.Float)
        barStatus.Visible = (DockState = DockingSuite.Docking.DockState.Float)
    End Sub
    ''' <summary>
    ''' Configures webView and navigates to any URL assigned before the form loaded, since the URL
    ''' setter defers navigation until Init.
    ''' </summary>
    Private Sub frmNavajoBrowser_Load(sender As Object, e As EventArgs) Handles Me.Load
        BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'frmNavajoBrowser_Load'.")

        ' No navigation happens if Init failed or no URL was set.
        If Init() AndAlso (URL IsNot Nothing) Then
            Using New clWaitCursor
                cServer.Navigate(URL)
            End Using
        End If

        BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'frmNavajoBrowser_Load'.")

    End Sub

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Unhooks every browser and server handler added in the constructor, then disposes the server.
    ''' Errors are logged so closing is not blocked.
    ''' </summary>
    Private Sub frmNavajoBrowser_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Using New clWaitCursor

                If (webView IsNot Nothing) Then
                    RemoveHandler webView.DocumentTitleChanged, AddressOf webView_DocumentTitleChanged
                    RemoveHandler webView.StatusTextChanged, AddressOf webView_StatusTextChanged
                    RemoveHandler webView.ProgressChanged, AddressOf webView_ProgressChanged
                    RemoveHandler webView.Navigating, AddressOf webView_Navigating
                End If

                If (cServer IsNot Nothing) Then
                    RemoveHandler cServer.AuthenticatingUser, AddressOf server_AuthenticatingUser
                    RemoveHandler cServer.RefreshingNode, AddressOf server_RefreshingNode
                    RemoveHandler cServer.EvokingScript, AddressOf server_EvokingScript

                    ' Removes the same Navigating handler that the constructor chose from Source.
                    If (Source = HTML_SOURCE) Then
                        RemoveHandler cServer.Navigating, AddressOf server_Navigating_FromHTMLSource
                    Else
                        RemoveHandler cServer.Navigating, AddressOf server_Navigating_FromFileSource
                    End If

                    ' The server is disposed only if it implements IDisposable.
                    If (TypeOf (cServer) Is IDisposable) Then DirectCast(cServer, IDisposable).Dispose()
                End If

            End Using
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the UI, then, outside design mode, builds the commands, reserves the temporary file,
    ''' creates the server and wires all handlers.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Controls.SetChildIndex(webView, 0)
        ' Together with the line above, this sets the z-order. WinForms lays out docked controls
        ' from the back of the z-order, so barFile and barMain are placed before webView, which
        ' sits at the front.
        Controls.SetChildIndex(barMain, 1)
        Controls.SetChildIndex(barFile, 2)

        ' The designer host skips command building, server creation and event wiring.
        If Not (BaseApp.DesignMode) Then

            InitializeCommands()
            BaseApp.FixDefaultFont(Controls)

            ' In file-source mode a temporary .html file is reserved now and reused for every
            ' page.
            sTempFileName = If(Source = HTML_SOURCE, String.Empty, TempFiles.AddFile(".html", False))

            ' The server exists before any handler below is attached, and before Init hands it to
            ' webView as the scripting object.
            cServer = New clNavajoFakeWebServer()

            AddHandler cServer.AuthenticatingUser, AddressOf server_AuthenticatingUser
            AddHandler cServer.RefreshingNode, AddressOf server_RefreshingNode
            AddHandler cServer.EvokingScript, AddressOf server_EvokingScript
            ' Only one Navigating handler is attached, matching how pages reach webView. File mode
            ' also fixes the written pages to UTF-8.
            If (Source = HTML_SOURCE) Then
                AddHandler cServer.Navigating, AddressOf server_Navigating_FromHTMLSource
            Else
                cServer.Resources.DefaultEncoding = System.Text.Encoding.UTF8
                AddHandler cServer.Navigating, AddressOf server_Navigating_FromFileSource
            End If

            AddHandler webView.DocumentTitleChanged, AddressOf webView_DocumentTitleChanged
            AddHandler webView.StatusTextChanged, AddressOf webView_StatusTextChanged
            AddHandler webView.ProgressChanged, AddressOf webView_ProgressChanged
            AddHandler webView.Navigating, AddressOf webView_Navigating
        End If

    End Sub

#End Region


End Class
End Namespace
