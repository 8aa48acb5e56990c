Imports System.Reflection
Imports System.Windows.Forms
Imports Jallavik.Framework.App
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's windows as their layouts (their .resx under 005's My/FormResources) build them.
    ''' </summary>
    Public Class MacchineWindowsTests

        ''' <summary>
        ''' The machinery program started in a domain of its own (the other parts' tests start another application in
        ''' this one) with the start steps that come before its licence check and those after it, never the check: it
        ''' opens its main window, which hands back what it shows and closes.
        ''' </summary>
        Public Class MainWindowProbe
            Inherits MarshalByRefObject

            Private Shared Function Texts(c As Control) As IEnumerable(Of String)
                Return c.Controls.Cast(Of Control)().SelectMany(Function(x) If(String.IsNullOrEmpty(x.Text), Texts(x), {x.Text}.Concat(Texts(x))))
            End Function

            Public Function Open(sConnection As String) As String()
                Dim app As BaseApp = BaseApp.Current(GetType(Jallavik.Macchine.App.CEMApp))
                Dim tApp As Type = app.GetType()
                Dim StepOf = Function(sName As String) As Boolean
                                 Dim r As Object = tApp.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).
                                     First(Function(m) m.Name = sName AndAlso m.GetParameters().Length = 0).Invoke(app, Nothing)
                                 Return r Is Nothing OrElse CBool(r)
                             End Function
                app.Start(New String() {})
                ' Its Italian texts are checked: the program in Italian (Localisation "it", as the README says).
                Dim sLocalisation As String = BaseApp.Localisation
                BaseApp.Localisation = "it"
                ' The connection that the program reads from the registry, pointed at the SQL Server stand-in.
                Dim sKey As String = CStr(GetType(Jallavik.Framework.Data.Sql.clConnectionManager).GetMethod("proGenerateRegistryKeyName",
                                          BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app.ConnectionMan, Nothing))
                Dim oPrevious As Object = Microsoft.Win32.Registry.GetValue(sKey, "DatabaseConnectionString", Nothing)
                Dim oPreviousType As Object = Microsoft.Win32.Registry.GetValue(sKey, "DatabaseType", Nothing)
                Microsoft.Win32.Registry.SetValue(sKey, "DatabaseConnectionString", sConnection)
                Microsoft.Win32.Registry.SetValue(sKey, "DatabaseType", "900")
                ' The data sets' TableAdapters read the same value through their settings provider, under the key that
                ' it names (the program's own, when the program is the process's entry).
                Dim prov As New Jallavik.Macchine.Datasets.clRegistrySettingsProvider()
                Dim spConnection As New Configuration.SettingsProperty("DatabaseConnectionString") With {
                    .PropertyType = GetType(String), .SerializeAs = Configuration.SettingsSerializeAs.String}
                Dim spcConnection As New Configuration.SettingsPropertyCollection() From {spConnection}
                Dim sPreviousSettings As String = CStr(prov.GetPropertyValues(New Configuration.SettingsContext(), spcConnection)("DatabaseConnectionString").PropertyValue)
                Dim SetSettings = Sub(sValue As String)
                                      Dim spv As New Configuration.SettingsPropertyValue(spConnection) With {.PropertyValue = sValue}
                                      prov.SetPropertyValues(New Configuration.SettingsContext(), New Configuration.SettingsPropertyValueCollection() From {spv})
                                  End Sub
                SetSettings(sConnection)

                Dim lisSeen As New List(Of String)
                Dim tim As New Timer With {.Interval = 1000}
                Dim bSeen As Boolean = False
                AddHandler tim.Tick,
                    Sub()
                        ' The questions that a new database brings (11690, the company's data: not now; 11691, the directive
                        ' in force: yes) are answered; any other message of the program (an error it reports) is noted with
                        ' its texts and closed.
                        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                            Dim buNo = dlg.Controls.Find("buButton1", True).OfType(Of Button)().FirstOrDefault()
                            If dlg.Text.StartsWith("11690 ") AndAlso buNo IsNot Nothing AndAlso buNo.Text = "&No" Then
                                buNo.PerformClick()
                                Continue For
                            End If
                            Dim buYes = dlg.Controls.Find("buButton0", True).OfType(Of Button)().FirstOrDefault()
                            If dlg.Text.StartsWith("11691 ") AndAlso buYes IsNot Nothing Then
                                buYes.PerformClick()
                                Continue For
                            End If
                            lisSeen.Add("failed: dialog " & dlg.Text & ": " & String.Join(" / ", Texts(dlg)))
                            dlg.Close()
                        Next
                        Dim main As Form = Application.OpenForms.OfType(Of Jallavik.Macchine.App.mdiMain)().FirstOrDefault()
                        ' The timer goes on while the main window is looked at, so that a message it raises is closed.
                        If bSeen OrElse main Is Nothing OrElse Not main.Visible Then Return
                        bSeen = True
                        lisSeen.Add(String.Format("size {0}x{1}", main.ClientSize.Width, main.ClientSize.Height))
                        For Each ts As ToolStrip In main.Controls.OfType(Of ToolStrip)()
                            Dim lisItems As New Stack(Of ToolStripItem)(ts.Items.Cast(Of ToolStripItem)())
                            While lisItems.Count > 0
                                Dim itm As ToolStripItem = lisItems.Pop()
                                If Not (TypeOf itm Is ToolStripSeparator OrElse TypeOf itm Is ToolStripControlHost) Then lisSeen.Add(itm.Name & "=" & itm.Text)
                                Dim dd As ToolStripDropDownItem = TryCast(itm, ToolStripDropDownItem)
                                If dd IsNot Nothing Then
                                    For Each sub1 As ToolStripItem In dd.DropDownItems
                                        lisItems.Push(sub1)
                                    Next
                                End If
                            End While
                        Next
                        For Each c As Control In main.Controls
                            lisSeen.Add(String.Format("control {0} {1} {2}", c.Name, c.Dock, c.Bounds))
                        Next
                        lisSeen.Add("splash open: " & Application.OpenForms.OfType(Of Jallavik.Framework.UI.SplashScreen.SplashScreen)().Any().ToString())
                        lisSeen.Add("search width " & CType(main.Controls("barMenu"), ToolStrip).Items("txtSearch").Width.ToString())
                        ' The panes docked left: their caption and tabs, and whether a control of the dock panel in
                        ' front of them and shown covers them (more than the dock panel's own one-pixel marker).
                        Dim dp = CType(main.Controls("cDockPanel"), WeifenLuo.WinFormsUI.Docking.DockPanel)
                        Dim dwLeft As Control = dp.DockWindows(WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)
                        Dim bCovered As Boolean = dp.Controls.Cast(Of Control)().Take(dp.Controls.GetChildIndex(dwLeft)).
                            Any(Function(c) c.Visible AndAlso Drawing.Rectangle.Intersect(c.Bounds, dwLeft.Bounds).Width > 1)
                        For Each pane In dp.Panes.Where(Function(p) p.DockState = WeifenLuo.WinFormsUI.Docking.DockState.DockLeft)
                            lisSeen.Add(String.Format("left pane caption {0} tabs {1} [{2}] shows {3} covered {4}",
                                pane.Controls.OfType(Of WeifenLuo.WinFormsUI.Docking.DockPaneCaptionBase)().First().Height,
                                pane.Controls.OfType(Of WeifenLuo.WinFormsUI.Docking.DockPaneStripBase)().First().Height,
                                String.Join("|", Enumerable.Range(0, pane.DisplayingContents.Count).Select(Function(i) CType(pane.DisplayingContents(i), Form).Text)),
                                CType(pane.ActiveContent, Form).Text, bCovered))
                        Next
                        ' The system authorizations window (user properties > Autorizzazioni di sistema) loads its list: its
                        ' Load is run directly, so that what it throws comes here rather than to the program's message.
                        Try
                            Using frmAut As New Jallavik.Macchine.Core.Users.frmAutSistema()
                                GetType(Form).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmAut, {EventArgs.Empty})
                                Dim lv = frmAut.Controls.Find("grdAut", True).OfType(Of ListView)().FirstOrDefault()
                                lisSeen.Add("authorizations " & If(lv Is Nothing, "none", String.Join("|", lv.Columns.Cast(Of ColumnHeader)().Select(Function(h) h.Text))))
                            End Using
                        Catch ex As Exception
                            lisSeen.Add("failed: system authorizations window: " & If(ex.InnerException, ex).Message)
                        End Try
                        tim.Stop()
                        main.Close()
                    End Sub
                tim.Start()

                Try
                    ' What StartWindowsFormApplication does, less the licence check (proActivation), with the splash
                    ' screen that the program's start shows.
                    Dim cem = CType(app, Jallavik.Macchine.App.CEMApp)
                    app.EventMan.UseFrameworkUsers = True
                    Jallavik.Framework.Users.clAutorizzazioneUtente.GruppoOperazioniMassimo = 2
                    cem.PublicName = "CEM4"
                    Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Jallavik.Macchine.Core.UI.HtmlRenderer.CEMHtmlRenderingHelper))
                    For Each sStep In {"proInit", "proConnect", "proInitGlobalConfig", "GenerateStats", "RunUpdates", "Login", "WindowsFormApplicationLoop"}
                        If Not StepOf(sStep) Then
                            lisSeen.Add("failed: " & sStep)
                            Exit For
                        End If
                    Next
                Finally
                    tim.Dispose()
                    BaseApp.Localisation = sLocalisation
                    SetSettings(sPreviousSettings)
                    If oPrevious Is Nothing Then
                        Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey.Substring("HKEY_CURRENT_USER\".Length), True)
                            If k IsNot Nothing Then k.DeleteValue("DatabaseConnectionString", False) : k.DeleteValue("DatabaseType", False)
                        End Using
                    Else
                        Microsoft.Win32.Registry.SetValue(sKey, "DatabaseConnectionString", oPrevious)
                        If oPreviousType IsNot Nothing Then Microsoft.Win32.Registry.SetValue(sKey, "DatabaseType", oPreviousType)
                    End If
                End Try
                Return lisSeen.ToArray()
            End Function
        End Class

        Private Shared Function FreePort() As Integer
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Return port
        End Function

        ''' <summary>
        ''' Behind the licence check the main window opens at its layout's size (not Windows Forms' 300 by 300), its
        ''' menu, tool bar and status bar docked, and every menu item and toolbar button carrying its Italian text.
        ''' </summary>
        <Fact>
        Public Sub TheMainWindowOpensLaidOutWithTheTextsOfItsMenusAndButtons()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tMacWin")
            Dim port As Integer = FreePort()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim seen As String()
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
                    Dim sDll As String = GetType(MainWindowProbe).Assembly.Location
                    Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(sDll), .ConfigurationFile = sDll & ".config"}
                    Dim domain As AppDomain = AppDomain.CreateDomain("mac-main", Nothing, setup)
                    Try
                        Dim probe = CType(domain.CreateInstanceAndUnwrap(GetType(MainWindowProbe).Assembly.FullName, GetType(MainWindowProbe).FullName), MainWindowProbe)
                        seen = probe.Open(String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port))
                    Finally
                        AppDomain.Unload(domain)
                    End Try
                Finally
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using

            Assert.True(Not seen.Any(Function(s) s.StartsWith("failed: ")), String.Join(Environment.NewLine, seen.Where(Function(s) s.StartsWith("failed: "))))
            Dim sSize As String = seen.First(Function(s) s.StartsWith("size "))
            Dim wh = sSize.Substring(5).Split("x"c).Select(Function(s) CInt(s)).ToArray()
            Assert.True(wh(0) >= 1024 AndAlso wh(1) >= 700, sSize)
            Assert.Contains(seen, Function(s) s.StartsWith("control barMenu Top"))
            Assert.Contains(seen, Function(s) s.StartsWith("control barMain Top"))
            Assert.Contains(seen, Function(s) s.StartsWith("control barStatus Bottom"))
            Assert.Contains(seen, Function(s) s.StartsWith("control cDockPanel Fill"))
            ' Menus, their items and the tool bar's buttons as the layout names them.
            For Each sItem In {"mnuFile=&File", "mnuView=&Visualizza", "mnuStrumenti=&Strumenti", "mnuFileExportMacchina=&Macchina...",
                               "mnuViewArchivio=&Archivio", "mnuViewNormativa=&Normativa", "mnuToolManNorme=Norme", "mnuToolEvents=Registro eventi",
                               "buNew=Nuovo", "mnuNewAzienda=Azienda", "buManage=Gestione", "buHome=Home", "buSaveAll=Salva tutto"}
                Assert.Contains(sItem, seen)
            Next
            ' The splash screen is gone, the search box can be seen, and the archive and norms panels are docked
            ' left as tabs of one pane under its caption, in front of anything else of the dock panel.
            Assert.Contains("splash open: False", seen)
            Assert.True(CInt(seen.First(Function(s) s.StartsWith("search width ")).Substring(13)) >= 100, seen.First(Function(s) s.StartsWith("search width ")))
            Dim sLeft As String = seen.Single(Function(s) s.StartsWith("left pane "))
            Assert.True(Text.RegularExpressions.Regex.IsMatch(sLeft, "^left pane caption [1-9]\d* tabs [1-9]\d* \[Archivio\|Normativa\] shows Archivio covered False$"), sLeft)
            Assert.Contains("authorizations Oggetto|Numero|Autorizzazione|Valore", seen)
            ' No menu item or button of the menu and tool bars is left without a text.
            Dim untitled = seen.Where(Function(s) (s.StartsWith("mnu") OrElse s.StartsWith("bu")) AndAlso s.EndsWith("=")).ToArray()
            Assert.True(untitled.Length = 0, String.Join(", ", untitled))
        End Sub

    End Class

End Namespace
