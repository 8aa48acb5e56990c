Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms
Imports Jallavik.Macchine.Core.WinManager

Namespace Jallavik.Tests

    ''' <summary>The machinery program's production lines: a new machine of a line project and the line's declaration.</summary>
    Public Class MachineLineTests

        ''' <summary>
        ''' Behind the licence check, PRJ-01 is a line project; New > Macchina, LINEA-01 typed, PRJ-01 chosen, OK (11164
        ''' OK): LINEA-01 is the line (flLinea 1); its DC3 lists the two choices of comComponenti; the second chosen,
        ''' Salva, closed and opened again: still chosen, and saved as docFTDC.Componenti 1.
        ''' </summary>
        <Fact>
        Public Sub ANewMachineOfALineProjectIsTheLineAndItsDC3KeepsTheComponentsChoice()
            RunBehindTheCheck(Of LineRun, Boolean)("tLineDC3", True,
                Function(run, cs, gMacchina)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("UPDATE Progetto SET flLinea = @l WHERE GUID IN (SELECT GUIDP_Progetto FROM Macchina WHERE GUID = @m)", cn)
                            cmd.Parameters.AddWithValue("@l", True)
                            cmd.Parameters.AddWithValue("@m", gMacchina)
                            cmd.ExecuteNonQuery()
                        End Using
                        Assert.Equal(New String() {"La linea completa|I soli componenti della linea", "I soli componenti della linea"}, run.NewLineMachineChooseComponents(cs, "LINEA-01"))
                        ' One DC3 of the line (the one the machine's window made), which keeps the choice.
                        Using cmd As New SqlClient.SqlCommand("SELECT m.flLinea, d.Componenti FROM Macchina m JOIN FascicoloTecnico f ON f.GUIDP_Macchina = m.GUID AND f.Tipo = 'DC3' LEFT JOIN docFTDC d ON d.GUID = f.GUID WHERE m.CI = @c", cn)
                            cmd.Parameters.AddWithValue("@c", "LINEA-01")
                            Dim lis As New List(Of String)
                            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                While rd.Read()
                                    lis.Add(String.Join("/", {0, 1}.Select(Function(i) If(rd.IsDBNull(i), "NULL", Convert.ToInt32(rd(i)).ToString()))))
                                End While
                            End Using
                            Assert.Equal("1/1", String.Join(";", lis))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

        ''' <summary>A machine row with no line flag but a parent machine is a component: the lists give it the Ma2 icon.</summary>
        <Fact>
        Public Sub AComponentRowWithoutLineFlagGetsTheComponentIcon()
            Global.Jallavik.Framework.App.BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            ' The program's locale data set lists the machine icons Ma0, Ma1 and Ma2 in its IconLibrary.
            Dim tIcons As DataTable = Global.Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables("IconLibrary")
            If tIcons Is Nothing Then
                tIcons = Global.Jallavik.Framework.App.BaseApp.Current.LocaleDataSet.Tables.Add("IconLibrary")
                For Each sCol In {"ID", "CI", "Para0", "Para1", "Mask"}
                    tIcons.Columns.Add(sCol, If(sCol = "ID", GetType(Integer), If(sCol = "Mask", GetType(Boolean), GetType(String))))
                Next
                tIcons.Rows.Add(1, "Ma{Para0}{Para1}", "0;1;2", "ZZZ", DBNull.Value)
            End If
            Dim icons As New Global.Jallavik.Macchine.Icons.clIconManager
            Global.Jallavik.Framework.UI.Icons.absIconManager.Current = icons
            Dim t As New DataTable("Macchina")
            t.Columns.Add("Stato", GetType(String))
            t.Columns.Add("flLinea", GetType(Boolean))
            t.Columns.Add("GUIDP_Macchina", GetType(Guid))
            Dim row As DataRow = t.Rows.Add("ABI", DBNull.Value, Guid.NewGuid())
            t.AcceptChanges()
            Dim iExpected As Integer = icons.Library(Global.Jallavik.Framework.UI.Icons.enIconSize.Size16x16).Images.IndexOfKey("Ma2ZZZ")
            Assert.True(iExpected >= 0)
            Assert.Equal(iExpected, icons.GetIconIndexFromLibraryForRow(row, DataRowState.Unchanged))
        End Sub
    End Class

    ''' <summary>Works the new machine's window and its declaration in the program's own application domain.</summary>
    Public Class LineRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' File > Nuovo > Macchina: types the code, chooses the first entries of the lists and the first project, OK
        ''' (11164 OK); opens the DC3 that the window made as the archive does, chooses the second entry of comComponenti,
        ''' saves, closes and opens it again. Returns the entries listed, then the one shown in the reopened window.
        ''' </summary>
        Public Function NewLineMachineChooseComponents(ByVal sConnection As String, ByVal sCI As String) As String()
            Dim lisShown As New List(Of String)
            Dim gDoc As Guid = Guid.Empty
            Dim Open_ = Sub() WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDC.DC3", gDoc))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmMac As frmProMacchina = Application.OpenForms.OfType(Of frmProMacchina)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmDocDC" AndAlso f.Visible)
                    ' A control is worked as a user does: its tab shown, the window active, the control focused.
                    Dim Focus_ = Function(frm As Form, sName As String) As Control
                                     Dim ctl As Control = frm.Controls.Find(sName, True).First()
                                     Dim tp As Control = ctl
                                     While tp IsNot Nothing AndAlso Not TypeOf tp Is TabPage
                                         tp = tp.Parent
                                     End While
                                     If tp IsNot Nothing Then CType(tp.Parent, TabControl).SelectedTab = CType(tp, TabPage)
                                     frm.Activate() : Application.DoEvents() : ctl.Focus() : Application.DoEvents()
                                     Return ctl
                                 End Function
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Dim itm As ToolStripItem = CType(frmMain.GetType().GetProperty("mnuNewMacchina", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frmMain), ToolStripItem)
                            frmMain.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                        Case 1
                            If frmMac Is Nothing Then Return False
                            iStep = 2
                            Focus_(frmMac, "txtCI").Text = sCI
                            Focus_(frmMac, "txtTipo").Text = "Linea"
                            For Each sName As String In {"comTipoProdotto", "comStato", "comGUID_SchemaVR"}
                                CType(Focus_(frmMac, sName), ComboBox).SelectedIndex = 0
                            Next
                            Dim grdProgetto As ListView = CType(Focus_(frmMac, "grdProgetto"), ListView)
                            grdProgetto.Items(0).Selected = True
                            grdProgetto.Items(0).Focused = True
                            Dim buOk As Button = CType(frmMac.Controls.Find("buOk", True).First(), Button)
                            frmMac.BeginInvoke(CType(Sub() buOk.PerformClick(), MethodInvoker))
                        Case 2 To 29
                            iStep += 1
                            Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.Text.StartsWith("11164 "))
                            If dlg IsNot Nothing Then CType(dlg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                            If frmMac IsNot Nothing Then Return iStep = 30
                            iStep = 40
                            ' The DC3 that the machine's window made with the technical file.
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT f.GUID FROM FascicoloTecnico f JOIN Macchina m ON f.GUIDP_Macchina = m.GUID WHERE m.CI = @c AND f.Tipo = 'DC3'", cn)
                                cmd.Parameters.AddWithValue("@c", sCI)
                                cn.Open()
                                gDoc = CType(cmd.ExecuteScalar(), Guid)
                            End Using
                            Open_()
                        Case 40, 43
                            If frmDoc Is Nothing Then Return False
                            Dim comComponenti As ComboBox = CType(Focus_(frmDoc, "comComponenti"), ComboBox)
                            If iStep = 43 Then
                                lisShown.Add(comComponenti.Text)
                                Return True
                            End If
                            iStep = 41
                            lisShown.Add(String.Join("|", comComponenti.Items.Cast(Of Object)().Select(Function(o) comComponenti.GetItemText(o))))
                            If comComponenti.Items.Count < 2 Then Return True
                            comComponenti.SelectedIndex = 1
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 41
                            iStep = 42
                            frmDoc.Close()
                        Case 42
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 43
                            Open_()
                    End Select
                    Return False
                End Function)
            Return lisShown.ToArray()
        End Function
    End Class

End Namespace
