' Hosts a web view inside a dockable window and feeds it pages produced by an in-process
' clNavajoFakeWebServer. Each navigation the view starts, except for file: and about: addresses,
' is cancelled and handed to the server, which answers through its Navigating event. The handler
' then writes the page to a temp HTML file, or assigns it as document text, and loads it into the
' view. While a load is in progress, node refreshes and page navigation callbacks are queued in
' PendingEvents and run once DocumentCompleted clears PendingNavigation. The server's script,
' login and node-refresh requests are served against the loaded document, and pages that support
' reporting turn on the print, preview and export commands.
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enumerators
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Reports.Interfaces


Public Class frmNavajoBrowser : Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

#Region "Costanti"

  ''' <summary>
  ''' Values returned by Source; the constructor and FormClosing use them to pick which Navigating
  ''' handler is attached to and detached from the server.
  ''' </summary>
  Public Const HTML_SOURCE As Byte = 0
  Public Const FILE_SOURCE As Byte = 1

#End Region


#Region "Strutture"


#End Region


#Region "Variabili"
  ''' <summary>
  ''' Created in the constructor only outside design mode, so handlers that reach it assume runtime.
  ''' </summary>
  Private cServer As clNavajoFakeWebServer = Nothing
  Private boInit As Boolean = False
  Private sLastStatusText As String = String.Empty
  Private uURL As System.Uri = Nothing
  ''' <summary>
  ''' Empty for HTML source; for file source it holds the temp .html file that every page is written
  ''' to before being shown.
  ''' </summary>
  Private sTempFileName As String
  Private cReportSupportPage As IReportSystemSupportBase = Nothing
  ''' <summary>
  ''' True from webView_Navigating until webView_DocumentCompleted; while it is set, queued work in
  ''' delePendingEvents is held back.
  ''' </summary>
  Private boPendingNavigation As Boolean = False
  Private delePendingEvents As EventHandler
#End Region

#Region "Proprieta'"

  ''' <summary>
  ''' Restituisce o imposta (prima dell'esecuzione del comando Init) l'indirizzo di provenienza dei dati di questo browser.
  ''' </summary>
  Public Property URL() As Uri
    Get
      Return uURL
    End Get
    Set(ByVal Value As Uri)
      ' Before Init the address is only stored and frmNavajoBrowser_Load navigates to it; after
      ' Init, setting it clears the server history and navigates at once.
      uURL = Value
      If boInit AndAlso Not uURL Is Nothing Then
        Using New clWaitCursor()
          Me.cServer.Chronology.Clear()
          Me.cServer.Navigate(uURL)
        End Using
      End If
    End Set
  End Property
  Public ReadOnly Property Source() As Byte
    Get
      ' Always FILE_SOURCE, so the constructor wires server_Navigating_FromFileSource.
      Return FILE_SOURCE
    End Get
  End Property
  Public Overridable Property PendingNavigation() As Boolean
    Get
      Return boPendingNavigation
    End Get
    Protected Set(ByVal Value As Boolean)
      boPendingNavigation = Value
    End Set
  End Property
  Public Overridable Property PendingEvents() As EventHandler
    Get
      Return delePendingEvents
    End Get
    Protected Set(ByVal Value As EventHandler)
      ' Assigning Nothing empties the queue; any other value is appended with Delegate.Combine, so
      ' queuing A and then B runs A and then B when consumed.
      If Value Is Nothing Then
        delePendingEvents = Nothing
      Else
        If delePendingEvents Is Nothing Then
          delePendingEvents = Value
        Else
          delePendingEvents = CType([Delegate].Combine(delePendingEvents, Value), EventHandler)
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Restituisce o imposta (Protected) il support interface di reportistica.
  ''' </summary>
  Public Overridable Property ReportSupportPage() As IReportSystemSupportBase
    Get
      Return cReportSupportPage
    End Get
    Protected Set(ByVal Value As IReportSystemSupportBase)
      ' Reassigning the same object is a no-op. Otherwise any previous page that implements
      ' IDisposable is disposed before it is replaced.
      If Not Value Is cReportSupportPage Then
        If Not cReportSupportPage Is Nothing AndAlso TypeOf cReportSupportPage Is IDisposable Then CType(cReportSupportPage, IDisposable).Dispose()
        cReportSupportPage = Value
        With Me
          ' The print, preview and export items are shown only when a page is set and exposes a
          ' ReportManager.
          Dim boHasReportSupport As Boolean = Not cReportSupportPage Is Nothing AndAlso Not (cReportSupportPage.ReportManager) Is Nothing
          .mnuFileExport.Visible = boHasReportSupport
          .mnuFilePrint.Visible = boHasReportSupport
          .mnuFilePrintPreview.Visible = boHasReportSupport
          .tbrExport.Visible = boHasReportSupport
          .tbrPrint.Visible = boHasReportSupport
          .tbrPrintPreview.Visible = boHasReportSupport
        End With
      End If
    End Set
  End Property

#End Region

#Region "Funzioni e Subroutine"

  ''' <summary>
  ''' Configures the view once and records success in boInit; later calls return the stored result
  ''' without touching the view. On an exception it logs and returns False, so Load skips the first
  ''' navigation.
  ''' </summary>
  Public Function Init() As Boolean
    If Not boInit Then
      Try
        Me.webView.AllowWebBrowserDrop = False
        Me.webView.IsWebBrowserContextMenuEnabled = False
        Me.webView.WebBrowserShortcutsEnabled = False
        Me.webView.AllowNavigation = True
        ' Exposes the fake server to script running in the loaded page.
        Me.webView.ObjectForScripting = Me.cServer
        Me.webView.ScriptErrorsSuppressed = True
        boInit = True
      Catch EX As Exception
        boInit = False
        BaseApp.Current.GlobalLogger.Append(EX)
      End Try
    End If
    Return boInit
  End Function
  ''' <summary>
  ''' Runs the queued delegates only when something is queued and no navigation is pending, then
  ''' empties the queue. If a delegate throws, the queue is left as it was, the error is logged and
  ''' False is returned.
  ''' </summary>
  Protected Overridable Function proConsumePendingEvents() As Boolean
    Dim boResult = True
    Try
      If Not PendingEvents Is Nothing AndAlso Not PendingNavigation Then
        ' Both branches call the delegate and then clear it; the first branch marshals the call
        ' through clThreadSafeCalls when the caller is off the UI thread.
        If clThreadSafeCalls.InvokeRequired Then
          clThreadSafeCalls.Invoke(PendingEvents, Me, EventArgs.Empty)
          PendingEvents = Nothing
        Else
          PendingEvents.Invoke(Me, EventArgs.Empty)
          PendingEvents = Nothing
        End If
      End If
    Catch EX As Exception
      boResult = False
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
    Return boResult
  End Function
  Private Sub server_Navigating_FromHTMLSource(ByVal sender As Object, ByVal e As NavigatingCancelEventArgs)
    Try
      ' Re-enters itself on the UI thread, because it touches controls.
      If clThreadSafeCalls.InvokeRequired Then
        clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_Navigating_FromHTMLSource), sender, e)
      Else
        If Not sender Is cReportSupportPage Then Me.ReportSupportPage = Nothing
        If Not sender Is Nothing Then
          BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'server_Navigating_FromHTMLSource'.")
          ' Back and next stay disabled until DocumentCompleted sets them from the server history.
          If Not Me.tbrPrevious Is Nothing Then Me.tbrPrevious.Enabled = False
          If Not Me.tbrNext Is Nothing Then Me.tbrNext.Enabled = False
          If Not Me.mnuViewPrevious Is Nothing Then Me.mnuViewPrevious.Enabled = False
          If Not Me.mnuViewNext Is Nothing Then Me.mnuViewNext.Enabled = False
          Me.webView.DocumentText = e.Value
          If TypeOf (sender) Is IReportSystemSupportBase Then Me.ReportSupportPage = CType(sender, IReportSystemSupportBase)
          If TypeOf (sender) Is INavigationEvents Then
            If TypeOf (sender) Is INavajoPage Then
              ' The page's OnNavigating callback is queued rather than called, so it runs after
              ' the new document has completed loading.
              Me.PendingEvents = DirectCast(Sub()
                                              BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'page_Navigating'.")
                                              CType(sender, INavigationEvents).OnNavigating(CType(sender, INavajoPage), e.Value)
                                              BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'page_Navigating'.")
                                            End Sub, EventHandler)
            End If
          End If
          BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'server_Navigating_FromHTMLSource'.")
        ElseIf String.IsNullOrEmpty(e.RedirectUrl) Then
          BaseApp.OpenURL(e.Value)
          Me.PendingNavigation = False
          Me.proConsumePendingEvents()
        Else
          ' A redirect goes back through the view, so webView_Navigating hands it to the server
          ' again.
          Me.webView.Navigate(e.RedirectUrl)
        End If
        ' Any cancel flag left on the arguments is reset when handling succeeds; the catch block
        ' sets it to True instead.
        If e.Cancel Then e.Cancel = False
      End If
    Catch EX As Exception
      e.Cancel = True
      Me.ReportSupportPage = Nothing
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
  End Sub
  ''' <summary>
  ''' Same flow as server_Navigating_FromHTMLSource, except the page is written to the temp file and
  ''' the view navigates to that file: URL, which webView_Navigating lets through.
  ''' </summary>
  Private Sub server_Navigating_FromFileSource(ByVal sender As Object, ByVal e As NavigatingCancelEventArgs)
    Try
      If clThreadSafeCalls.InvokeRequired Then
        clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_Navigating_FromFileSource), sender, e)
      Else
        If Not sender Is cReportSupportPage Then Me.ReportSupportPage = Nothing
        If Not sender Is Nothing Then
          BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'server_Navigating_FromFileSource'.")
          If Not Me.tbrPrevious Is Nothing Then Me.tbrPrevious.Enabled = False
          If Not Me.tbrNext Is Nothing Then Me.tbrNext.Enabled = False
          If Not Me.mnuViewPrevious Is Nothing Then Me.mnuViewPrevious.Enabled = False
          If Not Me.mnuViewNext Is Nothing Then Me.mnuViewNext.Enabled = False
          ' With no file name yet, a new .html resource is created. Otherwise the existing name is
          ' passed back with an empty third argument. In both cases the returned name is stored
          ' for the next page.
          If String.IsNullOrEmpty(sTempFileName) Then
            sTempFileName = Me.cServer.Resources.WriteResource(e.Value, ".html")
          Else
            sTempFileName = Me.cServer.Resources.WriteResource(e.Value, sTempFileName, String.Empty)
          End If
          Me.webView.Navigate(sTempFileName)
          If TypeOf (sender) Is IReportSystemSupportBase Then Me.ReportSupportPage = CType(sender, IReportSystemSupportBase)
          If TypeOf (sender) Is INavigationEvents Then
            If TypeOf (sender) Is INavajoPage Then
              Me.PendingEvents = DirectCast(Sub()
                                              BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'page_Navigating'.")
                                              CType(sender, INavigationEvents).OnNavigating(CType(sender, INavajoPage), e.Value)
                                              BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'page_Navigating'.")
                                            End Sub, EventHandler)
            End If
          End If
          BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'server_Navigating_FromFileSource'.")
        ElseIf String.IsNullOrEmpty(e.RedirectUrl) Then
          BaseApp.OpenURL(e.Value)
          Me.PendingNavigation = False
          Me.proConsumePendingEvents()
        Else
          Me.webView.Navigate(e.RedirectUrl)
        End If
      End If
    Catch EX As Exception
      ' On any failure it drops report support and retries through the HTML-source handler, which
      ' assigns e.Value as document text.
      Me.ReportSupportPage = Nothing
      server_Navigating_FromHTMLSource(sender, e)
    End Try

  End Sub
  Private Sub server_RefreshingNode(ByVal sender As Jallavik.Framework.UI.Navajo.clNavajoFakeWebServer, ByVal e As RefreshingNodeCancelEventArgs)
    Try
      If clThreadSafeCalls.InvokeRequired Then
        clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_RefreshingNode), sender, e)
      Else
        ' Replaces the content of the element whose id is e.id: the inner HTML when OuterHTML is
        ' empty, otherwise the whole outer HTML. A missing document or element is ignored.
        If Not PendingNavigation Then
          If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(New RefreshingNodeEventHandler(Of RefreshingNodeCancelEventArgs)(AddressOf server_RefreshingNode), sender, e)
          Else
            If Not Me.webView.Document Is Nothing Then
              Dim w As WebBrowserStandIn.HtmlElement = Me.webView.Document.GetElementById(e.id)
              If Not w Is Nothing Then
                If String.IsNullOrEmpty(e.OuterHTML) Then
                  w.InnerHtml = e.InnerHTML
                Else
                  w.OuterHtml = e.OuterHTML
                End If
              End If
            End If
          End If
        Else
          ' During a load the document may still be the old one, so the same replacement is queued
          ' and run from DocumentCompleted.
          Me.PendingEvents = DirectCast(Sub()
                                          If Not Me.webView.Document Is Nothing Then
                                            Dim w As WebBrowserStandIn.HtmlElement = Me.webView.Document.GetElementById(e.id)
                                            If Not w Is Nothing Then
                                              If String.IsNullOrEmpty(e.OuterHTML) Then
                                                w.InnerHtml = e.InnerHTML
                                              Else
                                                w.OuterHtml = e.OuterHTML
                                              End If
                                            End If
                                          End If
                                        End Sub, EventHandler)
        End If
      End If
    Catch EX As Exception
      e.Cancel = True
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
  End Sub
  Private Sub server_EvokingScript(ByVal sender As Jallavik.Framework.UI.Navajo.clNavajoFakeWebServer, ByVal e As EvokingScriptCancelEventArgs)
    Try
      If clThreadSafeCalls.InvokeRequired Then
        clThreadSafeCalls.Invoke(New EvokingScriptEventHandler(Of EvokingScriptCancelEventArgs)(AddressOf server_EvokingScript), sender, e)
      Else
        ' Evaluates the script string in the current document through the script engine's eval and
        ' returns its value in e.Result. Any failure, such as a missing document, cancels the
        ' request.
        e.Result = Me.webView.Document.InvokeScript("eval", New Object() {e.Script})
      End If
    Catch EX As Exception
      e.Cancel = True
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
  End Sub
  Private Sub server_AuthenticatingUser(ByVal sender As Jallavik.Framework.UI.Navajo.clNavajoFakeWebServer, ByVal e As AuthenticatingUserCancelEventArgs)
    Try
      If clThreadSafeCalls.InvokeRequired Then
        clThreadSafeCalls.Invoke(New EventHandler(AddressOf server_AuthenticatingUser), sender, e)
      Else
        ' The request is cancelled by default, so closing the dialog or an exception leaves it
        ' cancelled; only OK clears the flag.
        e.Cancel = True
        Using f As New frmGenericCredentials()
          f.Prompt = e.Prompt
          If Not String.IsNullOrEmpty(e.UserName) Then f.UserName = e.UserName
          If Not String.IsNullOrEmpty(e.Password) Then f.Password = e.Password
          If e.UserNameReadOnly() Then f.UserNameReadOnly = True
          If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A read-only user name is never written back; the password always is.
            If Not e.UserNameReadOnly() Then e.UserName = f.UserName
            e.Password = f.Password
            e.Cancel = False
          End If
        End Using
      End If
    Catch EX As Exception
      e.Cancel = True
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
  End Sub
  Private Sub webView_DocumentTitleChanged(ByVal sender As Object, ByVal e As EventArgs)
    If clThreadSafeCalls.InvokeRequired Then
      clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_DocumentTitleChanged), sender, e)
    Else
      ' A blank or whitespace-only title shows as "Browser", and the dock tab mirrors the caption.
      If String.IsNullOrEmpty(Me.webView.DocumentTitle.Trim()) Then
        MyBase.Text = "Browser"
      Else
        MyBase.Text = Me.webView.DocumentTitle()
      End If
      MyBase.TabText = MyBase.Text
    End If
  End Sub
  Private Sub webView_StatusTextChanged(ByVal sender As Object, ByVal e As EventArgs)
    If clThreadSafeCalls.InvokeRequired Then
      clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_StatusTextChanged), sender, e)
    Else
      Dim sText As String = webView.StatusText()
      ' Acts only when the text differs from the last one seen. Empty text clears the "Indicate"
      ' log channel; otherwise the server's description of the link, if any, replaces the raw
      ' text.
      If sText <> sLastStatusText Then
        sLastStatusText = sText
        If String.IsNullOrEmpty(sText) Then
          BaseApp.Current.GlobalLogger.Clear("Indicate")
        Else
          Dim sDescription As String = cServer.URLDescription(sText)
          If Not String.IsNullOrEmpty(sDescription) Then sText = sDescription
          BaseApp.Current.GlobalLogger.AppendLine("Indicate", sText)
        End If
      End If
    End If
  End Sub
  Private Sub webView_ProgressChanged(ByVal sender As Object, ByVal e As WebBrowserProgressChangedEventArgs)
    If clThreadSafeCalls.InvokeRequired Then
      clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_ProgressChanged), sender, e)
    Else
      If e.MaximumProgress > 0 Then
        If Not Me.panProgress.Visible Then
          Me.panProgress.Maximum = 100
          Me.panProgress.Minimum = 0
          Me.panProgress.Value = Me.panProgress.Minimum
          Me.panProgress.Visible = True
        End If
        ' The ratio is scaled to the 0–100 bar. For example, 512 of 2048 bytes gives 100 * 512 /
        ' 2048 = 25. The clamp below keeps out-of-range progress values inside the bar.
        Dim iValue As Integer = Me.panProgress.Maximum * e.CurrentProgress / e.MaximumProgress
        If iValue < Me.panProgress.Minimum Then
          iValue = Me.panProgress.Minimum
        ElseIf iValue > Me.panProgress.Maximum Then
          iValue = Me.panProgress.Maximum
        End If
        Me.panProgress.Value = iValue
        Me.panProgress.ToolTipText = BaseApp.GetStringFormat("Download di {0} byte su {1}...", e.CurrentProgress, e.MaximumProgress)
      Else
        ' A maximum of zero or less hides the bar until the next download reports progress.
        Me.panProgress.Visible = False
      End If
    End If
  End Sub
  Private Sub webView_Navigating(ByVal sender As Object, ByVal e As WebBrowserNavigatingEventArgs)
    If clThreadSafeCalls.InvokeRequired Then
      clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_Navigating), sender, e)
    Else
      BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'webView_Navigating'.")
      ' Marks a load as in progress so node refreshes and page callbacks are queued until
      ' DocumentCompleted.
      Me.PendingNavigation = True
      ' file: URLs, such as the temp page, and about: URLs load normally. Any other URL is
      ' cancelled in the view and served by the fake server, which falls back to its 404 error
      ' page when Navigate returns False.
      If Not e.Url.IsFile AndAlso Not e.Url.Scheme = "about" Then
        e.Cancel = True
        If Not cServer.Navigate(e.Url) Then cServer.Navigate(cServer.CreateErrorPage(e.Url, 404))
      End If
      BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'webView_Navigating'.")
    End If
  End Sub
  Private Sub webView_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs) Handles webView.DocumentCompleted
    If clThreadSafeCalls.InvokeRequired Then
      clThreadSafeCalls.Invoke(New EventHandler(AddressOf webView_DocumentCompleted), sender, e)
    Else
      BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'webView_DocumentCompleted'.")
      ' History buttons follow the server's Chronology, not the view's own history, and the menu
      ' items copy the toolbar state.
      If Not Me.tbrPrevious Is Nothing Then Me.tbrPrevious.Enabled = Me.cServer.Chronology.CanGoBack
      If Not Me.tbrNext Is Nothing Then Me.tbrNext.Enabled = Me.cServer.Chronology.CanGoNext
      If Not Me.mnuViewPrevious Is Nothing Then Me.mnuViewPrevious.Enabled = Me.tbrPrevious.Enabled
      If Not Me.mnuViewNext Is Nothing Then Me.mnuViewNext.Enabled = Me.tbrNext.Enabled
      ' Clearing the flag before consuming lets the queued refreshes and OnNavigating callbacks
      ' run against the finished document.
      Me.PendingNavigation = False
      Me.proConsumePendingEvents()
      BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'webView_DocumentCompleted'.")
    End If
  End Sub
  Private Sub frmNavajoBrowser_DockStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DockStateChanged
    With Me
      ' The form's own file, main and status bars are shown only while the window floats.
      .barFile.Visible = .DockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Float
      .barMain.Visible = .DockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Float
      .barStatus.Visible = .DockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Float
    End With
  End Sub
  Private Sub frmNavajoBrowser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    BaseApp.Current.GlobalLogger.WatchStart(cServer.Domain, "Entering event 'frmNavajoBrowser_Load'.")
    ' Navigates only after Init succeeds and an address was set beforehand.
    If Me.Init AndAlso Not Me.URL Is Nothing Then
      Using New clWaitCursor()
        Me.cServer.Navigate(Me.URL)
      End Using
    End If
    BaseApp.Current.GlobalLogger.WatchStop(cServer.Domain, "Exiting event 'frmNavajoBrowser_Load'.")
  End Sub

  ''' <summary>
  ''' Detaches the handlers attached in the constructor, choosing the Navigating handler by the same
  ''' Source test, and then disposes the server if it implements IDisposable.
  ''' </summary>
  Private Sub frmNavajoBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    Try
      Using New clWaitCursor()
        With Me
          If Not .webView Is Nothing Then
            RemoveHandler .webView.DocumentTitleChanged, AddressOf .webView_DocumentTitleChanged
            RemoveHandler .webView.StatusTextChanged, AddressOf .webView_StatusTextChanged
            RemoveHandler .webView.ProgressChanged, AddressOf .webView_ProgressChanged
            RemoveHandler .webView.Navigating, AddressOf .webView_Navigating
          End If
        End With
        If Not Me.cServer Is Nothing Then
          RemoveHandler Me.cServer.AuthenticatingUser, AddressOf server_AuthenticatingUser
          RemoveHandler Me.cServer.RefreshingNode, AddressOf server_RefreshingNode
          RemoveHandler Me.cServer.EvokingScript, AddressOf server_EvokingScript
          If Me.Source = HTML_SOURCE Then
            RemoveHandler Me.cServer.Navigating, AddressOf Me.server_Navigating_FromHTMLSource
          Else
            RemoveHandler Me.cServer.Navigating, AddressOf Me.server_Navigating_FromFileSource
          End If
          If TypeOf Me.cServer Is IDisposable Then CType(Me.cServer, IDisposable).Dispose()
        End If
      End Using
    Catch EX As Exception
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
  End Sub


  Private Sub tbrHomeSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrProxySettings.Click, mnuToolsProxy.Click
    Using f As New Jallavik.Framework.App.frmProxySettings
      f.ShowDialog(Me)
    End Using
  End Sub
  ''' <summary>
  ''' Home goes back to the address that the browser was opened on (URL), keeping the history.
  ''' </summary>
  Private Sub buHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buHome.Click, mnuViewHome.Click
    ' Navigates without clearing Chronology, unlike setting URL after Init.
    If Not Me.cServer Is Nothing AndAlso Not Me.URL Is Nothing Then Me.cServer.Navigate(Me.URL)
  End Sub
  Private Sub tbrPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrPrevious.Click, mnuViewPrevious.Click
    ' The server moves through its history and raises Navigating, which reloads the view.
    If Not cServer Is Nothing Then Me.cServer.Chronology.NavigateBack()
  End Sub
  Private Sub tbrNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrNext.Click, mnuViewNext.Click
    If Not Me.cServer Is Nothing Then Me.cServer.Chronology.NavigateNext()
  End Sub

  Private Sub tbrPrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrPrintPreview.Click, mnuFilePrintPreview.Click
    ' The report commands act only when the current page supports reporting; ReportSupportPage
    ' also controls whether they are visible.
    If Not Me.ReportSupportPage Is Nothing Then Me.ReportSupportPage.PrintPreview()
  End Sub
  Private Sub tbrPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrPrint.Click, mnuFilePrint.Click
    If Not Me.ReportSupportPage Is Nothing Then Me.ReportSupportPage.PrintMe()
  End Sub
  Private Sub tbrExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrExport.Click, mnuFileExport.Click
    If Not Me.ReportSupportPage Is Nothing Then Me.ReportSupportPage.ExportMe()
  End Sub

