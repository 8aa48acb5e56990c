Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 008: ADR's main window behind its licence check: the program's own start steps before the check (the databases
    ''' made from the shipped scripts, Start, proInit, proConnect) and after it (Login, the main window), never the check
    ''' itself; then a File item and a View item through their handlers, and what they open.
    ''' </summary>
    Public Class ADRMainWindowTests

        ''' <summary>The open window of type T: a dialog, or a window docked in the main window.</summary>
        Private Shared Function FindForm(Of T As Form)(main As Form) As T
            Dim frm = Application.OpenForms.OfType(Of T)().FirstOrDefault()
            If frm IsNot Nothing Then Return frm
            Dim stack As New Stack(Of Control)({main})
            While stack.Count > 0
                Dim c = stack.Pop()
                If TypeOf c Is T Then Return CType(c, T)
                For Each child As Control In c.Controls
                    stack.Push(child)
                Next
            End While
            Return Nothing
        End Function

        ''' <summary>A menu item of the main window by its name, looked up in every drop-down.</summary>
        Private Shared Function FindItem(items As ToolStripItemCollection, sName As String) As ToolStripItem
            For Each item As ToolStripItem In items
                If item.Name = sName Then Return item
                If TypeOf item Is ToolStripDropDownItem Then
                    Dim found = FindItem(CType(item, ToolStripDropDownItem).DropDownItems, sName)
                    If found IsNot Nothing Then Return found
                End If
            Next
            Return Nothing
        End Function

        <Fact>
        Public Sub NewSubstanceOpensItsWizardAndEventsOpenTheEventsWindowWithItsSessions()
            ' ADR's own application and window manager are the running ones while the test lasts; the other tests' stand aside
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing), oOtherManager = fManager.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim main As mdiMain = Nothing
            ' The wizard is modal: what opened is noted, and it is closed as the user's Cancel does
            Dim sWizard As String = Nothing, boLoaded As Boolean = False
            Dim tmrDialog As New Timer With {.Interval = 500}
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim dlg = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                    If dlg Is Nothing Then Return
                    tmrDialog.Stop()
                    sWizard = dlg.GetType().FullName
                    boLoaded = TypeOf dlg Is IDataCRUDOperations AndAlso CType(dlg, IDataCRUDOperations).isInit AndAlso CType(dlg, IDataCRUDOperations).isSync
                    dlg.DialogResult = DialogResult.Cancel
                End Sub
            Try
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
                Assert.True(app.Start(New String() {}))
                app.ShowSplashScreen = False
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
                For Each sKey In {ADRApp.DATA_DB_KEY, ADRApp.MAIN_DB_KEY}
                    IO.File.Delete(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", sKey & ".sqlite"))
                    Program.CreateDatabaseFromScript(sKey)
                    app.ConnectionMan(sKey).DatabaseType = enDBMSTypes.SQLite
                    Assert.True(app.ConnectionMan(sKey).SaveToRegistry())
                Next
                ' What StartWindowsFormApplication does before proInit
                app.EventMan.UseFrameworkUsers = False
                Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper))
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

                ' File > New > Substance sheet: ADR's ONU search wizard, shown with its data loaded
                tmrDialog.Start()
                FindItem(main.MainMenuStrip.Items, "mnuFileNewMateria").PerformClick()
                Application.DoEvents()
                Assert.Equal("Jallavik.ADR.Forms.Wizards.frmONUSearch", sWizard)
                Assert.True(boLoaded)

                ' Tools > Events: the events window docked in the main window, its saved sessions listed (the list
                ' loads from the main database) and its current session's page showing what is logged from then on
                FindItem(main.MainMenuStrip.Items, "mnuViewEvents").PerformClick()
                Application.DoEvents()
                Dim doc = FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocGlobalLogger)(main)
                Assert.NotNull(doc)
                Assert.False(doc.TopLevel)
                Assert.True(doc.Controls.Find("grdSessions", True)(0).Enabled)
                app.GlobalLogger.AppendLine("ADRMainWindowTests", Global.Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Warning, "Evento di prova")
                Application.DoEvents()
                Assert.Contains("Evento di prova", doc.Controls.Find("txtLog", True)(0).Text)

                ' View > Home: the browser window with its own bars from the local data (back and forward; the report
                ' items turned off on a page with no report)
                FindItem(main.MainMenuStrip.Items, "mnuViewHome").PerformClick()
                Application.DoEvents()
                Dim web = FindForm(Of Global.Jallavik.ADR.Core.frmNavajoBrowser)(main)
                Assert.NotNull(web)
                Dim barWeb = CType(web.Controls.Find("barMain", True)(0), ToolStrip)
                Assert.NotNull(FindItem(barWeb.Items, "mnuViewPrevious"))
                Assert.NotNull(FindItem(barWeb.Items, "mnuViewNext"))
                Assert.False(FindItem(CType(web.Controls.Find("barFile", True)(0), ToolStrip).Items, "mnuFileExport").Enabled)
            Finally
                tmrDialog.Dispose()
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        ''' <summary>The notices panel in HTML, made taller, gives its page the panel's new height.</summary>
        <Fact>
        Public Sub HtmlNoticesPanelMadeTallerGivesItsPageTheNewHeight()
            AdrEntitiesTestApp.Ensure()
            Using frm As New Global.Jallavik.ADR.Core.frmPanelIndicate("Indicate.HTML") With {.Size = New Size(300, 200)}
                frm.HelpHTMLText = "Avviso"
                Dim htm = frm.Controls.OfType(Of Global.Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlPanel)().Single()
                frm.Height = 400
                Assert.Contains(Global.Jallavik.ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper.DefaultHeightSize(htm, 20), htm.Text)
            End Using
        End Sub

    End Class

End Namespace
