Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machine limits (LM2, 015's frmDocLM) and the user manual section of a machine's technical file.</summary>
    Public Class MachineLimitsTests

        ''' <summary>
        ''' Behind the licence check (the program's start steps before and after it, on the SQL Server stand-in), a
        ''' machine on 2006/42/CE gets its technical file; its machine limits open as the archive opens them, a text is
        ''' typed into each of the four limits and saved; the window closed and opened again shows them, and the
        ''' document's row holds them.
        ''' </summary>
        <Fact>
        Public Sub TheMachineLimitsTypedAndSavedAreThereWhenTheyAreOpenedAgain()
            Dim limits As String() = {"Uso solo in officina", "Area di tre metri per due", "Vita di dieci anni", "Nessun altro limite"}
            RunBehindTheCheck(Of LimitsRun, Boolean)("tLMLimits", True,
                Function(run, cs, gMacchina)
                    Assert.Equal(limits, run.TypeLimitsAndReopen(cs, gMacchina, limits))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT LimitiUso, LimitiSpazio, LimitiTempo, AltriLimiti FROM docFTLM WHERE GUID IN (SELECT GUID FROM FascicoloTecnico WHERE GUIDP_Macchina = @m)", cn)
                            cmd.Parameters.AddWithValue("@m", gMacchina)
                            Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                Assert.True(rd.Read())
                                For i As Integer = 0 To 3
                                    Assert.Contains(limits(i), CStr(rd(i)))
                                Next
                            End Using
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub
        ''' <summary>
        ''' Behind the licence check, a machine's user manual (Manuale d'uso) opens from the archive in the technical file
        ''' window with its section selected; a note added through Nuova risorsa and typed is saved, and is there when the
        ''' window is opened again, while the risk assessments stay in their chapter (the window rebuilds its tree from the
        ''' rows, which must come in NodoSX order, and writes that tree back on saving).
        ''' </summary>
        <Fact>
        Public Sub AUserManualNoteTypedAndSavedIsThereAndTheTechnicalFileKeepsItsChapters()
            RunBehindTheCheck(Of LimitsRun, Boolean)("tMANote", True,
                Function(run, cs, gMacchina)
                    Assert.Equal(New String() {"Manuale d'uso", "Leggere il manuale prima dell'uso"}, run.WriteManualNoteAndReopen(cs, gMacchina, "Leggere il manuale prima dell'uso"))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM FascicoloTecnico d, FascicoloTecnico c WHERE d.GUIDP_Macchina = @m AND c.GUIDP_Macchina = @m AND d.Tipo IN ('VR1', 'VR2') AND c.Tipo = 'S30' AND d.NodoSX > c.NodoSX AND d.NodoDX < c.NodoDX", cn)
                            cmd.Parameters.AddWithValue("@m", gMacchina)
                            Assert.Equal(2, CInt(cmd.ExecuteScalar()))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works the machine limits window of the program run behind the licence check.</summary>
    Public Class LimitsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens the machine's LM2 as the archive does, types the four limits, saves, closes and opens it again;
        ''' returns the four limits shown in the reopened window.
        ''' </summary>
        Public Function TypeLimitsAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sLimiti As String()) As String()
            ' The four limits' text boxes (the rich text boxes inside the window's four rtfEditors).
            Dim Boxes_ = Function(frm As Form) AllControls(frm).Where(Function(c) c.GetType().Name = "ExtendedRichTextBox").ToList()
            Return TypeSaveReopen(sConnection, gMacchina, "LM2", "DOCFTLM", GetType(frmDocLM).Name,
                Sub(frmDoc)
                    Dim lisBoxes As List(Of Control) = Boxes_(frmDoc)
                    For i As Integer = 0 To lisBoxes.Count - 1
                        lisBoxes(i).Focus()
                        lisBoxes(i).Text = sLimiti(i)
                    Next
                End Sub,
                Function(frmDoc) Boxes_(frmDoc).Select(Function(c) c.Text.Trim()).ToArray())
        End Function

        ''' <summary>
        ''' Opens the machine's technical file window on its Manuale d'uso section as the archive does (the section's
        ''' node handed on as SelectNode), adds a note through the resource bar's Nuova risorsa > Nota, types it, saves,
        ''' closes and opens it again; returns the title of the section selected at the first opening and the note shown
        ''' in the reopened window.
        ''' </summary>
        Public Function WriteManualNoteAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sNota As String) As String()
            Dim lisResult As New List(Of String)
            Dim gMA As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("FascicoloTecnico", gMacchina,
                                                                New Dictionary(Of String, Object) From {{Global.Jallavik.Framework.UI.FormManager.Enums.enDefaultParameters.SelectNode.ToString(), gMA}}))
            Dim Note_ = Function(frm As Form) AllControls(frm).FirstOrDefault(Function(c) c.GetType().Name = "ExtendedRichTextBox" AndAlso c.Visible)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocFT2 = Application.OpenForms.OfType(Of frmDocFT2)().FirstOrDefault(Function(f) f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gMA = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "MA2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            lisResult.Add(If(frmDoc.SelectedDocument Is Nothing, Nothing, frmDoc.SelectedDocument.Titolo))
                            CType(ToolStripItemNamed(frmDoc, "buResourceNew"), ToolStripDropDownItem).DropDownItems("mnuResourceNote").PerformClick()
                        Case 2
                            If Note_(frmDoc) Is Nothing Then Return False
                            iStep = 3
                            Note_(frmDoc).Focus()
                            Note_(frmDoc).Text = sNota
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 3
                            iStep = 4
                            frmDoc.Close()
                        Case 4
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 5
                            Open_()
                        Case 5
                            If frmDoc Is Nothing OrElse Note_(frmDoc) Is Nothing Then Return False
                            lisResult.Add(Note_(frmDoc).Text.Trim())
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
