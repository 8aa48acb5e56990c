Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>The machinery program's tool windows (Strumenti menu).</summary>
    Public Class MachineToolWindowsTests

        ''' <summary>
        ''' Behind the licence check, Strumenti > Attività pianificate opens the task list under its layout's titles; the
        ''' auto-save that the main window subscribes, added through the window's Nuova menu, is listed and saved in
        ''' the database's task table.
        ''' </summary>
        <Fact>
        Public Sub TheTaskListShowsTheAutoSaveAddedThroughItsNewMenuUnderReadableTitles()
            RunBehindTheCheck(Of ToolWindowsRun, Boolean)("tTaskList", False,
                Function(run, cs, g)
                    Dim seen As String() = run.AddAutoSaveTask(cs)
                    Assert.Equal("Attività|Nome|Utente|Computer|Inizio|Intervallo|Prossima esecuzione|Ultima esecuzione|Esito|Errore|Esecuzioni", seen(0))
                    Assert.Equal({"Salvataggio automatico finestre di documento|Autosave|||||||||0"}, seen.Skip(1).ToArray())
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM fraTaskScheduler WHERE Name = 'Autosave'", cn)
                            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works the tool windows of the program run behind the licence check.</summary>
    Public Class ToolWindowsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Clicks Strumenti > Attività pianificate, opens the window's Nuova menu and clicks its auto-save item; returns
        ''' the list's column titles, then its rows (the cells of each joined by |).
        ''' </summary>
        Public Function AddAutoSaveTask(ByVal sConnection As String) As String()
            Dim seen As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frm As Form = AllControls(frmMain).OfType(Of Form)().FirstOrDefault(Function(f) f.Name = "frmTaskScheduler")
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Dim mnu As ToolStripMenuItem = CType(AllControls(frmMain).OfType(Of MenuStrip)().First(Function(m) m.Name = "barMenu").Items("mnuStrumenti"), ToolStripMenuItem)
                            mnu.DropDownItems("mnuToolTaskScheduler").PerformClick()
                        Case 1
                            If frm Is Nothing Then Return False
                            iStep = 2
                            Dim tbrNew As ToolStripDropDownButton = CType(frm.GetType().GetProperty("tbrNew", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), ToolStripDropDownButton)
                            tbrNew.ShowDropDown()
                            tbrNew.DropDownItems("mnuAddAutosave").PerformClick()
                        Case 2
                            Dim grd As ListView = AllControls(frm).OfType(Of ListView)().First(Function(c) c.Name = "grdTasks")
                            seen.Add(String.Join("|", grd.Columns.Cast(Of ColumnHeader)().Select(Function(h) h.Text)))
                            seen.AddRange(grd.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))))
                            Return True
                    End Select
                    Return False
                End Function)
            Return seen.ToArray()
        End Function
    End Class

End Namespace
