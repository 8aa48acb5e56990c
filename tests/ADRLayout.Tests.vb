Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Nduja
Imports Jallavik.Framework.UI.Nduja.Alfred
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' ADR's windows as laid out by their resources (008's My/FormResources), behind the licence check; and the licence
    ''' windows' welcome text, which the programs' localisation resources give.
    ''' </summary>
    Public Class ADRLayoutTests

        <Fact>
        Public Sub TheMainToolBarAndTheONUReportShowAllTheirControls()
            ' ADR's own application and window manager are the running ones while the test lasts; the other tests' stand aside
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing), oOtherManager = fManager.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim main As mdiMain = Nothing
            Try
                main = ADRDocumentsTests.StartBehindTheCheck(Guid.NewGuid())

                ' The tool bar's buttons stand on its row, one after the other, none drawn over another
                Dim bar = CType(main.Controls.Find("barMain", True)(0), ToolStrip)
                Dim iRight As Integer = 0
                For Each it In bar.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Available)
                    Assert.True(it.Placement = ToolStripItemPlacement.Main AndAlso it.Bounds.Left >= iRight, it.Name & " at " & it.Bounds.ToString())
                    iRight = it.Bounds.Right
                Next

                ' Materie ONU: the report docked in the main window, each of its controls inside it (the filter's button too)
                ADRDocumentsTests.FindItem(main, "tbrReportONU").PerformClick()
                Application.DoEvents()
                Dim doc = ADRDocumentsTests.FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocMateria)(main)
                Assert.False(doc.TopLevel)
                Dim rcDoc = doc.RectangleToScreen(doc.ClientRectangle)
                Dim stack As New Stack(Of Control)(doc.Controls.Cast(Of Control)())
                While stack.Count > 0
                    Dim c = stack.Pop()
                    If Not c.Visible Then Continue While
                    Assert.True(rcDoc.Contains(c.RectangleToScreen(c.ClientRectangle)), c.Name & " (" & c.GetType().Name & ") outside the window")
                    For Each child As Control In c.Controls
                        stack.Push(child)
                    Next
                End While
                Assert.True(doc.Controls.Find("buFind", True)(0).Visible)
            Finally
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        <Fact>
        Public Sub BothLicenceWindowsShowTheirWelcomeText()
            ' ADR's application, started as before its licence check (the window's title names it); no check is made
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Try
                Assert.True(BaseApp.Current(GetType(ADRApp)).Start(New String() {}))
                For Each asm In {GetType(ADRApp).Assembly, GetType(Global.Jallavik.Macchine.App.CEMApp).Assembly}
                    ' What each program's proActivation hands to the licence window, and the window as ActivationWizard fills it
                    Dim spicy As New clNdujaGUI(String.Empty)
                    spicy.Resource("WelcomeText") = BaseApp.GetString(asm, "ndujaWelcome")
                    Using frm As New frmRegistra(spicy)
                        frm.Welcome = CType(spicy.Resource("WelcomeText"), String)
                        Dim sShown = frm.Controls.Find("labWelcome", True)(0).Text
                        Assert.DoesNotContain("ndujaWelcome", sShown)
                        Assert.Contains("Benvenuto", sShown)
                    End Using
                Next
            Finally
                fCurrent.SetValue(Nothing, oOther)
            End Try
        End Sub

    End Class

End Namespace
