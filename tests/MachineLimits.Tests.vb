Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machine limits document (LM2, 015's frmDocLM) of a machine's technical file.</summary>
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
    End Class

End Namespace
