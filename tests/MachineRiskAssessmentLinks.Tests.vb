Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>What a machine's risk assessment (VR2) takes from the signs of the sign collections.</summary>
    Public Class MachineRiskAssessmentLinksTests

        ''' <summary>
        ''' Behind the licence check, a machine's AR2 (the shipped schema's card model copied into it) with a hazard
        ''' examined as applicable gets its risk analysis; the sign C1 "Vietato" of the collection "Segnali", chosen in
        ''' the analysis' Cartelli field through its tool window, is saved and is there when the window is opened again
        ''' (the hazard in its tree, the field linked to the sign's copy whose master is the sign).
        ''' </summary>
        <Fact>
        Public Sub ASignChosenInARiskAnalysisIsThereWhenTheAssessmentIsOpenedAgain()
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim folder As String = NewTempFolder("tVRSign")
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim gMacchina As Guid = Guid.NewGuid(), gCartello As Guid = Guid.NewGuid()

            Dim domain As AppDomain = AppDomain.CreateDomain("CEMVRSign", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Using server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
                Try
                    Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
                    ' A company, its project and a machine on 2006/42/CE with the shipped schema.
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
                    Dim run As RiskAssessmentLinksRun = CType(domain.CreateInstanceAndUnwrap(GetType(RiskAssessmentLinksRun).Assembly.FullName, GetType(RiskAssessmentLinksRun).FullName), RiskAssessmentLinksRun)

                    Assert.Equal(New String() {"1", "Cartelli", "Vietato", gCartello.ToString()}, run.ChooseSignAndReopen(cs, gMacchina, gCartello, "Vietato"))
                Finally
                    If Not server.HasExited Then server.Kill()
                    ' The domain is left loaded, as in the main window's test.
                End Try
            End Using
        End Sub
        ''' <summary>
        ''' Behind the licence check, a user norm EN_ISO_13849 with its requirement R2 (as the norm window saves them) is
        ''' chosen in a new custom-norm risk assessment (archive, "Valutazioni dei rischi personalizzate" > Aggiungi
        ''' valutazione: the properties window lists for the norm the shipped generic schema of its language); in the
        ''' assessment a hazard examined as Applicabile gets its risk analysis, whose Requisiti field lists the norm's
        ''' requirements in its tool window: R2 ticked, saved, closed, opened again: R2 is there.
        ''' </summary>
        <Fact>
        Public Sub ANormsRequirementChosenInACustomNormRiskAssessmentIsThereWhenItIsOpenedAgain()
            RunBehindTheCheck(Of NormAssessmentRun, Boolean)("tVXNorm", True,
                Function(run, cs, gMacchina)
                    Dim gNorma As Guid = Guid.NewGuid()
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        For Each sql As String In {"INSERT INTO Norma (GUID, Tipo, CI, DS, SYS, Localizzazione) VALUES (@n, 'A', 'EN_ISO_13849', 'Sicurezza dei sistemi di comando', 0, 'IT')",
                                                   "INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) VALUES (@n, 'Norma', 0, 0, 0)",
                                                   "INSERT INTO Requisito (GUID, GUIDP_Norma, CI, Titolo, Tipo, NodoSX, NodoDX, Scheda) VALUES (@r, @n, 'R2', 'Requisito_due', 'REQ', 1, 2, 1)"}
                            Using cmd As New SqlClient.SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@n", gNorma)
                                cmd.Parameters.AddWithValue("@r", Guid.NewGuid())
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    Assert.Equal(New String() {"Valutazione dei rischi per requisiti", "Requisiti", "R2", "Requisito_due"}, run.ChooseRequirementAndReopen(cs, gMacchina, gNorma))
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works a custom-norm risk assessment (VX2) of a machine behind the licence check.</summary>
    Public Class NormAssessmentRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Builds the machine's technical file, opens the new-assessment window as the archive's "Aggiungi valutazione"
        ''' of its custom-norm chapter does, chooses the norm and the schema listed for it, OK; opens the assessment as
        ''' the archive does, adds a hazard, examines it as Applicabile, ticks the norm's requirement in the Requisiti
        ''' field's tool window, saves, closes and opens it again. Returns the schema listed, then the title of the field
        ''' linked to a requirement and that requirement's code and title.
        ''' </summary>
        Public Function ChooseRequirementAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal gNorma As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim gVX2 As Guid = Guid.Empty, gCR2 As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVX2, New Dictionary(Of String, Object) From {{"VR1.GUID", gCR2}}))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(dsSchemi As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmPro As Form = Application.OpenForms.OfType(Of frmProFascicoloTecnico)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmTool As Form = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) {f}.Concat(AllControls(f).OfType(Of Form)())).OfType(Of frmToolARCampoEditing)().FirstOrDefault()
                    Dim ds As cemfuDataSet = If(frmDoc Is Nothing, Nothing, CType(frmDoc.ConsumerDataSource, cemfuDataSet))
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(dsSchemi, gMacchina))
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs("FascicoloTecnico",
                                New Dictionary(Of String, Object) From {{"GUIDP", gMacchina}, {"Tipo", "VX2"}, {"TipoParent", "FT2;S50;SC"}}))
                        Case 1
                            If frmPro Is Nothing Then Return False
                            iStep = 2
                            ' The norm chosen, then the schema listed for it; leaving each box hands its choice on.
                            Dim comNorma As ComboBox = CType(frmPro.Controls.Find("comDocNorma", True).First(), ComboBox)
                            comNorma.Focus()
                            comNorma.SelectedValue = gNorma
                            Dim comSchema As ComboBox = CType(frmPro.Controls.Find("comGUID_SchemaVR", True).First(), ComboBox)
                            comSchema.Focus()
                            If comSchema.Items.Count = 0 Then Return True
                            comSchema.SelectedIndex = 0
                            lisResult.Add(comSchema.Text)
                            frmPro.ValidateChildren()
                            CType(frmPro.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 2
                            If frmPro IsNot Nothing Then Return False
                            iStep = 3
                            Using cn As New SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                Using cmd As New SqlClient.SqlCommand("SELECT GUID FROM FascicoloTecnico WHERE GUIDP_Macchina = @m AND Tipo = 'VX2'", cn)
                                    cmd.Parameters.AddWithValue("@m", gMacchina)
                                    gVX2 = CType(cmd.ExecuteScalar(), Guid)
                                End Using
                            End Using
                            gCR2 = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetCR2FromVR2(gVX2)
                            Open_()
                        Case 3
                            If frmDoc Is Nothing Then Return False
                            iStep = 4
                            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                            buAdd.ShowDropDown()
                            buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                        Case 4
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeFirst As Object = tree.GetType().GetProperty("Root").GetValue(tree)
                            nodeFirst.GetType().GetMethod("Expand", Type.EmptyTypes).Invoke(nodeFirst, Nothing)
                            nodeFirst = CType(nodeFirst.GetType().GetProperty("Children").GetValue(nodeFirst), IEnumerable).Cast(Of Object)().FirstOrDefault()
                            If nodeFirst Is Nothing Then Return False
                            iStep = 5
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                            ' The hazard's status button: Applicabile (the window's own command for mnuApp001).
                            Assert.True(CBool(GetType(frmDocVRVR2).GetMethod("OnExecuteAppCommand", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmDoc, New Object() {frmDoc, New ExecuteUICommandCancelEventArgs("mnuApp001")})))
                        Case 5
                            ' The Requisiti field of the risk analysis, double-clicked: its tool window.
                            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.FirstOrDefault(Function(r) r.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo <> "SC2" AndAlso r.Tipo = "REQ")
                            If rowCampo Is Nothing Then Return True
                            iStep = 6
                            frmDoc.ShowToolWindowARCampo(rowCampo.GUID)
                        Case 6
                            If frmTool Is Nothing Then Return False
                            Dim ctl As Object = frmTool.GetType().GetProperty("CurrentEditingControl").GetValue(frmTool)
                            Dim rowReq As cemfuDataSet.RequisitoRow = ds.Requisito.FirstOrDefault(Function(r) r.GUIDP_Norma = gNorma)
                            If ctl Is Nothing OrElse rowReq Is Nothing Then Return False
                            iStep = 7
                            ' The requirement's box ticked in the field's requirement tree (what the tree's box hands on).
                            Assert.True(CBool(ctl.GetType().GetMethod("OnSelectAndUnSelect", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(IList), GetType(Boolean)}, Nothing).Invoke(ctl, New Object() {New List(Of cemfuDataSet.RequisitoRow) From {rowReq}, True})))
                        Case 7
                            iStep = 8
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 8
                            iStep = 9
                            frmDoc.Close()
                        Case 9
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 10
                            Open_()
                        Case 10
                            If frmDoc Is Nothing OrElse ds.relARCampoRequisito.Count = 0 Then Return False
                            For Each rel As cemfuDataSet.relARCampoRequisitoRow In ds.relARCampoRequisito
                                lisResult.AddRange({rel.docFTVRSchedaARCampoRow.Titolo, rel.RequisitoRow.CI, rel.RequisitoRow.Titolo})
                            Next
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps before and after the licence check (never the check) in its own
    ''' application domain and works a machine's risk assessment there.
    ''' </summary>
    Public Class RiskAssessmentLinksRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Adds a sign collection with the sign gCartello titled sTitolo, builds the machine's technical file, opens its
        ''' VR2 as the archive does, adds a hazard, examines it as Applicabile, opens the Cartelli field of its risk
        ''' analysis in the field's tool window, selects the sign there, saves, closes and opens the VR2 again. Returns
        ''' the first hazard's code in the reopened tree, then the title of the field linked to a sign, the linked sign's
        ''' title and its master's GUID.
        ''' </summary>
        Public Function ChooseSignAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal gCartello As Guid, ByVal sTitolo As String) As String()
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
            ' A sign collection "Segnali" with the prohibition sign C1 as the sign window saves them, in the program's
            ' language (the risk assessment's sign lists show the signs of its documents' language).
            Using cn As New SqlClient.SqlConnection(sConnection)
                cn.Open()
                For Each sql As String In {"INSERT INTO norCartello (GUID, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, NumerazioneInterna, NumerazioneInternaCopia, flCIPersonalizzato, Separatore, GruppoTematico, Localizzazione, Stato) VALUES (@r, 'CAP', 0, '1', 1, 2, 'Raccolta ''Segnali''', 1, 0, 0, '.', 'Segnali', @l, 'CRE')",
                                           "INSERT INTO norCartello (GUID, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, NumerazioneInterna, NumerazioneInternaCopia, flCIPersonalizzato, Separatore, GruppoTematico, Localizzazione, Stato) VALUES (@c, 'CA2', 0, 'C1', 3, 4, @t, 2, 0, 1, '.', 'Segnali', @l, 'CRE')"}
                    Using cmd As New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@r", Guid.NewGuid())
                        cmd.Parameters.AddWithValue("@c", gCartello)
                        cmd.Parameters.AddWithValue("@t", sTitolo)
                        cmd.Parameters.AddWithValue("@l", If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant()))
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using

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
                            Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
                            Dim frmTool As Form = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) {f}.Concat(AllControls(f).OfType(Of Form)())).OfType(Of frmToolARCampoEditing)().FirstOrDefault()
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible Then Return
                            If Now > dtEnd Then iStep = 9
                            Dim ds As cemfuDataSet = If(frmDoc Is Nothing, Nothing, CType(frmDoc.ConsumerDataSource, cemfuDataSet))
                            Select Case iStep
                                Case 0
                                    iStep = 1
                                    Dim fm As Global.Jallavik.Framework.UI.FormManager.FormManager = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current
                                    For Each sKey As String In fm.FormTypes.Where(Function(kv) kv.Value.Assembly.GetName().Name.StartsWith("JallavikADR")).Select(Function(kv) kv.Key).ToList()
                                        fm.FormTypes.Remove(sKey)
                                    Next
                                    fm.AddFormType(GetType(frmDocVRVR2).Assembly)
                                    ' What the machine's property window does once a new machine is saved.
                                    Dim dsFT As New cemfuDataSet()
                                    Dim dfa As Global.Jallavik.Macchine.App.DataObjectFactoryAssistant = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient")
                                    Assert.True(dfa.SyncSchemi(dsFT))
                                    Assert.True(dfa.GenerateDefaultFT(dsFT, gMacchina))
                                    gVR2 = dsFT.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR2").GUID
                                    Open_()
                                Case 1
                                    If frmDoc Is Nothing Then Return
                                    iStep = 2
                                    Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                                    buAdd.ShowDropDown()
                                    buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                                Case 2
                                    Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                                    Dim nodeFirst As Object = FirstHazard(tree)
                                    If nodeFirst Is Nothing Then Return
                                    iStep = 3
                                    tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                                Case 3
                                    ' The hazard's status button: Applicabile (the window's own command for mnuApp001).
                                    iStep = 4
                                    Assert.True(CBool(GetType(frmDocVRVR2).GetMethod("OnExecuteAppCommand", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmDoc, New Object() {frmDoc, New ExecuteUICommandCancelEventArgs("mnuApp001")})))
                                Case 4
                                    ' The Cartelli field of the risk analysis, double-clicked: its tool window.
                                    Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.FirstOrDefault(Function(r) r.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo = "VR2" AndAlso r.Tipo = "CAR")
                                    iStep = If(rowCampo Is Nothing, 9, 5)
                                    If rowCampo IsNot Nothing Then frmDoc.ShowToolWindowARCampo(rowCampo.GUID)
                                Case 5
                                    If frmTool Is Nothing Then Return
                                    Dim lv As ListView = CType(frmTool.Controls.Find("grdCollection", True).First(), ListView)
                                    Dim itm As ListViewItem = lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(si) si.Text.Contains(sTitolo)))
                                    If itm Is Nothing Then Return
                                    iStep = 6
                                    lv.Focus()
                                    itm.Selected = True
                                    itm.Focused = True
                                    ToolStripItemNamed(frmTool, "buSelect").PerformClick()
                                    ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                                Case 6
                                    iStep = 7
                                    frmDoc.Close()
                                Case 7
                                    If frmDoc IsNot Nothing Then Return
                                    iStep = 8
                                    Open_()
                                Case 8
                                    If frmDoc Is Nothing Then Return
                                    Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                                    Dim nodeFirst As Object = FirstHazard(tree)
                                    If nodeFirst Is Nothing Then Return
                                    iStep = 9
                                    lisResult.Add(nodeFirst.GetType().GetProperty("Tag").GetValue(nodeFirst).ToString())
                                    For Each rel As cemfuDataSet.relARCampoCartelloRow In ds.relARCampoCartello
                                        lisResult.AddRange({rel.docFTVRSchedaARCampoRow.Titolo, rel.norCartelloRow.Titolo, rel.norCartelloRow.GUIDP_norCartelloMaster.ToString()})
                                    Next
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

        ''' <summary>The first hazard of a VR2 window's tree (the first node below its ROOT), or Nothing.</summary>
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

        ''' <summary>The item of that name on the bars of the window (at any depth of its controls).</summary>
        Private Shared Function ToolStripItemNamed(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
            For Each c As Control In AllControls(ctl)
                If TypeOf c Is ToolStrip Then
                    Dim itm As ToolStripItem = CType(c, ToolStrip).Items.Cast(Of ToolStripItem)().FirstOrDefault(Function(i) i.Name = sName)
                    If itm IsNot Nothing Then Return itm
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
            Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
        End Function
    End Class

End Namespace
