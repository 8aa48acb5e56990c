Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's main window (005 mdiMain), started behind the licence check: the program's own start
    ''' steps before and after the check (as ../shared/try does), never the check itself, on the SQL Server stand-in.
    ''' </summary>
    Public Class MacchineMainWindowTests

        ''' <summary>
        ''' File > New > Company opens the company's property window; a name typed there and OK save the company,
        ''' which the archive panel then lists and the database holds; Tools > Own company lists the directive that the
        ''' login moved the new database's company to; the search box shows the results page, which lists the company; the
        ''' home page's bar stands in the main bar.
        ''' </summary>
        <Fact>
        Public Sub NewCompanyFromTheMainWindowIsSavedAndListedInTheArchive()
            ' The program runs in an application domain of its own: its statics (BaseApp.Current, the current user,
            ' the window manager) are not the other tests'.
            RunBehindTheCheck(Of MainWindowRun, Boolean)("tMainWindow", False,
                Function(run, cs, gMacchina)
                    Dim archive As String() = run.NewCompany(cs, "Officine Rossi")

                    Assert.Contains("Officine Rossi", archive)
                    ' A new database's company takes 98/37/CE and the login moves it to the directive in force, which
                    ' Tools > Own company then lists (2006/42/CE in Italian, 2006/42/EC otherwise).
                    Assert.Contains(run.LoginDirective(), {"e4dec147-5484-4515-8c5a-f87bd4d7ea0d", "68e00512-d3bb-457c-8f78-44461c2a1fd9"})
                    Assert.Contains(run.OwnCompanyDirectives(), Function(s) s.Contains("2006/42/"))
                    ' The search box leads to the results of the search it starts (the manager page hands on to
                    ' them); the document shown merges its bar into the main bar.
                    Assert.Contains(CStr(run.SearchAndMerge()(0)), {"Search | Results", "Ricerca | Risultati"})
                    Assert.True(CBool(run.SearchAndMerge()(1)), "home bar merged")
                    ' The results list the company found (the search's tables come from the local data set).
                    Assert.True(CBool(run.SearchAndMerge()(2)), "company found by the search")
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM Azienda WHERE RagioneSociale = @n", cn)
                            cmd.Parameters.AddWithValue("@n", "Officine Rossi")
                            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

    End Class

    ''' <summary>
    ''' Runs the machinery program in its own application domain, from the start steps of CEMApp that come before
    ''' and after the licence check (proActivation is left out), and works its main window as a user would.
    ''' </summary>
    Public Class MainWindowRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Starts the program on the database of the connection string, clicks File > New > Company, types the name
        ''' in the property window and confirms it; returns the texts of the archive's nodes that follow.
        ''' </summary>
        Public Function NewCompany(ByVal sConnection As String, ByVal sName As String) As String()
            Dim lisNodes As New List(Of String)
            lisDirectives.Clear()
            Dim app As CEMApp = StartBehindTheCheck(sConnection)
            ' The steps run from a timer, outside its tick (Mono does not fire a timer again while its tick runs),
            ' so that they also run inside the login's and the property window's own loops.
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(120)
            Dim tim As New System.Windows.Forms.Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is mdiMain)
                            Dim frmPro As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Forms.frmProAzienda)
                            ' A new database asks at the login for the company's data (11690): not now; and to move the company
                            ' to the directive in force (11691): yes.
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible Then Return
                            If Now > dtEnd Then iStep = 9
                            Select Case iStep
                                Case 0
                                    iStep = 1
                                    ' The machinery program's folder holds its own forms only; the tests' folder also holds ADR's,
                                    ' whose company window has the same key and comes first.
                                    Dim fm As Global.Jallavik.Framework.UI.FormManager.FormManager = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current
                                    For Each sKey As String In fm.FormTypes.Where(Function(kv) kv.Value.Assembly.GetName().Name.StartsWith("JallavikADR")).Select(Function(kv) kv.Key).ToList()
                                        fm.FormTypes.Remove(sKey)
                                    Next
                                    fm.AddFormType(GetType(Global.Jallavik.Macchine.Forms.frmProAzienda).Assembly)
                                    ToolStripItemNamed(frmMain, "mnuNewAzienda").PerformClick()
                                Case 1
                                    If frmPro Is Nothing OrElse Not frmPro.Visible Then Return
                                    iStep = 2
                                    Dim txt As Control = frmPro.Controls.Find("txtRagioneSociale", True).First()
                                    txt.Focus()
                                    txt.Text = sName
                                    ' The company's state is required too (11060 otherwise).
                                    Dim comStato As ComboBox = CType(frmPro.Controls.Find("comStato", True).First(), ComboBox)
                                    comStato.SelectedIndex = Enumerable.Range(0, comStato.Items.Count).First(Function(i) comStato.GetItemText(comStato.Items(i)) = "Attiva")
                                    CType(frmPro.Controls.Find("buOk", True).First(), Button).PerformClick()
                                Case 2
                                    If frmPro IsNot Nothing Then Return
                                    For Each c As Control In frmMain.Controls.Find("tvStruttura", True)
                                        If c.FindForm().Text = "Archivio" Then lisNodes.AddRange(NodeTexts(c))
                                    Next
                                    ' The home page's document bar (Back, Forward) stands in the main bar.
                                    Dim barMain As ToolStrip = CType(frmMain.Controls.Find("barMain", True).First(Function(c) c.FindForm() Is frmMain), ToolStrip)
                                    bMerged = ItemNamed(barMain.Items, "tbrPrevious") IsNot Nothing
                                    ' The search box: the text typed, then its button.
                                    ToolStripItemNamed(frmMain, "txtSearch").Text = sName
                                    CType(ToolStripItemNamed(frmMain, "buSearch"), ToolStripSplitButton).PerformButtonClick()
                                    iStep = 30
                                Case 30
                                    For Each web As Control In frmMain.Controls.Find("webView", True)
                                        sSearchTitle = CStr(web.GetType().GetProperty("DocumentTitle").GetValue(web))
                                        bFound = CStr(web.GetType().GetProperty("DocumentText").GetValue(web)).Contains(sName)
                                    Next
                                    ' The search runs in the background: its results come a few seconds later (up to a minute on a busy machine).
                                    iWaits += 1
                                    If Not bFound AndAlso iWaits < 60 Then Return
                                    iStep = 3
                                    ToolStripItemNamed(frmMain, "mnuToolProSocieta").PerformClick()
                                Case 3
                                    ' Tools > Own company: the directives its list offers.
                                    Dim frmSoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Forms.frmProSocieta)
                                    If frmSoc Is Nothing OrElse Not frmSoc.Visible Then Return
                                    iStep = 9
                                    For Each itm As ListViewItem In CType(frmSoc.Controls.Find("grdDirettiva", True).First(), ListView).Items
                                        lisDirectives.Add(String.Join(" ", itm.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(si) si.Text)))
                                    Next
                                    frmSoc.Close()
                                Case 9
                                    tim.Stop()
                                    If frmPro IsNot Nothing Then frmPro.Close()
                                    frmMain.Close()
                            End Select
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Assert.True(app.Login())
            sDirective = app.GlobalGUID("Direttiva").ToString()
            app.WindowsFormApplicationLoop()
            tim.Dispose()
            Return lisNodes.ToArray()
        End Function

        Private ReadOnly lisDirectives As New List(Of String)
        Private sDirective As String, sSearchTitle As String, bMerged As Boolean, bFound As Boolean, iWaits As Integer

        ''' <summary>The title of the page the search box led to; whether the home page's bar was merged into the main bar;
        ''' whether that page listed the company searched for.</summary>
        Public Function SearchAndMerge() As Object()
            Return {sSearchTitle, bMerged, bFound}
        End Function

        ''' <summary>The rows of the own-company window's directive list, seen after the company was saved.</summary>
        Public Function OwnCompanyDirectives() As String()
            Return lisDirectives.ToArray()
        End Function

        ''' <summary>The directive the login left the program's company on (CEMApp's GlobalGUID "Direttiva").</summary>
        Public Function LoginDirective() As String
            Return sDirective
        End Function

        ''' <summary>The item of that name on the window's bars and their menus (at any depth of its controls).</summary>
        Private Shared Function ToolStripItemNamed(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
            For Each c As Control In ctl.Controls
                Dim itm As ToolStripItem = If(TypeOf c Is ToolStrip, ItemNamed(CType(c, ToolStrip).Items, sName), ToolStripItemNamed(c, sName))
                If itm IsNot Nothing Then Return itm
            Next
            Return Nothing
        End Function

        Private Shared Function ItemNamed(ByVal items As ToolStripItemCollection, ByVal sName As String) As ToolStripItem
            For Each itm As ToolStripItem In items
                If itm.Name = sName Then Return itm
                Dim itmIn As ToolStripItem = If(TypeOf itm Is ToolStripDropDownItem, ItemNamed(CType(itm, ToolStripDropDownItem).DropDownItems, sName), Nothing)
                If itmIn IsNot Nothing Then Return itmIn
            Next
            Return Nothing
        End Function

        ''' <summary>The texts of a TreeViewAdv's nodes (their model nodes), all levels.</summary>
        Private Shared Function NodeTexts(ByVal tree As Control) As IEnumerable(Of String)
            Dim lis As New List(Of String)
            Dim walk As Action(Of Object) = Nothing
            walk = Sub(n As Object)
                       For Each ch As Object In CType(n.GetType().GetProperty("Children").GetValue(n), IEnumerable)
                           lis.Add(CStr(ch.GetType().GetProperty("Tag").GetValue(ch).ToString()))
                           walk(ch)
                       Next
                   End Sub
            walk(tree.GetType().GetProperty("Root").GetValue(tree))
            Return lis
        End Function

    End Class

End Namespace
