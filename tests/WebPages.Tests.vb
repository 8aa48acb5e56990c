Imports System.Reflection
Imports System.Windows.Forms
Imports Jallavik.Framework.App
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' The in-program web pages from both programs' homes: each program started behind its licence check (the start
    ''' steps before it and after it, never the check) opens its main window, whose home shows the dashboard in the
    ''' browser window; a click on one of its links shows the page that the link names, built from the data put in
    ''' while the home was open.
    ''' </summary>
    Public Class WebPagesTests

        ''' <summary>
        ''' Runs in a domain of its own, in a folder that holds the program and only its own pages (the page server
        ''' loads the Jallavik*web*.dll beside it): starts the program, waits for the home, puts data in, clicks the
        ''' link and hands back the page that came up (title, address and text) or what failed.
        ''' </summary>
        Public Class HomeProbe
            Inherits MarshalByRefObject

            Private lisSeen As New List(Of String)

            ''' <summary>The browser of the home window (a docked frmNavajoBrowser) and the words it shows with their links.</summary>
            Private Shared Function Browser() As Control
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "frmNavajoBrowser" Then Return f.Controls.Find("webView", True).FirstOrDefault()
                Next
                Return Nothing
            End Function

            Private Shared Function Pieces(web As Control) As IEnumerable(Of Object)
                Dim t As Type = web.GetType()
                While t.Name <> "HtmlView"
                    t = t.BaseType
                End While
                Return CType(t.GetField("lPieces", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(web), IEnumerable).Cast(Of Object)()
            End Function

            Private Shared Function Shown(web As Control) As String
                Return String.Join(" ", Pieces(web).Select(Function(p) CStr(p.GetType().GetField("Text").GetValue(p))))
            End Function

            ''' <summary>A left click in the middle of the first word of the link whose href ends so, as a user clicks it.</summary>
            Private Shared Function ClickLink(web As Control, sHrefEnd As String) As Boolean
                For Each p In Pieces(web)
                    Dim link As Object = p.GetType().GetField("Link").GetValue(p)
                    If link Is Nothing Then Continue For
                    Dim sHref As String = CStr(link.GetType().GetField("Href").GetValue(link))
                    If sHref Is Nothing OrElse Not sHref.EndsWith(sHrefEnd) Then Continue For
                    Dim rc As Drawing.Rectangle = CType(p.GetType().GetField("Bounds").GetValue(p), Drawing.Rectangle)
                    Dim pt As Drawing.Point = CType(web, ScrollableControl).AutoScrollPosition
                    GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(web,
                        {New MouseEventArgs(MouseButtons.Left, 1, rc.X + pt.X + rc.Width \ 2, rc.Y + pt.Y + rc.Height \ 2, 0)})
                    Return True
                Next
                Return False
            End Function

            ''' <summary>
            ''' The program's loop with a timer working the home: closes any dialog but the question of a new machinery
            ''' database (answered No) as a failure, waits for the dashboard, runs putData, clicks the first link and notes
            ''' the page that comes up, then clicks the next link on that page, and so on.
            ''' </summary>
            Private Sub RunLoop(app As BaseApp, sSteps As String(), sHrefEnds As String(), putData As Action)
                Dim iPhase As Integer = 0, iLink As Integer = 0
                Dim tim As New Timer With {.Interval = 1000}
                Dim iTicks As Integer = 0
                AddHandler tim.Tick,
                    Sub()
                        iTicks += 1
                        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                            Dim buNo = dlg.Controls.Find("buButton1", True).OfType(Of Button)().FirstOrDefault()
                            If dlg.Text.StartsWith("11690 ") AndAlso buNo IsNot Nothing Then
                                buNo.PerformClick()
                            ElseIf dlg.Text.StartsWith("11691 ") Then
                                ' A new database's company moves to the directive in force at the login: yes.
                                CType(dlg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                            Else
                                lisSeen.Add("failed: dialog " & dlg.Text & ": " & String.Join(" / ", dlg.Controls.Find("labPrompt", True).Select(Function(c) c.Text)))
                                dlg.Close()
                            End If
                        Next
                        Dim main As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "mdiMain" AndAlso f.Visible)
                        Dim web As Control = Browser()
                        If main Is Nothing OrElse web Is Nothing Then Return
                        Dim sTitle As String = CStr(web.GetType().GetProperty("DocumentTitle").GetValue(web, Nothing))
                        If iPhase = 0 AndAlso sTitle = "Home | Dashboard" Then
                            putData()
                            web.GetType().GetEvent("DocumentCompleted").AddEventHandler(web, New WebBrowserDocumentCompletedEventHandler(Sub(s, e) iPhase = 2))
                            iPhase = 1
                            If Not ClickLink(web, sHrefEnds(0)) Then lisSeen.Add("failed: no link to " & sHrefEnds(0))
                        ElseIf iPhase = 2 OrElse iTicks > 60 Then
                            ' The page that the link names came up (or the time ran out): what it shows, then the next link
                            ' or, after the last, the window closes.
                            lisSeen.Add(sTitle & vbTab & web.GetType().GetProperty("Url").GetValue(web, Nothing).ToString() & vbTab & Shown(web))
                            iLink += 1
                            If iPhase = 2 AndAlso iLink < sHrefEnds.Length Then
                                iPhase = 1
                                If Not ClickLink(web, sHrefEnds(iLink)) Then lisSeen.Add("failed: no link to " & sHrefEnds(iLink))
                            Else
                                tim.Stop()
                                main.Close()
                            End If
                        End If
                    End Sub
                tim.Start()
                Try
                    For Each sStep In sSteps
                        Dim r As Object = app.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).
                            First(Function(m) m.Name = sStep AndAlso m.GetParameters().Length = 0).Invoke(app, Nothing)
                        If r IsNot Nothing AndAlso Not CBool(r) Then
                            lisSeen.Add("failed: " & sStep)
                            Exit For
                        End If
                    Next
                Finally
                    tim.Dispose()
                End Try
            End Sub

            ''' <summary>ADR: a document made while the home is open, then the dashboard's Home link.</summary>
            Public Function OpenADR() As String()
                Dim app = CType(BaseApp.Current(GetType(Jallavik.ADR.App.ADRApp)), Jallavik.ADR.App.ADRApp)
                app.Start(New String() {})
                app.ShowSplashScreen = False
                ' The databases from the shipped scripts, on SQLite as the README's registry value says.
                Dim sMain As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "adrman.sqlite")
                IO.File.Delete(sMain)
                IO.File.Delete(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "adrdata.sqlite"))
                Jallavik.ADR.App.Program.CreateDatabaseFromScript(Jallavik.ADR.App.ADRApp.DATA_DB_KEY)
                Jallavik.ADR.App.Program.CreateDatabaseFromScript(Jallavik.ADR.App.ADRApp.MAIN_DB_KEY)
                For Each sKey In {Jallavik.ADR.App.ADRApp.DATA_DB_KEY, Jallavik.ADR.App.ADRApp.MAIN_DB_KEY}
                    app.ConnectionMan(sKey).DatabaseType = Jallavik.Framework.Data.enDBMSTypes.SQLite
                    app.ConnectionMan(sKey).SaveToRegistry()
                Next
                app.EventMan.UseFrameworkUsers = False
                Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Jallavik.ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper))
                RunLoop(app, {"proInit", "proConnect", "Login", "WindowsFormApplicationLoop"}, {"/home/dashboard.html"},
                        Sub()
                            Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & sMain)
                                cn.Open()
                                Using cmd = cn.CreateCommand()
                                    cmd.CommandText = "INSERT INTO Doc (GUID, Stato, dtDoc, Tipo, CI, DS) VALUES (@g, 'CRE', @d, 'ESE', 'ESE-0001', 'Esenzione')"
                                    cmd.Parameters.AddWithValue("@g", Guid.NewGuid())
                                    cmd.Parameters.AddWithValue("@d", Date.Now)
                                    cmd.ExecuteNonQuery()
                                End Using
                            End Using
                        End Sub)
                Return lisSeen.ToArray()
            End Function

            ''' <summary>The machinery program: a company, project and machine made while the home is open, then the machines'
            ''' link and, on that page, its side bar's link to the sites.</summary>
            Public Function OpenMacchine(sConnection As String) As String()
                Dim app As BaseApp = BaseApp.Current(GetType(Jallavik.Macchine.App.CEMApp))
                app.Start(New String() {})
                Dim sKey As String = CStr(GetType(Jallavik.Framework.Data.Sql.clConnectionManager).GetMethod("proGenerateRegistryKeyName",
                                          BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app.ConnectionMan, Nothing))
                Microsoft.Win32.Registry.SetValue(sKey, "DatabaseConnectionString", sConnection)
                Microsoft.Win32.Registry.SetValue(sKey, "DatabaseType", "900")
                ' The data sets' TableAdapters read the same value through their settings provider.
                Dim spConnection As New Configuration.SettingsProperty("DatabaseConnectionString") With {
                    .PropertyType = GetType(String), .SerializeAs = Configuration.SettingsSerializeAs.String}
                Call New Jallavik.Macchine.Datasets.clRegistrySettingsProvider().SetPropertyValues(New Configuration.SettingsContext(),
                    New Configuration.SettingsPropertyValueCollection() From {New Configuration.SettingsPropertyValue(spConnection) With {.PropertyValue = sConnection}})
                Dim cem = CType(app, Jallavik.Macchine.App.CEMApp)
                cem.ShowSplashScreen = False
                app.EventMan.UseFrameworkUsers = True
                Jallavik.Framework.Users.clAutorizzazioneUtente.GruppoOperazioniMassimo = 2
                cem.PublicName = "CEM4"
                Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Jallavik.Macchine.Core.UI.HtmlRenderer.CEMHtmlRenderingHelper))
                RunLoop(app, {"proInit", "proConnect", "proInitGlobalConfig", "GenerateStats", "RunUpdates", "Login", "WindowsFormApplicationLoop"},
                        {"/home/man/machineries.html", "/home/sites.html"},
                        Sub()
                            Using cn As New System.Data.SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                Using cmd = cn.CreateCommand()
                                    cmd.CommandText = "INSERT INTO Azienda (GUID, RagioneSociale, Stato) VALUES (@a, 'Officine Rossi Spa', 'CRE'); " &
                                        "INSERT INTO Progetto (GUID, GUIDP_Azienda, CI, Stato) VALUES (@p, @a, 'PRJ-2026-01', 'CRE'); " &
                                        "INSERT INTO Macchina (GUID, GUIDP_Progetto, CI, Stato, Tipo, Matricola) VALUES (@m, @p, 'Pressa idraulica P-40', 'CRE', 'Pressa', 'SN-0040'); " &
                                        "INSERT INTO Statistiche (GUID, Tabella, dtCreazione, dtModifica) VALUES (@m, 'Macchina', GETDATE(), GETDATE())"
                                    cmd.Parameters.AddWithValue("@a", Guid.NewGuid())
                                    cmd.Parameters.AddWithValue("@p", Guid.NewGuid())
                                    cmd.Parameters.AddWithValue("@m", Guid.NewGuid())
                                    cmd.ExecuteNonQuery()
                                End Using
                            End Using
                        End Sub)
                Return lisSeen.ToArray()
            End Function
        End Class

        ''' <summary>
        ''' A folder with the test's own files (the programs, their resources, the parts) less the other program's
        ''' pages, and the probe in a domain based there.
        ''' </summary>
        Private Shared Function ProbeWithout(sOtherPages As String) As HomeProbe
            Dim sFolder As String = NewTempFolder("tWeb")
            For Each sFile In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*", IO.SearchOption.AllDirectories)
                If IO.Path.GetFileName(sFile) = sOtherPages OrElse sFile.EndsWith(".sqlite") Then Continue For
                Dim sTarget As String = IO.Path.Combine(sFolder, sFile.Substring(AppDomain.CurrentDomain.BaseDirectory.Length).TrimStart("/"c))
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sTarget))
                If IO.Path.GetFileName(sFile) = "SQLite.Interop.dll" Then
                    ' The native SQLite that the other tests' domains have loaded: a link to the same file, which the
                    ' process loads once (a second copy of it crashes the process).
                    Process.Start(New ProcessStartInfo("ln", String.Format("-s ""{0}"" ""{1}""", sFile, sTarget)) With {.UseShellExecute = False}).WaitForExit()
                Else
                    IO.File.Copy(sFile, sTarget)
                End If
            Next
            Dim sDll As String = IO.Path.Combine(sFolder, IO.Path.GetFileName(GetType(HomeProbe).Assembly.Location))
            Dim setup As New AppDomainSetup With {.ApplicationBase = sFolder, .ConfigurationFile = sDll & ".config"}
            ' The domain stays (Mono's unload has crashed the runner).
            Dim domain As AppDomain = AppDomain.CreateDomain("web-" & sOtherPages, Nothing, setup)
            Return CType(domain.CreateInstanceAndUnwrap(GetType(HomeProbe).Assembly.FullName, GetType(HomeProbe).FullName), HomeProbe)
        End Function

        Private Shared Function PageOf(seen As String()) As String()
            Assert.True(Not seen.Any(Function(s) s.StartsWith("failed: ")), String.Join(Environment.NewLine, seen))
            Return seen.Last().Split(vbTab(0))
        End Function

        ''' <summary>
        ''' ADR's home opens on the dashboard; its Home link shows the dashboard again, now with the document made
        ''' meanwhile in its tile of the documents in preparation.
        ''' </summary>
        <Fact>
        Public Sub ADRHomeLinkShowsTheDashboardWithTheNewDocument()
            Dim page = PageOf(ProbeWithout("JallavikMacchineWebPages.dll").OpenADR())
            Assert.Equal("Home | Dashboard", page(0))
            Assert.Contains("Documenti in preparazione", page(2))
            Assert.Contains("Calcolo di esenzione 1", page(2))
        End Sub

        ''' <summary>
        ''' The machinery home opens on the dashboard; its side bar's machines link (the tile's address) leads to the
        ''' list of the machines (the manager page at that address), which shows the machine made meanwhile; the
        ''' side bar of that page leads to the sites page, which lists the official sites of the local data set.
        ''' </summary>
        <Fact>
        Public Sub MachineryHomeLinksShowTheMachinesListAndTheSites()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tWebMac")
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim seen As String()
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
                    seen = ProbeWithout("JallavikADRWebPages.dll").OpenMacchine(String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port))
                Finally
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
            Dim sites = PageOf(seen)
            Dim page = seen(seen.Length - 2).Split(vbTab(0))
            Assert.StartsWith("Home | Mac", page(0))
            Assert.Contains("Pressa idraulica P-40", page(2))
            Assert.Contains("PRJ-2026-01", page(2))
            Assert.Contains("Generale", page(2))
            Assert.StartsWith("Home | Sit", sites(0))
            Assert.Contains("Regolamento (UE) 2023/1230 https://eur-lex.europa.eu/eli/reg/2023/1230/oj", sites(2))
        End Sub

    End Class

End Namespace
