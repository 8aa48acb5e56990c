Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machinery program's declaration of incorporation (015's frmDocDF) of a partly completed machine.</summary>
    Public Class MachineDFTests

        ''' <summary>
        ''' Behind the licence check, a machine on 2006/42/CE whose CE-marking process has "Quasi macchina" ticked gets a
        ''' declaration of incorporation (DF2); opened as the archive opens it, an essential requirement is chosen in its
        ''' requirements window (Norme > Scegli...); saved, closed and opened again, the requirement is shown, and it is in
        ''' the database row.
        ''' </summary>
        <Fact>
        Public Sub ADeclarationOfIncorporationsChosenRequirementIsThereWhenItIsOpenedAgain()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tDFReq")
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim gMacchina As Guid = Guid.NewGuid()

            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDFReq", Nothing, AppDomain.CurrentDomain.SetupInformation)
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
                    Dim run As MachineDFRun = CType(domain.CreateInstanceAndUnwrap(GetType(MachineDFRun).Assembly.FullName, GetType(MachineDFRun).FullName), MachineDFRun)
                    Dim shown As String() = run.ChooseRequirementAndReopen(cs, gMacchina, "1.3")

                    Assert.Equal("1.3", shown(0))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT NormeTDS FROM docFTDF WHERE GUID = @g", cn)
                            cmd.Parameters.AddWithValue("@g", New Guid(shown(1)))
                            Assert.Equal("1.3", cmd.ExecuteScalar())
                        End Using
                    End Using
                Finally
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' The EU declaration of conformity of Regulation (EU) 2023/1230 (DC4), as its window previews it right after the
        ''' technical file makes it (no machine header row read yet), shows its form instead of the preview's exception.
        ''' </summary>
        <Fact>
        Public Sub AnEUDeclarationOfConformityIsPreviewedBeforeItsMachineHeaderIsRead()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDC4Preview", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As MachineDFRun = CType(domain.CreateInstanceAndUnwrap(GetType(MachineDFRun).Assembly.FullName, GetType(MachineDFRun).FullName), MachineDFRun)
                Dim sRtf As String = run.PreviewDC4("Torino")
                Assert.DoesNotContain("eccezione", sRtf)
                Assert.Contains("2023/1230", sRtf)
                Assert.Contains("Torino", sRtf)
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub
    End Class

    ''' <summary>Works the declaration of incorporation's window in the program, started in an application domain of its own.</summary>
    Public Class MachineDFRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Starts the program behind the licence check as DocumentsRun does, builds the machine's technical file from its
        ''' process with "Quasi macchina" (DF2) ticked, opens the DF2 document, chooses the requirement in frmToolRequisiti,
        ''' saves, closes and opens it again; returns the requirements shown, and the document's GUID.
        ''' </summary>
        Public Function ChooseRequirementAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sRequisito As String) As String()
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            Dim tApp As Type = GetType(Global.Jallavik.Macchine.App.CEMApp)
            Dim Call_ = Function(sMethod As String) CBool(tApp.GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing))
            Dim sResult As String() = {Nothing, Nothing}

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

            Dim gDF As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDF.DF2", gDF))
            Dim AllControls As Func(Of Control, IEnumerable(Of Control)) = Nothing
            AllControls = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(150)
            Dim tim As New Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.App.mdiMain)
                            Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocDF AndAlso f.Visible)
                            Dim frmReq As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Core.frmToolRequisiti AndAlso f.Visible)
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
                                    fm.AddFormType(GetType(frmDocDF).Assembly)
                                    ' The machine's process as its property window holds it, "Quasi macchina" ticked (the tree writes
                                    ' the step's Check), then the technical file built from it.
                                    Dim ds As New cemfuDataSet()
                                    Dim dfa As Global.Jallavik.Macchine.App.DataObjectFactoryAssistant = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient")
                                    Assert.True(dfa.SyncSchemi(ds))
                                    Dim dsProcesso As DataSet = dfa.SyncMacchinaProcessoMarcatura(ds, gMacchina)
                                    dsProcesso.Tables("TipoSchemaProcesso").Select("Tipo = 'DF2'").Single()("Check") = 1
                                    Assert.True(dfa.GenerateDefaultFT(ds, gMacchina, dsProcesso))
                                    gDF = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "DF2").GUID
                                    Open_()
                                Case 1
                                    If frmDoc Is Nothing Then Return
                                    iStep = 2
                                    ' The Norme page, then its Scegli... (requirements).
                                    Dim bu As Button = CType(frmDoc.Controls.Find("buNormeT", True).First(), Button)
                                    Dim page As Control = bu
                                    While Not TypeOf page Is TabPage
                                        page = page.Parent
                                    End While
                                    CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
                                    bu.PerformClick()
                                Case 2
                                    If frmReq Is Nothing Then Return
                                    iStep = 3
                                    Dim lv As ListView = CType(frmReq.Controls.Find("grdRequisiti", True).First(), ListView)
                                    lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = sRequisito).Checked = True
                                    CType(frmReq.Controls.Find("buOk", True).First(), Button).PerformClick()
                                Case 3
                                    If frmReq IsNot Nothing Then Return
                                    iStep = 4
                                    AllControls(frmMain).OfType(Of ToolStrip)().SelectMany(Function(ts) ts.Items.Cast(Of ToolStripItem)()).First(Function(i) i.Name = "tbrSave").PerformClick()
                                Case 4
                                    iStep = 5
                                    frmDoc.Close()
                                Case 5
                                    If frmDoc IsNot Nothing Then Return
                                    iStep = 6
                                    Open_()
                                Case 6
                                    If frmDoc Is Nothing Then Return
                                    sResult = {frmDoc.Controls.Find("txtNormeTDS", True).First().Text, gDF.ToString()}
                                    iStep = 9
                                Case 9
                                    tim.Stop()
                                    ' Out of time: the loop ends without the windows' questions on closing.
                                    If Now > dtEnd Then Application.ExitThread() : Return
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

        ''' <summary>
        ''' Starts the program's windows (Start and proInit, before the licence check) and previews a new DC4 of
        ''' Regulation (EU) 2023/1230 with that place, as frmDocDCDC4 does; returns the RTF.
        ''' </summary>
        Public Function PreviewDC4(ByVal sLuogo As String) As String
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))

            Dim ds As New cemfuDataSet()
            Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            rowFT.GUID = Guid.NewGuid()
            rowFT.CI = "DC4-001/000003"
            rowFT.Tipo = "DC4"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)
            Dim rowDC As cemfuDataSet.docFTDCRow = ds.docFTDC.NewdocFTDCRow()
            rowDC.GUID = rowFT.GUID
            rowDC.GUID_Norma = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230")
            rowDC.Luogo = sLuogo
            rowDC.dtDoc = Now
            ds.docFTDC.AdddocFTDCRow(rowDC)
            Return New Global.Jallavik.Macchine.Core.Export.RTF.clDCPreviewRTF(Of cemfuDataSet.docFTDCRow)() With {.Localizzazione = "IT"}.ToFormattedString(rowDC)
        End Function
    End Class

End Namespace
