Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>
    ''' What the machinery program's tests that work its windows behind the licence check share: the SQL Server
    ''' stand-in on a new database, and the program run in an application domain of its own.
    ''' </summary>
    Public Module MachineProgram

        ''' <summary>
        ''' Starts the SQL Server stand-in on a new database (in a new folder named after sFolder) and, when boMachine, a
        ''' company, its project and a machine MAC-01 on 2006/42/CE with the shipped risk assessment schema; runs the
        ''' job on a TRun made in an application domain of its own (the program's statics are not the other tests'),
        ''' handing it the connection string and the machine's GUID.
        ''' </summary>
        Public Function RunBehindTheCheck(Of TRun As MachineProgramRun, TResult)(ByVal sFolder As String, ByVal boMachine As Boolean, ByVal job As Func(Of TRun, String, Guid, TResult)) As TResult
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder(sFolder)
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim gMacchina As Guid = Guid.NewGuid()

            Dim domain As AppDomain = AppDomain.CreateDomain(sFolder, Nothing, AppDomain.CurrentDomain.SetupInformation)
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
                    If boMachine Then
                        Using cn As New SqlClient.SqlConnection(cs)
                            cn.Open()
                            Dim gAzienda As Guid = Guid.NewGuid(), gProgetto As Guid = Guid.NewGuid()
                            For Each sql As String In {"INSERT INTO Azienda (GUID, RagioneSociale, Stato) VALUES (@a, 'Officine Rossi', 'CRE')",
                                                       "INSERT INTO Progetto (GUID, GUIDP_Azienda, CI, Stato) VALUES (@p, @a, 'PRJ-01', 'CRE')",
                                                       "INSERT INTO Macchina (GUID, GUIDP_Progetto, CI, Stato, GUIDDirettiva, GUID_SchemaVR) VALUES (@m, @p, 'MAC-01', 'CRE', @d, @s)"}
                                Using cmd As New SqlClient.SqlCommand(sql, cn)
                                    cmd.Parameters.AddWithValue("@a", gAzienda)
                                    cmd.Parameters.AddWithValue("@p", gProgetto)
                                    cmd.Parameters.AddWithValue("@m", gMacchina)
                                    cmd.Parameters.AddWithValue("@d", New Guid("e4dec147-5484-4515-8c5a-f87bd4d7ea0d"))
                                    cmd.Parameters.AddWithValue("@s", New Guid("e0bfb465-461a-43ef-ba58-8bd838cdc10e"))
                                    cmd.ExecuteNonQuery()
                                End Using
                            Next
                        End Using
                    End If
                    Dim run As TRun = CType(domain.CreateInstanceAndUnwrap(GetType(TRun).Assembly.FullName, GetType(TRun).FullName), TRun)
                    Return job(run, cs, gMacchina)
                Finally
                    If Not server.HasExited Then server.Kill()
                    ' The domain is left loaded: unloading it with the program's threads stopped Mono's test runner.
                End Try
            End Using
        End Function
    End Module

    ''' <summary>
    ''' Runs the machinery program's start steps before and after the licence check (never the check) in its own
    ''' application domain, and works its windows from a timer while the program's own loop runs.
    ''' </summary>
    Public MustInherit Class MachineProgramRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' The start steps of CEMApp before and after the licence check (proActivation, the check, is left out) on the
        ''' database of that connection string, as StartWindowsFormApplication runs them up to the login.
        ''' </summary>
        Protected Shared Function StartBehindTheCheck(ByVal sConnection As String) As Global.Jallavik.Macchine.App.CEMApp
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            Dim tApp As Type = GetType(Global.Jallavik.Macchine.App.CEMApp)
            Dim Call_ = Function(sMethod As String) CBool(tApp.GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing))

            app.Start(New String() {})
            app.ShowSplashScreen = False
            ' What StartWindowsFormApplication sets before its steps.
            app.EventMan.UseFrameworkUsers = True
            Global.Jallavik.Framework.Users.clAutorizzazioneUtente.GruppoOperazioniMassimo = 2
            app.PublicName = "CEM4"
            Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.Macchine.Core.UI.HtmlRenderer.CEMHtmlRenderingHelper))
            Assert.True(Call_("proInit"))
            ' The connection as the program's connection window saves it, which proConnect reads back.
            app.ConnectionMan.DatabaseType = Global.Jallavik.Framework.Data.enDBMSTypes.SQLClient
            app.ConnectionMan.MyConnection.ConnectionString = sConnection
            app.ConnectionMan.SaveToRegistry()
            ' The data sets' table adapters read it through their settings provider.
            Dim spConnection As New Configuration.SettingsPropertyValue(New Configuration.SettingsProperty("DatabaseConnectionString") With {.PropertyType = GetType(String), .SerializeAs = Configuration.SettingsSerializeAs.String}) With {.PropertyValue = sConnection}
            Dim colSettings As New Configuration.SettingsPropertyValueCollection()
            colSettings.Add(spConnection)
            Call New Global.Jallavik.Macchine.Datasets.clRegistrySettingsProvider().SetPropertyValues(New Configuration.SettingsContext(), colSettings)
            Assert.True(Call_("proConnect"))
            Assert.True(Call_("proInitGlobalConfig"))
            app.GenerateStats()
            Assert.True(app.RunUpdates())
            Return app
        End Function

        ''' <summary>
        ''' The program's start steps before and after the licence check on that database, then its login and loop; once
        ''' the main window is up, jobStep is called every second with the data set the risk assessment schemas were
        ''' synchronised into (as the machine's window does), until it returns True (then the windows are closed and the
        ''' loop ends) or 150 s have passed (then the loop ends). The steps run outside the timer's tick (Mono does not
        ''' fire a timer again while its tick runs), so that they also run inside modal windows' own loops.
        ''' </summary>
        Protected Shared Sub RunProgram(ByVal sConnection As String, ByVal jobStep As Func(Of cemfuDataSet, Form, Boolean))
            Dim app As Global.Jallavik.Macchine.App.CEMApp = StartBehindTheCheck(sConnection)
            Dim ds As cemfuDataSet = Nothing
            Dim boDone As Boolean = False, dtEnd As Date = Now.AddSeconds(150)
            Dim tim As New Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.App.mdiMain)
                            ' A new database asks for the company's data at the login (11690): not now; and to move the
                            ' company to the directive in force (11691): yes.
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible OrElse boDone Then Return
                            If ds Is Nothing Then
                                Dim fm As Global.Jallavik.Framework.UI.FormManager.FormManager = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current
                                For Each sKey As String In fm.FormTypes.Where(Function(kv) kv.Value.Assembly.GetName().Name.StartsWith("JallavikADR")).Select(Function(kv) kv.Key).ToList()
                                    fm.FormTypes.Remove(sKey)
                                Next
                                fm.AddFormType(GetType(frmDocVRVR2).Assembly)
                                ds = New cemfuDataSet()
                                Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").SyncSchemi(ds))
                            End If
                            Dim boTimeUp As Boolean = Now > dtEnd
                            If boTimeUp OrElse jobStep(ds, frmMain) Then
                                boDone = True
                                tim.Stop()
                                ' Out of time: the loop ends without the windows' questions on closing.
                                If boTimeUp Then Application.ExitThread() : Return
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot frmMain).ToList()
                                    f.Close()
                                Next
                                frmMain.Close()
                            End If
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Assert.True(app.Login())
            app.WindowsFormApplicationLoop()
            tim.Dispose()
        End Sub

        ''' <summary>
        ''' Runs the program, has it build the machine's technical file (what the machine's window does once a new
        ''' machine is saved), opens the machine's document of that type as the archive does (the window manager's key
        ''' sKey), has typeIn type into its window and saves it, closes it and opens it again; returns what readBack
        ''' reads from the reopened window.
        ''' </summary>
        Protected Shared Function TypeSaveReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sTipo As String, ByVal sKey As String, ByVal sFormType As String,
                                                 ByVal typeIn As Action(Of Form), ByVal readBack As Func(Of Form, String())) As String()
            Dim sResult As String() = Nothing
            Dim gDoc As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs(sKey, gDoc))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = sFormType AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gDoc = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = sTipo).GUID
                            Open_()
                        Case 1, 4
                            If frmDoc Is Nothing Then Return False
                            If iStep = 4 Then
                                sResult = readBack(frmDoc)
                                Return True
                            End If
                            iStep = 2
                            typeIn(frmDoc)
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 2
                            iStep = 3
                            frmDoc.Close()
                        Case 3
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 4
                            Open_()
                    End Select
                    Return False
                End Function)
            Return sResult
        End Function

        ''' <summary>The first hazard of a VR2 window's tree (the first node below its ROOT, however it is shown), or Nothing.</summary>
        Protected Shared Function FirstHazard(ByVal tree As Control) As Object
            Return FindNode(tree, Function(tag) tag.ToString() <> "ROOT")
        End Function

        ''' <summary>
        ''' The first node below the root of a tree (a TreeViewAdv), breadth first among its first 200, whose tag fits;
        ''' each node passed is expanded, so that its children are there. Nothing when none fits.
        ''' </summary>
        Protected Shared Function FindNode(ByVal tree As Control, ByVal match As Func(Of Object, Boolean)) As Object
            Dim lisNodes As New List(Of Object) From {tree.GetType().GetProperty("Root").GetValue(tree)}
            For k As Integer = 0 To 200
                If k >= lisNodes.Count Then Exit For
                Dim n As Object = lisNodes(k)
                Dim tag As Object = n.GetType().GetProperty("Tag").GetValue(n)
                If k > 0 AndAlso tag IsNot Nothing AndAlso match(tag) Then Return n
                n.GetType().GetMethod("Expand", Type.EmptyTypes).Invoke(n, Nothing)
                lisNodes.AddRange(CType(n.GetType().GetProperty("Children").GetValue(n), IEnumerable).Cast(Of Object)())
            Next
            Return Nothing
        End Function
        ''' <summary>The control and every control inside it, at any depth.</summary>
        Protected Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
            Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
        End Function

        ''' <summary>The item of that name on the bars of the window (at any depth of its controls), first level.</summary>
        Protected Shared Function ToolStripItemNamed(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
            For Each c As Control In AllControls(ctl)
                If TypeOf c Is ToolStrip Then
                    Dim itm As ToolStripItem = CType(c, ToolStrip).Items.Cast(Of ToolStripItem)().FirstOrDefault(Function(i) i.Name = sName)
                    If itm IsNot Nothing Then Return itm
                End If
            Next
            Return Nothing
        End Function
    End Class

End Namespace
