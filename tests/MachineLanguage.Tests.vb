Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machinery program's first start (the own company's data, the directive in force) and its English mode.</summary>
    Public Class MachineLanguageTests

        ''' <summary>
        ''' Behind the licence check, on a new database: 11690 (complete the company's data) Sì opens the own-company
        ''' window, where a name is typed and the state chosen, OK; 11691 (move to the directive in force) Sì. The
        ''' company row keeps the typed name and state (so 11690 is not asked again) and holds the new directive.
        ''' </summary>
        <Fact>
        Public Sub TheFirstStartsYesYesKeepsTheCompanysNameAndMovesItToTheNewDirective()
            RunBehindTheCheck(Of LanguageRun, Boolean)("tFirstStart", False,
                Function(run, cs, gMacchina)
                    Assert.True(run.FirstStartYesYes(cs, "Officine Rossi Srl"))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT s.RagioneSociale, s.Stato, n.CI FROM Societa s LEFT JOIN Norma n ON n.GUID = s.GUIDDirettiva", cn)
                            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                Assert.True(rd.Read())
                                Assert.Equal("Officine Rossi Srl", CStr(rd(0)))
                                Assert.NotEqual("ZZZ", CStr(rd(1)))
                                Assert.StartsWith("2006/42/", CStr(rd(2)))
                            End Using
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

        ''' <summary>
        ''' Behind the licence check, the program in English (Localisation "en"): the main window shows its English texts;
        ''' a new machine's window lists the English product types (enabled, with the code of a partly completed
        ''' machine) and the English risk assessment schema; the machine made there with the first type is stored with
        ''' that English type, the English schema and the directive 2006/42/EC.
        ''' </summary>
        <Fact>
        Public Sub AMachineMadeInEnglishGetsItsEnglishSchemaAndLists()
            RunBehindTheCheck(Of LanguageRun, Boolean)("tEnglishMachine", True,
                Function(run, cs, gMacchina)
                    Dim sShown As String() = run.MakeMachineInEnglish(cs, "MAC-02")
                    Assert.Equal(New String() {"&View", "True", "Machinery", "Partly completed machinery", "Q.M.", "Risk assessment"}, sShown)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT m.TipoProdotto, f.Titolo, f.Localizzazione, n.CI FROM Macchina m JOIN FascicoloTecnico f ON f.GUID = m.GUID_SchemaVR JOIN Norma n ON n.GUID = m.GUIDDirettiva WHERE m.CI = @c", cn)
                            cmd.Parameters.AddWithValue("@c", "MAC-02")
                            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                Assert.True(rd.Read())
                                Assert.Equal(New Object() {"Machinery", "Risk assessment", "EN", "2006/42/EC"}, New Object() {rd(0), rd(1), rd(2), rd(3)})
                            End Using
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works the first start and the English mode of the program run behind the licence check.</summary>
    Public Class LanguageRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' The program's start steps and its login on a new database, answering Sì to 11690 and 11691 and, in the
        ''' own-company window between them, typing the name, choosing the first state and pressing OK.
        ''' </summary>
        Public Function FirstStartYesYes(ByVal sConnection As String, ByVal sRagioneSociale As String) As Boolean
            Dim app As Global.Jallavik.Macchine.App.CEMApp = StartBehindTheCheck(sConnection)
            Dim tim As New Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
                                If f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 ") Then
                                    CType(f.Controls.Find("buButton0", True).First(), Button).PerformClick()
                                ElseIf TypeOf f Is frmProSocieta Then
                                    ' Typed as a user does, into the focused box.
                                    For Each sName As String In {"txtRagioneSociale", "comStato"}
                                        Dim ctl As Control = f.Controls.Find(sName, True).First()
                                        f.Activate() : ctl.Focus() : Application.DoEvents()
                                        If TypeOf ctl Is ComboBox Then CType(ctl, ComboBox).SelectedIndex = 0 Else ctl.Text = sRagioneSociale
                                    Next
                                    Dim buOk As Button = CType(f.Controls.Find("buOk", True).First(), Button)
                                    f.BeginInvoke(CType(Sub() buOk.PerformClick(), MethodInvoker))
                                End If
                            Next
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Dim boLogin As Boolean = app.Login()
            tim.Dispose()
            Return boLogin
        End Function

        ''' <summary>
        ''' Runs the program in English; opens File > New > Machine, fills the new machine's window (its code, type, the
        ''' first product type, state, schema and project) and presses OK, answering OK to 11164. Returns the text of
        ''' the main window's View menu, whether the product types are enabled, the first and last of them with the
        ''' last one's code, and the schemas listed.
        ''' </summary>
        Public Function MakeMachineInEnglish(ByVal sConnection As String, ByVal sCI As String) As String()
            Dim sBefore As String = BaseApp.Localisation
            BaseApp.Localisation = "en"
            Dim lisShown As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmMac As frmProMacchina = Application.OpenForms.OfType(Of frmProMacchina)().FirstOrDefault(Function(f) f.Visible)
                    Dim Find_ = Function(sName As String) frmMac.Controls.Find(sName, True).First()
                    ' A control is worked as a user does: its tab shown, the window active, the control focused.
                    Dim Focus_ = Function(sName As String) As Control
                                     Dim ctl As Control = Find_(sName)
                                     Dim tp As TabPage = TryCast(ctl.Parent, TabPage)
                                     While ctl.Parent IsNot Nothing AndAlso tp Is Nothing
                                         ctl = ctl.Parent
                                         tp = TryCast(ctl.Parent, TabPage)
                                     End While
                                     If tp IsNot Nothing Then CType(tp.Parent, TabControl).SelectedTab = tp
                                     ctl = Find_(sName)
                                     frmMac.Activate() : Application.DoEvents() : ctl.Focus() : Application.DoEvents()
                                     Return ctl
                                 End Function
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Dim Item_ = Function(sName As String) CType(frmMain.GetType().GetProperty(sName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frmMain), ToolStripItem)
                            lisShown.Add(Item_("mnuView").Text)
                            Dim itm As ToolStripItem = Item_("mnuNewMacchina")
                            frmMain.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                        Case 1
                            If frmMac Is Nothing Then Return False
                            iStep = 2
                            Dim comTipo As ComboBox = CType(Find_("comTipoProdotto"), ComboBox)
                            Dim bs As BindingSource = CType(comTipo.DataSource, BindingSource)
                            lisShown.Add(comTipo.Enabled.ToString())
                            lisShown.Add(comTipo.GetItemText(comTipo.Items(0)))
                            lisShown.Add(comTipo.GetItemText(comTipo.Items(comTipo.Items.Count - 1)))
                            lisShown.Add(CType(bs(bs.Count - 1), DataRowView)("CI").ToString())
                            Dim comSchema As ComboBox = CType(Find_("comGUID_SchemaVR"), ComboBox)
                            lisShown.Add(String.Join("|", comSchema.Items.Cast(Of Object)().Select(Function(o) comSchema.GetItemText(o))))
                            ' Typed as a user does, into the focused box.
                            For Each kv As KeyValuePair(Of String, String) In {New KeyValuePair(Of String, String)("txtCI", sCI), New KeyValuePair(Of String, String)("txtTipo", "Press"),
                                                                                New KeyValuePair(Of String, String)("comTipoProdotto", Nothing), New KeyValuePair(Of String, String)("comStato", Nothing),
                                                                                New KeyValuePair(Of String, String)("comGUID_SchemaVR", Nothing)}
                                Dim ctl As Control = Focus_(kv.Key)
                                If kv.Value Is Nothing Then CType(ctl, ComboBox).SelectedIndex = 0 Else ctl.Text = kv.Value
                            Next
                            Dim grdProgetto As ListView = CType(Focus_("grdProgetto"), ListView)
                            grdProgetto.Items(0).Selected = True
                            grdProgetto.Items(0).Focused = True
                            Dim buOk As Button = CType(Find_("buOk"), Button)
                            frmMac.BeginInvoke(CType(Sub() buOk.PerformClick(), MethodInvoker))
                        Case Is >= 2
                            iStep += 1
                            ' A window that does not close (a refused save) is cancelled, so the run ends.
                            If iStep = 30 AndAlso frmMac IsNot Nothing Then frmMac.BeginInvoke(CType(Sub() CType(Find_("buCancel"), Button).PerformClick(), MethodInvoker))
                            Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.Text.StartsWith("11164 "))
                            If dlg IsNot Nothing Then CType(dlg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                            Return frmMac Is Nothing
                    End Select
                    Return False
                End Function)
            BaseApp.Localisation = sBefore
            Return lisShown.ToArray()
        End Function
    End Class

End Namespace
