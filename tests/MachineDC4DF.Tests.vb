Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>A machine's declarations as its own window makes them: DC4 of Regulation (EU) 2023/1230, DF2 of a partly completed machine.</summary>
    Public Class MachineDC4DFTests

        ''' <summary>
        ''' Behind the licence check, the company on 2006/42/CE: File > New > Machine, Regolamento (UE) 2023/1230 chosen
        ''' in the window's Direttiva list, then the schema it lists, OK: the machine is on the regulation and its
        ''' technical file holds the EU declaration of conformity DC4 (not 2006/42/CE's DC3).
        ''' </summary>
        <Fact>
        Public Sub AMachineOnTheRegulationChosenInItsWindowGetsTheEUDeclaration()
            RunBehindTheCheck(Of DC4DFRun, Boolean)("tDC4Window", True,
                Function(run, cs, gMacchina)
                    Dim sShown As String() = run.MakeMachine(cs, "MAC-REG", New Guid("77bbe233-8712-4df3-a6c3-51dcc13f7584"), "M.", Nothing)
                    Assert.Equal("Valutazione dei rischi (UE) 2023/1230", sShown(0))
                    Using cn As New SqlClient.SqlConnection(cs), cmd As New SqlClient.SqlCommand("SELECT n.CI, f.Tipo FROM Macchina m JOIN Norma n ON n.GUID = m.GUIDDirettiva JOIN FascicoloTecnico f ON f.GUIDP_Macchina = m.GUID WHERE m.CI = @c AND f.Tipo LIKE 'DC%'", cn)
                        cmd.Parameters.AddWithValue("@c", "MAC-REG")
                        cn.Open()
                        Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                            Assert.True(rd.Read())
                            Assert.Equal(New Object() {"Regolamento (UE) 2023/1230", "DC4"}, New Object() {rd(0), rd(1)})
                            Assert.False(rd.Read())
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

        ''' <summary>
        ''' A partly completed machine on 2006/42/CE made in its window (Quasi-macchina, 11161 Sì): its declaration of
        ''' incorporation DF2, opened as the archive opens it, shows the signer's boxes Firma and Mansione beside their
        ''' label on its Fabbricante page.
        ''' </summary>
        <Fact>
        Public Sub ThePartlyCompletedMachinesDeclarationShowsTheSignerBesideItsLabel()
            RunBehindTheCheck(Of DC4DFRun, Boolean)("tDF2Signer", True,
                Function(run, cs, gMacchina)
                    Dim sShown As String() = run.MakeMachine(cs, "MAC-QM", New Guid("e4dec147-5484-4515-8c5a-f87bd4d7ea0d"), "Q.M.", "DF2")
                    Assert.Equal(3, sShown.Length)
                    Assert.InRange(CInt(sShown(1)), -10, 10)
                    Assert.InRange(CInt(sShown(2)), -10, 10)
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Makes a machine in the machine window of the program run behind the licence check, and opens its declaration.</summary>
    Public Class DC4DFRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Runs the program in Italian; opens File > New > Machine, types its code and model, chooses the state, the
        ''' directive gDirettiva, the product type of code sCITipo, the first schema listed and the project, presses OK
        ''' and answers 11161 Sì, 11162 No, 11164 OK. With sDocTipo, opens the machine's document of that type as the
        ''' archive does and shows its Fabbricante page. Returns the schema chosen and, with sDocTipo, how far the
        ''' boxes Firma and Mansione stand below the label Firma (px).
        ''' </summary>
        Public Function MakeMachine(ByVal sConnection As String, ByVal sCI As String, ByVal gDirettiva As Guid, ByVal sCITipo As String, ByVal sDocTipo As String) As String()
            Dim sBefore As String = BaseApp.Localisation
            BaseApp.Localisation = "it"
            Dim lisShown As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmMac As frmProMacchina = Application.OpenForms.OfType(Of frmProMacchina)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmDoc As Form = Application.OpenForms.OfType(Of frmDocDF)().FirstOrDefault(Function(f) f.Visible)
                    Dim Find_ = Function(sName As String) frmMac.Controls.Find(sName, True).First()
                    ' A control is worked as a user does: its tab shown, the window active, the control focused.
                    Dim Focus_ = Function(sName As String) As Control
                                     Dim ctl As Control = Find_(sName)
                                     While ctl.Parent IsNot Nothing AndAlso Not TypeOf ctl Is TabPage
                                         ctl = ctl.Parent
                                     End While
                                     If TypeOf ctl Is TabPage Then CType(ctl.Parent, TabControl).SelectedTab = CType(ctl, TabPage)
                                     ctl = Find_(sName)
                                     frmMac.Activate() : Application.DoEvents() : ctl.Focus() : Application.DoEvents()
                                     Return ctl
                                 End Function
                    ' The index of the row of a combo's list whose column holds that value.
                    Dim Row_ = Function(com As ComboBox, sColumn As String, objValue As Object) Enumerable.Range(0, com.Items.Count).First(Function(i) CType(com.Items(i), DataRowView)(sColumn).Equals(objValue))
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Dim itm As ToolStripItem = CType(frmMain.GetType().GetProperty("mnuNewMacchina", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frmMain), ToolStripItem)
                            frmMain.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                        Case 1
                            If frmMac Is Nothing Then Return False
                            iStep = 2
                            Focus_("txtCI").Text = sCI
                            Focus_("txtTipo").Text = "T1"
                            CType(Focus_("comStato"), ComboBox).SelectedIndex = 0
                            Dim comDir As ComboBox = CType(Focus_("comGUIDDirettiva"), ComboBox)
                            comDir.SelectedIndex = Row_(comDir, "GUID", gDirettiva)
                            Dim comTipo As ComboBox = CType(Focus_("comTipoProdotto"), ComboBox)
                            comTipo.SelectedIndex = Row_(comTipo, "CI", sCITipo)
                            Dim comSchema As ComboBox = CType(Focus_("comGUID_SchemaVR"), ComboBox)
                            comSchema.SelectedIndex = 0
                            lisShown.Add(comSchema.Text)
                            Dim grdProgetto As ListView = CType(Focus_("grdProgetto"), ListView)
                            grdProgetto.Items(0).Selected = True
                            grdProgetto.Items(0).Focused = True
                            Dim buOk As Button = CType(Find_("buOk"), Button)
                            frmMac.BeginInvoke(CType(Sub() buOk.PerformClick(), MethodInvoker))
                        Case 2 To 28
                            iStep += 1
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.GetType().Name = "frmMsgBox").ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11162 "), "buButton1", "buButton0"), True).First(), Button).PerformClick()
                            Next
                            If frmMac IsNot Nothing Then Return False
                            If sDocTipo Is Nothing Then Return True
                            iStep = 30
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT f.GUID FROM FascicoloTecnico f JOIN Macchina m ON m.GUID = f.GUIDP_Macchina WHERE m.CI = @c AND f.Tipo = @t", cn)
                                cmd.Parameters.AddWithValue("@c", sCI)
                                cmd.Parameters.AddWithValue("@t", sDocTipo)
                                cn.Open()
                                Dim gDoc As Guid = CType(cmd.ExecuteScalar(), Guid)
                                Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDF." & sDocTipo, gDoc))
                            End Using
                        Case 30
                            If frmDoc Is Nothing Then Return False
                            Dim T1 As TabControl = CType(frmDoc.Controls.Find("T1", True).First(), TabControl)
                            T1.SelectedTab = CType(frmDoc.Controls.Find("P2", True).First(), TabPage)
                            Application.DoEvents()
                            Dim Top_ = Function(sName As String) frmDoc.Controls.Find(sName, True).First().PointToScreen(Drawing.Point.Empty).Y
                            lisShown.Add((Top_("txtFirma") - Top_("labFirma")).ToString())
                            lisShown.Add((Top_("txtMansione") - Top_("labFirma")).ToString())
                            Return True
                        Case Else
                            ' A window that does not close (a refused save) is cancelled, so the run ends.
                            If frmMac IsNot Nothing Then frmMac.BeginInvoke(CType(Sub() CType(Find_("buCancel"), Button).PerformClick(), MethodInvoker))
                            Return True
                    End Select
                    Return False
                End Function)
            BaseApp.Localisation = sBefore
            Return lisShown.ToArray()
        End Function
    End Class

End Namespace
