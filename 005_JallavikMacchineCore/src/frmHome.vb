' Shows a home page built by an HTML generator in a docked WebBrowser and routes page links and
' generator events back into the application. On load, the generator is chosen either by a
' per-user debug flag or by the browser version. If its Init succeeds, the browser navigates to
' the generator's temp file with the generator exposed to page script; otherwise the generator's
' DocumentText is shown inline. Generator events open forms, reveal tree nodes, refresh the
' browser or replace page fragments through RefreshNode, which is invoked on the form's thread.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking

Public Class frmHome : Inherits DockContent
    ''' <summary>
    ''' Declared WithEvents so the handlers below run for whichever generator Load assigns; it is
    ''' assigned once per load.
    ''' </summary>
    Private WithEvents htmGen As absHomeGenerator
#Region "Eventi Finestra"
    Private Sub frmHome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ''io lo definirei come un'eccezione, is user specific feature quindi non lo aggiungo alla permissions
        If Framework.Users.clUtente.CurrentUser.Configurazione("CEM475.System.Debug.Features").Contains("HOME1") Then
            htmGen = New clHomeGeneratorClassic
        ElseIf BaseApp.Current.EventMan.IEVersion.Major <= 5 Then
            ''compatibility mode setup in registry
            htmGen = New clHomeGeneratorClassic
        Else
            ''new look and feel
            htmGen = New clHomeGenerator
        End If

        ' Init decides the display path: navigating to a file lets page script call the generator
        ' through ObjectForScripting, while the inline DocumentText path does not set a scripting
        ' object.
        If htmGen.Init Then
            With webHome
                .AllowWebBrowserDrop = False
                .IsWebBrowserContextMenuEnabled = False
                .WebBrowserShortcutsEnabled = False
                .AllowNavigation = True
                .ObjectForScripting = htmGen
                .ScriptErrorsSuppressed = True
                .Navigate(htmGen.TempFile)
            End With
        Else
            webHome.DocumentText = htmGen.DocumentText
        End If
    End Sub
#End Region

  
    Private Sub tbrHomeSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrHomeSettings.Click, mnuStrumentiHomeSettings.Click
        Using frmT As New frmProxySettings
            frmT.ShowDialog(Me)
        End Using
    End Sub

#Region "Eventi WebBrowser"
    Private Sub webHome_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles webHome.DocumentTitleChanged
        If webHome.DocumentTitle <> String.Empty Then
            Me.Text = BaseApp.GetString("Home") & " - " & webHome.DocumentTitle
        Else
            Me.Text = BaseApp.GetString("Home")
        End If
        Me.TabText = Me.Text
    End Sub

    Private Sub webHome_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webHome.Navigating

        ' Only file URLs, such as the generated temp page, and the blank page that DocumentText
        ' loads first, load in place. Any other link is cancelled and offered to the generator
        ' first. If the generator does not handle it, the link opens in a new window.
        If Not e.Url.IsFile AndAlso Not String.Equals(e.Url.AbsoluteUri, "about:blank", StringComparison.OrdinalIgnoreCase) Then
            e.Cancel = True
            If Not htmGen.Navigate(e.Url) Then webHome.Navigate(e.Url, True)
        End If

    End Sub
    ''' <summary>
    ''' Holds the previous status text so an unchanged status is not appended to the "Indicate" log
    ''' twice, while an empty status clears that log.
    ''' </summary>
    Private sLastStatusText As String = String.Empty
    Private Sub webHome_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles webHome.StatusTextChanged
        Dim sCurText As String = webHome.StatusText

        If String.IsNullOrEmpty(sCurText) Then
            BaseApp.Current.GlobalLogger.Clear("Indicate")
        ElseIf sCurText <> sLastStatusText Then
            BaseApp.Current.GlobalLogger.AppendLine("Indicate", sCurText)
        End If

        sLastStatusText = sCurText
    End Sub

    Private Sub htmGen_eOpenForm(ByVal sender As Object, ByVal e As FormManager.Events.OpenFormEventArgs) Handles htmGen.eOpenForm
        FormManager.FormManager.Current.Open(e)
    End Sub
    Private Sub htmGen_eOpenTreeNode(ByVal sender As Object, ByVal e As FormManager.Events.OpenFormEventArgs) Handles htmGen.eOpenTreeNode
        If e.HasParameters Then
            Dim gdGS As Guid = Guid.Empty

            ' A tree node is revealed only when the parameters carry a "GUIDSEL" Guid; otherwise
            ' the event does nothing.
            If e.Parameters.TryGetValue("GUIDSEL", gdGS) Then
                WinManager.WinManager.Current.EnsureVisibleInTree(e.Object, gdGS, True, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The page number is not used here, and the whole browser is refreshed.
    ''' </summary>
    Private Sub htmGen_eRefresh(ByVal iPageNumber As Integer) Handles htmGen.eRefresh
        webHome.Refresh()
    End Sub
    Private Delegate Sub RefreshNodeDelegate(ByVal sNodeName As String)
    Dim delRefreshNode As RefreshNodeDelegate
    Private Sub htmGen_eRefreshNode(ByVal sNodeName As String) Handles htmGen.eRefreshNode
        ' Invoke runs RefreshNode on the form's thread and waits for it to finish. The delegate is
        ' Nothing only until the constructor assigns it.
        If Not delRefreshNode Is Nothing Then Me.Invoke(delRefreshNode, sNodeName)
    End Sub

    ''' <summary>
    ''' The target element's id equals the node name. "store" takes its HTML from the generator key
    ''' "content.store", and "pages" writes the same HTML into both "pages" and "pagesbottom". Any
    ''' failure, such as a missing element or document, is logged and not rethrown.
    ''' </summary>
    Public Sub RefreshNode(ByVal sNodeName As String)
        Try
            If sNodeName = "store" Then
                webHome.Document.All(sNodeName).InnerHtml = htmGen("content." & sNodeName)
            ElseIf sNodeName = "pages" Then
                webHome.Document.All(sNodeName).InnerHtml = htmGen(sNodeName)
                webHome.Document.All(sNodeName & "bottom").InnerHtml = htmGen(sNodeName)
            ElseIf sNodeName = "welcome" Then
                webHome.Document.All(sNodeName).InnerHtml = htmGen(sNodeName)
            Else
                webHome.Document.All(sNodeName).InnerHtml = htmGen(sNodeName)
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The delegate is built here so that a node refresh raised at any time after construction can
    ''' be dispatched.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent()
        delRefreshNode = New RefreshNodeDelegate(AddressOf RefreshNode)

    End Sub
End Class