#End Region

#Region "I.Patterns"
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ' Puts webView at the front of the z-order ahead of both bars; WinForms docks controls from
    ' the back of the z-order forward, so the bars are laid out first.
    MyBase.Controls.SetChildIndex(Me.webView, 0)
    MyBase.Controls.SetChildIndex(Me.barMain, 1)
    MyBase.Controls.SetChildIndex(Me.barFile, 2)
    If Not BaseApp.DesignMode Then
      InitializeMoreComponent()
      BaseApp.FixDefaultFont(MyBase.Controls)
      ' Only file-source browsers get a temp .html file up front; HTML-source browsers keep an
      ' empty name.
      sTempFileName = If(Me.Source = HTML_SOURCE, String.Empty, TempFiles.AddFile(".html", False))
      cServer = New clNavajoFakeWebServer()
      ' Resources written by the server default to UTF-8.
      cServer.Resources.DefaultEncoding = Encoding.UTF8
      AddHandler cServer.AuthenticatingUser, AddressOf server_AuthenticatingUser
      AddHandler cServer.RefreshingNode, AddressOf server_RefreshingNode
      AddHandler cServer.EvokingScript, AddressOf server_EvokingScript
      ' Exactly one Navigating handler is attached, and FormClosing detaches it using the same
      ' test.
      If Me.Source = HTML_SOURCE Then
        AddHandler cServer.Navigating, AddressOf server_Navigating_FromHTMLSource
      Else
        AddHandler cServer.Navigating, AddressOf server_Navigating_FromFileSource
      End If
      With webView
        AddHandler .DocumentTitleChanged, AddressOf webView_DocumentTitleChanged
        AddHandler .StatusTextChanged, AddressOf webView_StatusTextChanged
        AddHandler .ProgressChanged, AddressOf webView_ProgressChanged
        AddHandler .Navigating, AddressOf webView_Navigating
      End With
    End If
  End Sub
  ''' <summary>
  ''' Sets the menu and toolbar captions through BaseApp.GetString, and hides the progress bar until
  ''' ProgressChanged reports a download. Errors are logged, so any captions not yet assigned keep
  ''' their designer text.
  ''' </summary>
  Public Sub InitializeMoreComponent()
    Try
      Me.mnuFile.Text = BaseApp.GetString("&File")
      Me.mnuView.Text = BaseApp.GetString("&Visualizza")
      Me.mnuStrumenti.Text = BaseApp.GetString("&Strumenti")

      Me.mnuFileExport.Text = BaseApp.GetString("Esporta...")
      Me.mnuFilePrint.Text = BaseApp.GetString("Stampa...")
      Me.mnuFilePrintPreview.Text = BaseApp.GetString("Anteprima di stampa...")

      Me.mnuViewPrevious.Text = BaseApp.GetString("Pagina &precedente")
      Me.mnuViewNext.Text = BaseApp.GetString("Pagina &successiva")

      Me.mnuToolsProxy.Text = BaseApp.GetString("Configurazione pro&xy...")

      Me.tbrPrevious.Text = BaseApp.GetString("Indietro")
      Me.tbrPrevious.ToolTipText = BaseApp.GetString("Torna alla pagina precedente")
      Me.tbrNext.Text = BaseApp.GetString("Avanti")
      Me.tbrNext.ToolTipText = BaseApp.GetString("Torna alla pagina successiva")
      Me.tbrProxySettings.Text = BaseApp.GetString("Proxy")
      Me.tbrProxySettings.ToolTipText = BaseApp.GetString("Configurazione del proxy")
      Me.tbrPrintPreview.Text = BaseApp.GetString("Anteprima")
      Me.tbrPrintPreview.ToolTipText = BaseApp.GetString("Mostra l'anteprima di stampa")
      Me.tbrPrint.Text = BaseApp.GetString("Stampa")
      Me.tbrPrint.ToolTipText = BaseApp.GetString("Esegue la stampa della pagina")
      Me.tbrExport.Text = BaseApp.GetString("Esporta")
      Me.tbrExport.ToolTipText = BaseApp.GetString("Esegue l'esportazione della pagina")

      Me.panProgress.Visible = False
    Catch EX As Exception
      BaseApp.Current.GlobalLogger.Append(EX)
    End Try
  End Sub

#End Region

End Class
