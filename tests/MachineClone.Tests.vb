Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>The machinery program's copy of a machine (archive, Copia, frmClone).</summary>
    Public Class MachineCloneTests

        ''' <summary>
        ''' Behind the licence check, MAC-01 with its technical file; in the archive MAC-01 selected, Copia, frmClone's OK:
        ''' the copy is a second machine of PRJ-01 with as many technical-file rows as MAC-01, and the copy logs no error.
        ''' </summary>
        <Fact>
        Public Sub ACopyOfAMachineHasItsTechnicalFileAndLogsNoError()
            RunBehindTheCheck(Of CloneRun, Boolean)("tClone", True,
                Function(run, cs, gMacchina)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        ' The archive lists the company, project and machine that have their Statistiche rows.
                        For Each sTable As String In {"Azienda", "Progetto", "Macchina"}
                            Using cmd As New SqlClient.SqlCommand(String.Format("INSERT INTO Statistiche (GUID, Tabella, dtCreazione, dtModifica) SELECT GUID, @t, @d, @d FROM {0}", sTable), cn)
                                cmd.Parameters.AddWithValue("@t", sTable)
                                cmd.Parameters.AddWithValue("@d", Now)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        Dim sErrors As String = run.CopyMachine(cs, gMacchina)
                        ' MAC-01 and its copy, each with its technical file.
                        Using cmd As New SqlClient.SqlCommand("SELECT (SELECT COUNT(*) FROM FascicoloTecnico f WHERE f.GUIDP_Macchina = m.GUID) FROM Macchina m", cn)
                            Dim lisRows As New List(Of Integer)
                            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                While rd.Read()
                                    lisRows.Add(Convert.ToInt32(rd(0)))
                                End While
                            End Using
                            Assert.True(lisRows.Count = 2 AndAlso lisRows(0) > 0 AndAlso lisRows(1) = lisRows(0), String.Join(";", lisRows))
                        End Using
                        Assert.Equal("", sErrors)
                    End Using
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Copies a machine from the archive in the program's own application domain.</summary>
    Public Class CloneRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Has the program build the machine's technical file, selects the machine in the archive, runs the archive's
        ''' Copia and confirms frmClone with its preselected project; returns the errors logged meanwhile.
        ''' </summary>
        Public Function CopyMachine(ByVal sConnection As String, ByVal gMacchina As Guid) As String
            Dim lisErrors As clGlobalLoggerDisposableSimplyListener = Nothing
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmArc As Global.Jallavik.Macchine.Core.frmArchivio = Application.OpenForms.OfType(Of Global.Jallavik.Macchine.Core.frmArchivio)().First(Function(f) f.Text = "Archivio")
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            lisErrors = New clGlobalLoggerDisposableSimplyListener(Global.Jallavik.Framework.App.BaseApp.Current.GlobalLogger, enGlobalLoggerSeverity.Critical, "Clone")
                            ' The archive's machine node selected (the company and project nodes opened), then Copia.
                            Dim tree As Object = frmArc.Controls.Find("tvStruttura", True).First()
                            Dim lisNodes As New List(Of Object) From {tree.Root}
                            For k As Integer = 0 To 20
                                If k >= lisNodes.Count Then Exit For
                                Dim n As Object = lisNodes(k)
                                If TypeOf n.Tag Is Global.Jallavik.Macchine.Core.UI.Tree.Nodes.NodeMacchina Then tree.SelectedNode = n : Exit For
                                n.Expand()
                                lisNodes.AddRange(CType(n.Children, IEnumerable).Cast(Of Object)())
                            Next
                            frmArc.BeginInvoke(CType(Sub() frmArc.Copy(), MethodInvoker))
                        Case 1
                            ' frmClone: its project preselected, OK.
                            Dim frmClone As Form = Application.OpenForms.OfType(Of Global.Jallavik.Macchine.Core.frmClone)().FirstOrDefault(Function(f) f.Visible)
                            If frmClone Is Nothing Then Return False
                            iStep = 2
                            CType(frmClone.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 2, 3
                            ' The copy ends with 2501 "Copia completata" (OK) over its progress window (Chiudi).
                            Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso If(iStep = 2, f.Text.StartsWith("2501 "), f.Text = "Operazione terminata"))
                            If dlg Is Nothing Then Return iStep = 3
                            iStep += 1
                            CType(dlg.Controls.Find(If(iStep = 3, "buButton0", "buCancel"), True).First(), Button).PerformClick()
                        Case 4
                            Return Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso f.Modal)
                    End Select
                    Return False
                End Function)
            Return If(lisErrors Is Nothing, Nothing, lisErrors.ToString())
        End Function
    End Class

End Namespace
