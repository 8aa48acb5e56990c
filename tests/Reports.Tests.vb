Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' Reports run from the programs' windows, behind the licence check: the program's own start steps before and
    ''' after the check (Program.CreateDatabaseFromScript, Start, proInit, proConnect, Login, the main window), never
    ''' the check itself.
    ''' </summary>
    Public Class ReportsTests

        ''' <summary>The first item of that name on the tool bars and menus of a window.</summary>
        Private Shared Function FindItem(frm As Control, sName As String) As ToolStripItem
            Dim stack As New Stack(Of Control)({frm})
            While stack.Count > 0
                Dim c = stack.Pop()
                If TypeOf c Is ToolStrip Then
                    Dim items As New Stack(Of ToolStripItem)(CType(c, ToolStrip).Items.Cast(Of ToolStripItem)())
                    While items.Count > 0
                        Dim it = items.Pop()
                        If it.Name = sName Then Return it
                        If TypeOf it Is ToolStripDropDownItem Then
                            For Each sub1 As ToolStripItem In CType(it, ToolStripDropDownItem).DropDownItems
                                items.Push(sub1)
                            Next
                        End If
                    End While
                End If
                For Each child As Control In c.Controls
                    stack.Push(child)
                Next
            End While
            Return Nothing
        End Function

        Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
            Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
        End Function

        ''' <summary>
        ''' File > ONU report: each UN number that the data script ships is looked up in the report window, its row
        ''' chosen, and the report of the preview exported as HTML through the save window, as the user does; each
        ''' file holds the row of its substance.
        ''' </summary>
        <Fact>
        Public Sub OnuReportFromTheFileMenuExportsTheChosenSubstance()
            ' ADR's own application is the running one while the test lasts; the other tests' one stands aside
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            Dim sFolder As String = NewTempFolder("rptONU")
            Dim sFile As String = Nothing
            ' The save window of the export: the file's name and type typed in, then Save, as the user does
            Dim tmrDialog As New Timer With {.Interval = 300}
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                    If dlg Is Nothing OrElse sFile Is Nothing Then Return
                    tmrDialog.Stop()
                    Dim cboType = Descendants(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList)
                    cboType.SelectedIndex = Enumerable.Range(0, cboType.Items.Count).First(Function(i) cboType.GetItemText(cboType.Items(i)).Contains("*.htm"))
                    Descendants(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                    Descendants(dlg).OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                End Sub
            Try
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
                Assert.True(app.Start(New String() {}))
                app.ShowSplashScreen = False

                ' The databases made from the shipped scripts, on SQLite as the README's registry value asks
                Dim sResources = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources")
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
                IO.File.Delete(IO.Path.Combine(sResources, "adrdata.sqlite"))
                IO.File.Delete(IO.Path.Combine(sResources, "adrman.sqlite"))
                Program.CreateDatabaseFromScript(ADRApp.DATA_DB_KEY)
                Program.CreateDatabaseFromScript(ADRApp.MAIN_DB_KEY)
                For Each sKey In {ADRApp.DATA_DB_KEY, ADRApp.MAIN_DB_KEY}
                    app.ConnectionMan(sKey).DatabaseType = enDBMSTypes.SQLite
                    Assert.True(app.ConnectionMan(sKey).SaveToRegistry())
                Next
                Dim fnStep = Function(sName As String) CBool(GetType(ADRApp).GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(app, Nothing))
                Assert.True(fnStep("proInit"))
                Assert.True(fnStep("proConnect"))
                Assert.True(fnStep("Login"))

                ' The main window, as WindowsFormApplicationLoop makes it
                main = New mdiMain
                Global.Jallavik.Framework.UI.clThreadSafeCalls.MainForm = main
                app.EventMan.OwnerForm = main
                main.Show()
                Application.DoEvents()

                ' File > ONU report opens the report window
                FindItem(main, "mnuFileReportONU").PerformClick()
                Application.DoEvents()
                Dim doc = Descendants(main).OfType(Of Global.Jallavik.ADR.Forms.Documents.frmDocMateria)().Single()

                Dim colONU = {Tuple.Create("1005", "AMMONIACA ANIDRA"), Tuple.Create("1202", "GASOLIO o CARBURANTE DIESEL"),
                              Tuple.Create("1203", "BENZINA"), Tuple.Create("1830", "ACIDO SOLFORICO"),
                              Tuple.Create("1965", "IDROCARBURI GASSOSI IN MISCELA LIQUEFATTA")}
                For Each onu In colONU
                    ' Its UN number typed in and looked up; the row it finds is chosen, which shows its report
                    doc.Controls.Find("txtCI", True)(0).Text = onu.Item1
                    CType(doc.Controls.Find("buFind", True)(0), Button).PerformClick()
                    Application.DoEvents()
                    Dim grdList = CType(doc.Controls.Find("grdList", True)(0), DataGridView)
                    Assert.Equal(1, grdList.Rows.Count)
                    grdList.CurrentCell = grdList.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                    Application.DoEvents()

                    ' The preview's Export, answered in the save window
                    sFile = IO.Path.Combine(sFolder, onu.Item1 & ".htm")
                    tmrDialog.Start()
                    Dim uPreview = Descendants(doc).OfType(Of Global.Jallavik.ADR.Reports.ucPreview)().Single()
                    FindItem(uPreview, "tbrExport").PerformClick()
                    Application.DoEvents()

                    Dim sHtml As String = IO.File.ReadAllText(sFile)
                    Assert.Contains("<h2>ONU</h2>", sHtml)
                    Assert.Contains("<td>" & onu.Item1 & "</td>", sHtml)
                    Assert.Contains("<td>" & onu.Item2, sHtml)
                    ' Only the chosen substance (the report's selection), not those chosen before it
                    For Each other In colONU.Where(Function(o) o.Item1 <> onu.Item1)
                        Assert.DoesNotContain("<td>" & other.Item1 & "</td>", sHtml)
                    Next
                Next
            Finally
                tmrDialog.Dispose()
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

    End Class

End Namespace
