Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's AS document (015's frmDocAS, a requirement-by-requirement analysis of a norm, kept in
    ''' docFTAS) and the conditions dialog (005's frmToolConds) reached from its tool window.
    ''' </summary>
    Public Class MachineASTests

        ''' <summary>
        ''' Behind the licence check (the program's start steps before and after it, on the SQL Server stand-in), a machine's
        ''' AS document on a norm with one requirement, as a database holds it, opens from the window manager by its key and
        ''' shows the requirement's assessment (its operating condition); the requirement set Applicabile, its type A norms
        ''' typed, Salva; the window closed and opened again shows the norms, and its tool window opens beside it.
        ''' </summary>
        <Fact>
        Public Sub AnASDocumentTypedAndSavedIsThereWhenItIsOpenedAgain()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tASNorme")
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim gAS As Guid = Guid.NewGuid()

            Dim domain As AppDomain = AppDomain.CreateDomain("CEMASNorme", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
                    ' A company, its project, a machine on 2006/42/CE, a norm with one requirement and the machine's AS
                    ' document on that norm (its technical file row and its docFTAS row), the requirement's card with one
                    ' assessment and its operating condition.
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Dim gAzienda As Guid = Guid.NewGuid(), gProgetto As Guid = Guid.NewGuid(), gMacchina As Guid = Guid.NewGuid(), gNorma As Guid = Guid.NewGuid(), gRequisito As Guid = Guid.NewGuid(), gScheda As Guid = Guid.NewGuid()
                        For Each sql As String In {"INSERT INTO Azienda (GUID, RagioneSociale, Stato) VALUES (@a, 'Officine Rossi', 'CRE')",
                                                   "INSERT INTO Progetto (GUID, GUIDP_Azienda, CI, Stato) VALUES (@p, @a, 'PRJ-01', 'CRE')",
                                                   "INSERT INTO Macchina (GUID, GUIDP_Progetto, CI, Stato, GUIDDirettiva, GUID_SchemaVR) VALUES (@m, @p, 'MAC-01', 'CRE', @d, @s)",
                                                   "INSERT INTO Norma (GUID, Tipo, CI, DS, SYS) VALUES (@n, 'TEB', 'EN_ISO_13849', 'Sistemi di comando', 0)",
                                                   "INSERT INTO Requisito (GUID, GUIDP_Norma, CI, Titolo, DS, Tipo, NodoSX, NodoDX, Scheda) VALUES (@r, @n, 'R1', 'Requisito uno', 'Primo requisito', 'REQ', 1, 2, 1)",
                                                   "INSERT INTO FascicoloTecnico (GUID, GUIDP_Macchina, CI, Localizzazione, NodoSX, NodoDX, Revisione, Stato, Tipo) VALUES (@f, @m, 'AS2-001/000001', 'IT', 1, 2, '00', 'CRE', 'AS2')",
                                                   "INSERT INTO docFTAS (GUID, GUID_Norma) VALUES (@f, @n)",
                                                   "INSERT INTO docFTASScheda (GUID, GUIDP_DOC, GUID_Requisito, Applicabile) VALUES (@c, @f, @r, 1)",
                                                   "INSERT INTO docFTASSchedaVR (GUID, GUIDP_SchedaAS, CI, Condizioni) VALUES (@v, @c, 'VRQ-001', 'Pressatura')"}
                            Using cmd As New SqlClient.SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@a", gAzienda)
                                cmd.Parameters.AddWithValue("@p", gProgetto)
                                cmd.Parameters.AddWithValue("@m", gMacchina)
                                cmd.Parameters.AddWithValue("@d", New Guid("e4dec147-5484-4515-8c5a-f87bd4d7ea0d"))
                                cmd.Parameters.AddWithValue("@s", New Guid("e0bfb465-461a-43ef-ba58-8bd838cdc10e"))
                                cmd.Parameters.AddWithValue("@n", gNorma)
                                cmd.Parameters.AddWithValue("@r", gRequisito)
                                cmd.Parameters.AddWithValue("@c", gScheda)
                                cmd.Parameters.AddWithValue("@v", Guid.NewGuid())
                                cmd.Parameters.AddWithValue("@f", gAS)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    Dim run As MachineASRun = CType(domain.CreateInstanceAndUnwrap(GetType(MachineASRun).Assembly.FullName, GetType(MachineASRun).FullName), MachineASRun)
                    Dim result As String() = run.TypeNormsAndReopen(cs, gAS, "EN ISO 12100")

                    Assert.Equal(New String() {"Pressatura", "Applicabile", "EN ISO 12100", "tool"}, result)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT NormeA FROM docFTASScheda WHERE GUIDP_DOC = @f", cn)
                            cmd.Parameters.AddWithValue("@f", gAS)
                            Assert.Equal("EN ISO 12100", CStr(cmd.ExecuteScalar()))
                        End Using
                    End Using
                Finally
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' The conditions dialog (Modifica condizioni... of the AS tool window): Aggiungi adds an entry, what is typed
        ''' becomes that entry, and the list the dialog hands back holds it.
        ''' </summary>
        <Fact>
        Public Sub AConditionTypedInTheConditionsDialogIsKept()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMConds", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As MachineASRun = CType(domain.CreateInstanceAndUnwrap(GetType(MachineASRun).Assembly.FullName, GetType(MachineASRun).FullName), MachineASRun)
                Assert.Equal("Normale; Pressatura", run.AddCondition("Normale", "Pressatura"))
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps (those before the licence check and those after it) in an application
    ''' domain of its own and works its AS document window there.
    ''' </summary>
    Public Class MachineASRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Starts the program on the database of the connection string behind the licence check (as the main window test
        ''' does), opens the AS document as the window manager opens it by key, sets the first requirement Applicabile, types
        ''' its type A norms, saves, closes and opens it again; returns "Pressatura" when the assessment grid first shows that
        ''' condition, the requirement's applicability and norms shown in the reopened window, then "tool" once its tool
        ''' window (Proprietà) is open and of a usable size.
        ''' </summary>
        Public Function TypeNormsAndReopen(ByVal sConnection As String, ByVal gAS As Guid, ByVal sNorme As String) As String()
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

            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTAS", gAS))
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(150)
            Dim tim As New Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.App.mdiMain)
                            Dim frmDoc As frmDocAS = Application.OpenForms.OfType(Of frmDocAS)().FirstOrDefault(Function(f) f.Visible)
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
                                    fm.AddFormType(GetType(frmDocAS).Assembly)
                                    Open_()
                                Case 1
                                    ' The first requirement is selected as the window opens: its status button, Applicabile.
                                    If frmDoc Is Nothing Then Return
                                    iStep = 2
                                    Dim grd As DataGridView = AllControls(frmDoc).OfType(Of DataGridView)().First(Function(g) g.Rows.Count > 1)
                                    If CStr(grd.Rows(1).Cells(0).Value).Contains("Pressatura") Then lisResult.Add("Pressatura")
                                    CType(ItemNamed(frmDoc, "buApp"), ToolStripDropDownItem).DropDownItems("mnuApp001").PerformClick()
                                Case 2
                                    iStep = 3
                                    Dim txt As Control = frmDoc.Controls.Find("txtNormeA", True).First()
                                    txt.Focus()
                                    txt.Text = sNorme
                                    ItemNamed(frmMain, "tbrSave").PerformClick()
                                Case 3
                                    iStep = 4
                                    frmDoc.Close()
                                Case 4
                                    If frmDoc IsNot Nothing Then Return
                                    iStep = 5
                                    Open_()
                                Case 5
                                    If frmDoc Is Nothing Then Return
                                    iStep = 6
                                    lisResult.Add(ItemNamed(frmDoc, "buApp").Text)
                                    lisResult.Add(frmDoc.Controls.Find("txtNormeA", True).First().Text)
                                    frmDoc.ShowProperties(0)
                                Case 6
                                    iStep = 9
                                    Dim frmTool As Form = Application.OpenForms.OfType(Of frmToolVREditing)().FirstOrDefault(Function(f) f.Visible AndAlso f.Height > 100)
                                    If frmTool IsNot Nothing Then lisResult.Add("tool")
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
        ''' Opens the conditions dialog on a list holding one condition (the program's start steps that set up its
        ''' windows come first), presses Aggiungi, types the new condition and presses OK; returns the dialog's list as
        ''' it hands it back.
        ''' </summary>
        Public Function AddCondition(ByVal sFirst As String, ByVal sNew As String) As String
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))
            Using frm As New Global.Jallavik.Macchine.Core.frmToolConds()
                frm.Source = New List(Of String) From {sFirst}
                frm.Show()
                Application.DoEvents()
                CType(frm.Controls.Find("buAdd", True).First(), Button).PerformClick()
                Dim txt As Control = frm.Controls.Find("txtCurrent", True).First()
                txt.Focus()
                txt.Text = sNew
                CType(frm.Controls.Find("buOK", True).First(), Button).PerformClick()
                Application.DoEvents()
                Return frm.SourceString
            End Using
        End Function

        ''' <summary>The item of that name on the bars of the window (at any depth of its controls), first level.</summary>
        Private Shared Function ItemNamed(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
            For Each ts As ToolStrip In AllControls(ctl).OfType(Of ToolStrip)()
                Dim itm As ToolStripItem = ts.Items.Cast(Of ToolStripItem)().FirstOrDefault(Function(i) i.Name = sName)
                If itm IsNot Nothing Then Return itm
            Next
            Return Nothing
        End Function

        Private Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
            Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
        End Function
    End Class

End Namespace
