Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machine limits (LM2, 015's frmDocLM) and the user manual section of a machine's technical file.</summary>
    Public Class MachineLimitsTests

        ''' <summary>
        ''' Behind the licence check (the program's start steps before and after it, on the SQL Server stand-in), a
        ''' machine on 2006/42/CE gets its technical file; its machine limits open as the archive opens them, a text is
        ''' typed into each of the four limits and saved; the window closed and opened again shows them, and the
        ''' document's row holds them.
        ''' </summary>
        <Fact>
        Public Sub TheMachineLimitsTypedAndSavedAreThereWhenTheyAreOpenedAgain()
            Dim limits As String() = {"Uso solo in officina", "Area di tre metri per due", "Vita di dieci anni", "Nessun altro limite"}
            WithMachine("tLMLimits",
                Sub(run As LimitsRun, cs As String, gMacchina As Guid)
                    Assert.Equal(limits, run.TypeLimitsAndReopen(cs, gMacchina, limits))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT LimitiUso, LimitiSpazio, LimitiTempo, AltriLimiti FROM docFTLM WHERE GUID IN (SELECT GUID FROM FascicoloTecnico WHERE GUIDP_Macchina = @m)", cn)
                            cmd.Parameters.AddWithValue("@m", gMacchina)
                            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                Assert.True(rd.Read())
                                For i As Integer = 0 To 3
                                    Assert.Contains(limits(i), CStr(rd(i)))
                                Next
                            End Using
                        End Using
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Behind the licence check, a machine's user manual (Manuale d'uso) opens from the archive in the technical file
        ''' window with its section selected; a note added through Nuova risorsa and typed is saved, and is there when the
        ''' window is opened again, while the risk assessments stay in their chapter (the window rebuilds its tree from the
        ''' rows, which must come in NodoSX order, and writes that tree back on saving).
        ''' </summary>
        <Fact>
        Public Sub AUserManualNoteTypedAndSavedIsThereAndTheTechnicalFileKeepsItsChapters()
            WithMachine("tMANote",
                Sub(run As LimitsRun, cs As String, gMacchina As Guid)
                    Assert.Equal(New String() {"Manuale d'uso", "Leggere il manuale prima dell'uso"}, run.WriteManualNoteAndReopen(cs, gMacchina, "Leggere il manuale prima dell'uso"))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM FascicoloTecnico d, FascicoloTecnico c WHERE d.GUIDP_Macchina = @m AND c.GUIDP_Macchina = @m AND d.Tipo IN ('VR1', 'VR2') AND c.Tipo = 'S30' AND d.NodoSX > c.NodoSX AND d.NodoDX < c.NodoDX", cn)
                            cmd.Parameters.AddWithValue("@m", gMacchina)
                            Assert.Equal(2, CInt(cmd.ExecuteScalar()))
                        End Using
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Starts the SQL Server stand-in on a new database, adds a company, its project and a machine on 2006/42/CE with
        ''' the shipped risk assessment schema, and hands the program's runner (in an application domain of its own) on.
        ''' </summary>
        Private Shared Sub WithMachine(ByVal sFolder As String, ByVal work As Action(Of LimitsRun, String, Guid))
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
                    work(CType(domain.CreateInstanceAndUnwrap(GetType(LimitsRun).Assembly.FullName, GetType(LimitsRun).FullName), LimitsRun), cs, gMacchina)
                Finally
                    If Not server.HasExited Then server.Kill()
                    ' The domain is left loaded, as in the main window's test.
                End Try
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Runs the machinery program behind the licence check in its own application domain (as DocumentsRun does) and
    ''' works a document window of a machine's technical file there.
    ''' </summary>
    Public Class LimitsRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Opens the machine's LM2 as the archive does, types the four limits, saves, closes and opens it again; returns
        ''' the four limits shown in the reopened window.
        ''' </summary>
        Public Function TypeLimitsAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sLimiti As String()) As String()
            Dim sResult As String() = Nothing
            Dim gLM As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTLM", gLM))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocLM AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            gLM = TechnicalFile(gMacchina).First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "LM2").GUID
                            Open_()
                        Case 1, 4
                            If frmDoc Is Nothing Then Return False
                            ' The four limits' text boxes (the rich text boxes inside the window's four rtfEditors).
                            Dim lisBoxes As List(Of Control) = AllControls(frmDoc).Where(Function(c) c.GetType().Name = "ExtendedRichTextBox").ToList()
                            If iStep = 4 Then
                                sResult = lisBoxes.Select(Function(c) c.Text.Trim()).ToArray()
                                Return True
                            End If
                            iStep = 2
                            For i As Integer = 0 To lisBoxes.Count - 1
                                lisBoxes(i).Focus()
                                lisBoxes(i).Text = sLimiti(i)
                            Next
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

        ''' <summary>
        ''' Opens the machine's technical file window on its Manuale d'uso section as the archive does (the section's
        ''' node handed on as SelectNode), adds a note through the resource bar's Nuova risorsa > Nota, types it, saves,
        ''' closes and opens it again; returns the title of the section selected at the first opening and the note shown
        ''' in the reopened window.
        ''' </summary>
        Public Function WriteManualNoteAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sNota As String) As String()
            Dim lisResult As New List(Of String)
            Dim gMA As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("FascicoloTecnico", gMacchina,
                                                                New Dictionary(Of String, Object) From {{Global.Jallavik.Framework.UI.FormManager.Enums.enDefaultParameters.SelectNode.ToString(), gMA}}))
            Dim Note_ = Function(frm As Form) AllControls(frm).FirstOrDefault(Function(c) c.GetType().Name = "ExtendedRichTextBox" AndAlso c.Visible)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(frmMain As Form) As Boolean
                    Dim frmDoc As frmDocFT2 = Application.OpenForms.OfType(Of frmDocFT2)().FirstOrDefault(Function(f) f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            gMA = TechnicalFile(gMacchina).First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "MA2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            lisResult.Add(If(frmDoc.SelectedDocument Is Nothing, Nothing, frmDoc.SelectedDocument.Titolo))
                            Dim buNew As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buResourceNew"), ToolStripDropDownItem)
                            buNew.DropDownItems("mnuResourceNote").PerformClick()
                        Case 2
                            If Note_(frmDoc) Is Nothing Then Return False
                            iStep = 3
                            Note_(frmDoc).Focus()
                            Note_(frmDoc).Text = sNota
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 3
                            iStep = 4
                            frmDoc.Close()
                        Case 4
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 5
                            Open_()
                        Case 5
                            If frmDoc Is Nothing OrElse Note_(frmDoc) Is Nothing Then Return False
                            lisResult.Add(Note_(frmDoc).Text.Trim())
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Starts the program on the database of the connection string with the steps before and after the licence
        ''' check (as the other document tests do) and, once the main window is up, calls the step every second until it
        ''' answers True (or 150 s have passed); then closes the program.
        ''' </summary>
        Private Sub RunProgram(ByVal sConnection As String, ByVal stepper As Func(Of Form, Boolean))
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            Dim tApp As Type = GetType(Global.Jallavik.Macchine.App.CEMApp)
            Dim Call_ = Function(sMethod As String) CBool(tApp.GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing))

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

            Dim boFormTypes As Boolean = False, dtEnd As Date = Now.AddSeconds(150)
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
                            If frmMain Is Nothing OrElse Not frmMain.Visible OrElse Not tim.Enabled Then Return
                            If Not boFormTypes Then
                                boFormTypes = True
                                Dim fm As Global.Jallavik.Framework.UI.FormManager.FormManager = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current
                                For Each sKey As String In fm.FormTypes.Where(Function(kv) kv.Value.Assembly.GetName().Name.StartsWith("JallavikADR")).Select(Function(kv) kv.Key).ToList()
                                    fm.FormTypes.Remove(sKey)
                                Next
                                fm.AddFormType(GetType(frmDocLM).Assembly)
                            End If
                            If Now > dtEnd OrElse stepper(frmMain) Then
                                tim.Stop()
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
        ''' What the machine's property window does once a new machine is saved: the risk assessment schemas, then the
        ''' technical file from the machine's CE-marking process; returns the technical file's rows.
        ''' </summary>
        Private Shared Function TechnicalFile(ByVal gMacchina As Guid) As cemfuDataSet.FascicoloTecnicoDataTable
            Dim ds As New cemfuDataSet()
            Dim dfa As Global.Jallavik.Macchine.App.DataObjectFactoryAssistant = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient")
            Assert.True(dfa.SyncSchemi(ds))
            Assert.True(dfa.GenerateDefaultFT(ds, gMacchina))
            Return ds.FascicoloTecnico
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
