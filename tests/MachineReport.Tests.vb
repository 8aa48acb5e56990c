' Exports a machine report through the report manager while a timer fills in the save window that
' the export opens. The test starts a UI test app and borrows the machinery program's locale data
' set for the run. It builds a one-row machine data set, exports it, and reads the written file
' back to check it is HTML holding that machine. ExportReport returns only after the save window
' is answered, so the timer is started just before the call. The Finally disposes the timer and
' restores the locale data set.
Imports System.IO
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>A machine's File > Export, as its home page runs it (report object HomeMacchina).</summary>
    Public Class MachineReportTests

        ''' <summary>
        ''' The machine report is chosen for the machine's home and exported through the save window, the file type
        ''' picked there as the user does (the program's own list of types, RPT): the file is that type and holds the
        ''' machine.
        ''' </summary>
        <Fact>
        Public Sub MachineExportWritesTheTypeChosenInTheSaveWindow()
            BaseApp.Current(GetType(UiTestApp)).Start(New String() {})
            ' Kept so the Finally can put it back after the program's own set is swapped in.
            Dim dsBefore As DataSet = BaseApp.Current.LocaleDataSet
            Dim sFile As String = Path.Combine(NewTempFolder("rptMacchina"), "MAC-01.htm")
            ' Polls every 300 ms for a visible modal window, taken to be the save window.
            Dim tmrDialog As New Timer With {.Interval = 300}
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.Modal)
                    If dlg Is Nothing Then Return
                    ' Stopped at once so a later tick cannot act on the same window while it
                    ' closes.
                    tmrDialog.Stop()
                    Dim controls = Descendants(dlg).ToList()
                    ' The drop-down-list box is taken as the file-type box, and the editable box
                    ' as the file name.
                    Dim cboType = controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList)
                    ' The first type whose text holds "HTML 4.0", or 0 when none does. For
                    ' example, items {"RPT", "HTML 4.0 file"} give 1.
                    cboType.SelectedIndex = Enumerable.Range(0, cboType.Items.Count).Where(Function(i) cboType.GetItemText(cboType.Items(i)).Contains("HTML 4.0")).DefaultIfEmpty(0).First()
                    controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                    controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                End Sub
            Try
                BaseApp.Current.LocaleDataSet = BaseApp.GetResource(Of DataSet)(GetType(Global.Jallavik.Macchine.App.CEMApp).Assembly, "LocalDataSet")
                Dim rptManager As New clReportMan("HomeMacchina", "it")
                Assert.True(rptManager.AddReportTypes(GetType(clReportMan).Assembly.Location, True))
                Dim rowReport As DataRow = rptManager.ChooseReportFromNomeClasse("rptMacchina")
                Assert.NotNull(rowReport)

                Dim dsCEM As New cemfuDataSet()
                Dim rowMac = dsCEM.Macchina.NewMacchinaRow()
                rowMac.GUID = Guid.NewGuid()
                rowMac.CI = "MAC-01"
                rowMac.Tipo = "Pressa"
                dsCEM.Macchina.AddMacchinaRow(rowMac)

                tmrDialog.Start()
                ' Blocks while the save window is open; the timer's tick answers it.
                Assert.True(rptManager.ExportReport(New ReportManagerParametersCancelEventArgs(rowReport, dsCEM)))

                Dim sHtml As String = File.ReadAllText(sFile)
                Assert.StartsWith("<!DOCTYPE html>", sHtml)
                Assert.Contains("<h2>Macchina</h2>", sHtml)
                Assert.Contains("<td>MAC-01</td>", sHtml)
                Assert.Contains("<td>Pressa</td>", sHtml)
            Finally
                tmrDialog.Dispose()
                BaseApp.Current.LocaleDataSet = dsBefore
            End Try
        End Sub

        ''' <summary>
        ''' Each child comes before its own descendants, at any depth.
        ''' </summary>
        Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
            Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
        End Function

    End Class

End Namespace
