Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The process tree (Processo di Marcatura CE) of a new machine's window.</summary>
    Public Class MachineProcessTreeTests

        ''' <summary>
        ''' Behind the licence check, MAC-01 with its technical file (its VR2 holds its own hazard collection,
        ''' "&lt;VR2 GUID&gt;.VR2"): File > New > Machine, the schema chosen; the window's process tree lists the process
        ''' steps and no step named after a GUID (a VR2's own collection is no collection of the catalogue).
        ''' </summary>
        <Fact>
        Public Sub ASecondMachinesProcessTreeListsNoStepNamedAfterAGUID()
            RunBehindTheCheck(Of ProcessTreeRun, Boolean)("tProcessTree", True,
                Function(run, cs, gMacchina)
                    Dim sSteps As String() = run.SecondMachineSteps(cs, gMacchina)
                    Using cn As New SqlClient.SqlConnection(cs), cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM norPericolo WHERE GruppoTematico LIKE '%.VR2'", cn)
                        cn.Open()
                        Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                    End Using
                    Assert.Contains("Valutazione dei rischi per pericoli", sSteps)
                    Assert.DoesNotContain(sSteps, Function(s) Guid.TryParse(s.Split("."c)(0), Nothing))
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Builds a machine's technical file, then opens a new machine's window in the program run behind the licence check.</summary>
    Public Class ProcessTreeRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Runs the program in Italian; has it build the technical file of machine gMacchina (what the machine's window
        ''' does once a new machine is saved), opens File > New > Machine, chooses the first schema listed and returns
        ''' the codes (CI) of the steps its process tree shows; cancels the window.
        ''' </summary>
        Public Function SecondMachineSteps(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim sBefore As String = BaseApp.Localisation
            BaseApp.Localisation = "it"
            Dim lisSteps As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmMac As frmProMacchina = Application.OpenForms.OfType(Of frmProMacchina)().FirstOrDefault(Function(f) f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            Dim itm As ToolStripItem = CType(frmMain.GetType().GetProperty("mnuNewMacchina", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frmMain), ToolStripItem)
                            frmMain.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                        Case 1
                            If frmMac Is Nothing Then Return False
                            iStep = 2
                            Dim com As ComboBox = CType(frmMac.Controls.Find("comGUID_SchemaVR", True).First(), ComboBox)
                            CType(frmMac.Controls.Find("T1", True).First(), TabControl).SelectedTab = CType(frmMac.Controls.Find("P1a", True).First(), TabPage)
                            frmMac.Activate() : Application.DoEvents() : com.Focus() : Application.DoEvents()
                            com.SelectedIndex = 0
                            Application.DoEvents()
                            ' The tree's nodes, each below its parent, as the tree shows them.
                            Dim tree As Control = frmMac.Controls.Find("tvStruttura", True).First()
                            Dim lisNodes As New List(Of Object) From {tree.GetType().GetProperty("Root").GetValue(tree)}
                            For k As Integer = 0 To 200
                                If k >= lisNodes.Count Then Exit For
                                Dim tag As Object = lisNodes(k).GetType().GetProperty("Tag").GetValue(lisNodes(k))
                                If k > 0 AndAlso tag IsNot Nothing Then lisSteps.Add(CStr(tag.GetType().GetProperty("CI").GetValue(tag)))
                                lisNodes.AddRange(CType(lisNodes(k).GetType().GetProperty("Children").GetValue(lisNodes(k)), IEnumerable).Cast(Of Object)())
                            Next
                            Dim buCancel As Button = CType(frmMac.Controls.Find("buCancel", True).First(), Button)
                            frmMac.BeginInvoke(CType(Sub() buCancel.PerformClick(), MethodInvoker))
                        Case Else
                            iStep += 1
                            ' 11150, the changes not saved: No, the window closes without them.
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.Text.StartsWith("11150 ")).ToList()
                                CType(dlg.Controls.Find("buButton1", True).First(), Button).PerformClick()
                            Next
                            Return frmMac Is Nothing OrElse iStep > 10
                    End Select
                    Return False
                End Function)
            BaseApp.Localisation = sBefore
            Return lisSteps.ToArray()
        End Function
    End Class

End Namespace
