Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machinery program's technical-file documents (015's risk-assessment windows).</summary>
    Public Class MacchineDocumentsTests

        ''' <summary>
        ''' The hazard-based risk assessment (VR2) offers its card bar the default signer and role of a card, which the
        ''' card helpers that it shares with the requirement-based one (frmDocVRVR1.8.vb) take from the VR2 document
        ''' the window holds before they fall back to the current user.
        ''' </summary>
        <Fact>
        Public Sub TheHazardRiskAssessmentSignsItsCardsWithItsOwnSignerAndRole()
            ' The program runs in an application domain of its own: its statics (BaseApp.Current) are not the other tests'.
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDocuments", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As DocumentsRun = CType(domain.CreateInstanceAndUnwrap(GetType(DocumentsRun).Assembly.FullName, GetType(DocumentsRun).FullName), DocumentsRun)
                Assert.Equal(New String() {"Mario Rossi", "Responsabile sicurezza"}, run.DefaultSignerAndRole(" Mario Rossi ", "Responsabile sicurezza"))
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub


        ''' <summary>
        ''' Behind the licence check (the program's start steps before and after it, on the SQL Server stand-in), a
        ''' machine on 2006/42/CE gets its technical file from its CE-marking process; its risk assessment (VR2) opens
        ''' from the window manager as the archive opens it, Aggiungi > Pericolo adds a hazard whose description is
        ''' typed and saved; the window closed and opened again shows the hazard with its description.
        ''' </summary>
        <Fact>
        Public Sub AHazardAddedToAMachinesRiskAssessmentIsThereWhenItIsOpenedAgain()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tVRHazard")
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim gMacchina As Guid = Guid.NewGuid()

            Dim domain As AppDomain = AppDomain.CreateDomain("CEMVRHazard", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
                    ' A company, its project and a machine on 2006/42/CE with the shipped risk assessment schema.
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
                    Dim run As DocumentsRun = CType(domain.CreateInstanceAndUnwrap(GetType(DocumentsRun).Assembly.FullName, GetType(DocumentsRun).FullName), DocumentsRun)
                    Dim hazards As String() = run.AddHazardAndReopen(cs, gMacchina, "Schiacciamento tra stampo e pressa")

                    Assert.Equal(2, hazards.Length)
                    Assert.Equal("1", hazards(0))
                    Assert.Contains("Schiacciamento tra stampo e pressa", hazards(1))
                Finally
                    If Not server.HasExited Then server.Kill()
                    ' The domain is left loaded, as in the main window's test.
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' A machine's declaration of conformity (DC3, as the archive opens it) with a place typed and saved; the window
        ''' closed and opened again shows the place.
        ''' </summary>
        <Fact>
        Public Sub ADeclarationOfConformityTypedAndSavedIsThereWhenItIsOpenedAgain()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tDCPlace")
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim gMacchina As Guid = Guid.NewGuid()

            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDCPlace", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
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
                    Dim run As DocumentsRun = CType(domain.CreateInstanceAndUnwrap(GetType(DocumentsRun).Assembly.FullName, GetType(DocumentsRun).FullName), DocumentsRun)
                    Assert.Equal("Bologna", run.TypeDeclarationPlaceAndReopen(cs, gMacchina, "Bologna"))
                Finally
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps that set up its windows (Start and proInit of CEMApp, which come
    ''' before the licence check) in its own application domain, and works one of its document windows there.
    ''' </summary>
    Public Class DocumentsRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Creates the VR2 window on a VR2 document with that signer and role and asks it, as its card bar does, for a
        ''' card's default signer and role.
        ''' </summary>
        Public Function DefaultSignerAndRole(ByVal sFirma As String, ByVal sMansione As String) As String()
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))

            Dim ds As New cemfuDataSet()
            Dim rowVR2 As cemfuDataSet.docFTVRRow = ds.docFTVR.NewdocFTVRRow()
            rowVR2.GUID = Guid.NewGuid()
            rowVR2.Firma = sFirma
            rowVR2.Mansione = sMansione
            ds.docFTVR.AdddocFTVRRow(rowVR2)

            Using frm As New frmDocVRVR2()
                GetType(frmDocVR).GetProperty("SelectedVR2").SetValue(frm, rowVR2)
                Dim execute As MethodInfo = GetType(frmDocVRVR2).GetMethod("OnExecuteSchedaCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                Dim eFirma As New ExecuteUICommandCancelEventArgs("FirmaSchedaDefault")
                Dim eMansione As New ExecuteUICommandCancelEventArgs("MansioneSchedaDefault")
                Assert.True(CBool(execute.Invoke(frm, New Object() {frm, eFirma})))
                Assert.True(CBool(execute.Invoke(frm, New Object() {frm, eMansione})))
                Return New String() {CStr(eFirma.Value), CStr(eMansione.Value)}
            End Using
        End Function


        ''' <summary>
        ''' Starts the program on the database of the connection string behind the licence check (as the main window
        ''' test does), has it build the machine's technical file, opens its VR2 as the archive does, adds a hazard
        ''' through the window's Aggiungi menu, types its description, saves, closes and opens it again; returns the
        ''' hazards' codes in the reopened window and, last, the first hazard's description shown there.
        ''' </summary>
        Public Function AddHazardAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sDescrizione As String) As String()
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            Dim tApp As Type = GetType(Global.Jallavik.Macchine.App.CEMApp)
            Dim Call_ = Function(sMethod As String) CBool(tApp.GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing))
            Dim lisResult As New List(Of String)

            app.Start(New String() {})
            app.ShowSplashScreen = False
            app.EventMan.UseFrameworkUsers = True
            Global.Jallavik.Framework.Users.clAutorizzazioneUtente.GruppoOperazioniMassimo = 2
            app.PublicName = "CEM4"
            Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.Macchine.Core.UI.HtmlRenderer.CEMHtmlRenderingHelper))
            Assert.True(Call_("proInit"))
            app.ConnectionMan.DatabaseType = CType(900, Global.Jallavik.Framework.Data.enDBMSTypes)
            app.ConnectionMan.MyConnection.ConnectionString = sConnection
            app.ConnectionMan.SaveToRegistry()
            Dim spConnection As New Configuration.SettingsPropertyValue(New Configuration.SettingsProperty("DatabaseConnectionString") With {.PropertyType = GetType(String), .SerializeAs = Configuration.SettingsSerializeAs.String}) With {.PropertyValue = sConnection}
            Dim colSettings As New Configuration.SettingsPropertyValueCollection()
            colSettings.Add(spConnection)
            Call New Global.Jallavik.Macchine.Datasets.clRegistrySettingsProvider().SetPropertyValues(New Configuration.SettingsContext(), colSettings)
            Assert.True(Call_("proConnect"))
            Assert.True(Call_("proInitGlobalConfig"))
            app.GenerateStats()
            Assert.True(app.RunUpdates())

            Dim gVR2 As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVR2))
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(150)
            Dim tim As New Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.App.mdiMain)
                            Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocVRVR2 AndAlso f.Visible)
                            ' A new database asks for the company's data at the login (11690): not now; and to move the
                            ' company to the directive in force (11691): yes.
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible Then Return
                            If Now > dtEnd Then iStep = 9
                            Select Case iStep
                                Case 0
                                    iStep = 1
                                    Dim fm As Global.Jallavik.Framework.UI.FormManager.FormManager = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current
                                    For Each sKey As String In fm.FormTypes.Where(Function(kv) kv.Value.Assembly.GetName().Name.StartsWith("JallavikADR")).Select(Function(kv) kv.Key).ToList()
                                        fm.FormTypes.Remove(sKey)
                                    Next
                                    fm.AddFormType(GetType(frmDocVRVR2).Assembly)
                                    ' What the machine's property window does once a new machine is saved: the risk assessment
                                    ' schemas, then the technical file from the machine's CE-marking process.
                                    Dim ds As New cemfuDataSet()
                                    Dim dfa As Global.Jallavik.Macchine.App.DataObjectFactoryAssistant = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient")
                                    Assert.True(dfa.SyncSchemi(ds))
                                    Assert.True(dfa.GenerateDefaultFT(ds, gMacchina))
                                    gVR2 = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR2").GUID
                                    Open_()
                                Case 1
                                    If frmDoc Is Nothing Then Return
                                    iStep = 2
                                    Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                                    buAdd.ShowDropDown()
                                    buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                                Case 2, 6
                                    ' The hazards' tree (the TreeViewAdv inside the window's tree control of the same name).
                                    Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                                    Dim nodeFirst As Object = FirstHazard(tree)
                                    If nodeFirst Is Nothing Then Return
                                    tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                                    If iStep = 6 Then
                                        Dim nodeParent As Object = nodeFirst.GetType().GetProperty("Parent").GetValue(nodeFirst)
                                        For Each n As Object In CType(nodeParent.GetType().GetProperty("Children").GetValue(nodeParent), IEnumerable)
                                            lisResult.Add(n.GetType().GetProperty("Tag").GetValue(n).ToString())
                                        Next
                                    End If
                                    iStep += 1
                                Case 3
                                    iStep = 4
                                    Dim txt As Control = AllControls(frmDoc).First(Function(c) c.GetType().Name = "ExtendedRichTextBox" AndAlso c.Visible)
                                    txt.Focus()
                                    txt.Text = sDescrizione
                                    ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                                Case 4
                                    iStep = 5
                                    frmDoc.Close()
                                Case 5
                                    If frmDoc IsNot Nothing Then Return
                                    iStep = 6
                                    Open_()
                                Case 7
                                    iStep = 9
                                    lisResult.Add(AllControls(frmDoc).First(Function(c) c.GetType().Name = "ExtendedRichTextBox" AndAlso c.Visible).Text)
                                Case 9
                                    tim.Stop()
                                    If frmDoc IsNot Nothing Then frmDoc.Close()
                                    frmMain.Close()
                            End Select
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Assert.True(app.Login())
            app.WindowsFormApplicationLoop()
            tim.Dispose()
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Starts the program behind the licence check as AddHazardAndReopen does, has it build the machine's technical
        ''' file, opens its DC3 as the archive does, types the place, saves, closes and opens it again; returns the place
        ''' shown in the reopened window.
        ''' </summary>
        Public Function TypeDeclarationPlaceAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sLuogo As String) As String
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            Dim tApp As Type = GetType(Global.Jallavik.Macchine.App.CEMApp)
            Dim Call_ = Function(sMethod As String) CBool(tApp.GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing))
            Dim sResult As String = Nothing

            app.Start(New String() {})
            app.ShowSplashScreen = False
            app.EventMan.UseFrameworkUsers = True
            Global.Jallavik.Framework.Users.clAutorizzazioneUtente.GruppoOperazioniMassimo = 2
            app.PublicName = "CEM4"
            Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.Macchine.Core.UI.HtmlRenderer.CEMHtmlRenderingHelper))
            Assert.True(Call_("proInit"))
            app.ConnectionMan.DatabaseType = CType(900, Global.Jallavik.Framework.Data.enDBMSTypes)
            app.ConnectionMan.MyConnection.ConnectionString = sConnection
            app.ConnectionMan.SaveToRegistry()
            Dim spConnection As New Configuration.SettingsPropertyValue(New Configuration.SettingsProperty("DatabaseConnectionString") With {.PropertyType = GetType(String), .SerializeAs = Configuration.SettingsSerializeAs.String}) With {.PropertyValue = sConnection}
            Dim colSettings As New Configuration.SettingsPropertyValueCollection()
            colSettings.Add(spConnection)
            Call New Global.Jallavik.Macchine.Datasets.clRegistrySettingsProvider().SetPropertyValues(New Configuration.SettingsContext(), colSettings)
            Assert.True(Call_("proConnect"))
            Assert.True(Call_("proInitGlobalConfig"))
            app.GenerateStats()
            Assert.True(app.RunUpdates())

            Dim gDC As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDC.DC3", gDC))
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(150)
            Dim tim As New Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.App.mdiMain)
                            Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmDocDC" AndAlso f.Visible)
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible Then Return
                            If Now > dtEnd Then iStep = 9
                                                        Select Case iStep
                                Case 0
                                    iStep = 1
                                    Dim fm As Global.Jallavik.Framework.UI.FormManager.FormManager = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current
                                    For Each sKey As String In fm.FormTypes.Where(Function(kv) kv.Value.Assembly.GetName().Name.StartsWith("JallavikADR")).Select(Function(kv) kv.Key).ToList()
                                        fm.FormTypes.Remove(sKey)
                                    Next
                                    fm.AddFormType(GetType(frmDocVRVR2).Assembly)
                                    Dim ds As New cemfuDataSet()
                                    Dim dfa As Global.Jallavik.Macchine.App.DataObjectFactoryAssistant = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient")
                                    Assert.True(dfa.SyncSchemi(ds))
                                    Assert.True(dfa.GenerateDefaultFT(ds, gMacchina))
                                    gDC = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "DC3").GUID
                                    Open_()
                                Case 1, 4
                                    If frmDoc Is Nothing Then Return
                                    Dim txt As Control = frmDoc.Controls.Find("txtLuogo", True).First()
                                    If iStep = 4 Then
                                        sResult = txt.Text
                                        iStep = 9
                                        Return
                                    End If
                                    iStep = 2
                                    txt.Focus()
                                    txt.Text = sLuogo
                                    ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                                Case 2
                                    iStep = 3
                                    frmDoc.Close()
                                Case 3
                                    If frmDoc IsNot Nothing Then Return
                                    iStep = 4
                                    Open_()
                                Case 9
                                    tim.Stop()
                                    If frmDoc IsNot Nothing Then frmDoc.Close()
                                    frmMain.Close()
                            End Select
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Assert.True(app.Login())
            app.WindowsFormApplicationLoop()
            tim.Dispose()
            Return sResult
        End Function

        ''' <summary>The first hazard of a VR2 window's tree (the first node below its ROOT, however it is shown), or Nothing.</summary>
        Private Shared Function FirstHazard(ByVal tree As Control) As Object
            Dim lisNodes As New List(Of Object) From {tree.GetType().GetProperty("Root").GetValue(tree)}
            For k As Integer = 0 To 20
                If k >= lisNodes.Count Then Exit For
                Dim n As Object = lisNodes(k)
                Dim tag As Object = n.GetType().GetProperty("Tag").GetValue(n)
                If k > 0 AndAlso tag IsNot Nothing AndAlso tag.ToString() <> "ROOT" Then Return n
                n.GetType().GetMethod("Expand", Type.EmptyTypes).Invoke(n, Nothing)
                lisNodes.AddRange(CType(n.GetType().GetProperty("Children").GetValue(n), IEnumerable).Cast(Of Object)())
            Next
            Return Nothing
        End Function

        Private Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
            Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
        End Function

        ''' <summary>The item of that name on the bars of the window (at any depth of its controls), first level.</summary>
        Private Shared Function ToolStripItemNamed(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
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
