Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The data of a machine's CE plate (MC2) in the plate's own language.</summary>
    Public Class MachinePlateDataTests

        ''' <summary>
        ''' Behind the licence check, MAC-01's technical file made by the program in Italian, then View > Language >
        ''' English (110 OK): its Italian plate MC2, Aggiungi: the datum window's OK does nothing while no datum is
        ''' chosen; its list holds the Italian names; the first picked, a value typed, OK, Salva: saved under that name.
        ''' </summary>
        <Fact>
        Public Sub AnItalianPlatesDatumInTheProgramInEnglishIsListedAndSavedInItalian()
            Dim result As String() = RunBehindTheCheck(Of PlateDataRun, String())("tMC2Language", True, Function(run, cs, gMacchina) run.AddDatumInEnglish(cs, gMacchina, "400 V"))
            Assert.Equal({"IT", "EN", "True", "Tensione di alimentazione", "Tensione di alimentazione=400 V"}, result)
        End Sub
    End Class

    ''' <summary>Works a machine's CE plate in the program run behind the licence check.</summary>
    Public Class PlateDataRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Runs the program in Italian and has it build the machine's technical file; switches the program to English
        ''' from its View menu (answering 110); opens the machine's MC2 as the archive does and its datum window
        ''' (Aggiungi), presses OK with nothing chosen, then picks the first name listed, types sValore, OK, Salva.
        ''' Returns the plate's language, the program's, whether the datum window stayed open after the first OK, the
        ''' name picked and the plate's data rows as saved (Dato=Valore).
        ''' </summary>
        Public Function AddDatumInEnglish(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sValore As String) As String()
            Dim sBefore As String = BaseApp.Localisation
            BaseApp.Localisation = "it"
            Dim lisResult As New List(Of String)
            Dim gMC As Guid = Guid.Empty
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocMC AndAlso f.Visible)
                    Dim frmDato As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmToolMCDato AndAlso f.Visible)
                    Dim frmMsg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.Text.StartsWith("110 "))
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            Dim rowMC As cemfuDataSet.FascicoloTecnicoRow = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "MC2")
                            gMC = rowMC.GUID
                            lisResult.Add(rowMC.Localizzazione)
                            Dim itm As ToolStripItem = CType(frmMain.GetType().GetProperty("mnuViewLocaleENG", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frmMain), ToolStripItem)
                            frmMain.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                        Case 1
                            If frmMsg Is Nothing Then Return False
                            iStep = 2
                            CType(frmMsg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                        Case 2
                            If frmMsg IsNot Nothing Then Return False
                            iStep = 3
                            lisResult.Add(BaseApp.Localisation.ToUpperInvariant())
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTMC", gMC))
                        Case 3
                            If frmDoc Is Nothing Then Return False
                            iStep = 4
                            ' The datum window is modal: the timer goes on firing in its loop.
                            ToolStripItemNamed(frmDoc, "buAddDato").PerformClick()
                        Case 4
                            If frmDato Is Nothing Then Return False
                            iStep = 5
                            CType(frmDato.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 5
                            iStep = 6
                            lisResult.Add((frmDato IsNot Nothing).ToString())
                            If frmDato Is Nothing Then Return False
                            Dim comDato As ComboBox = CType(frmDato.Controls.Find("comDato", True).First(), ComboBox)
                            comDato.Focus()
                            comDato.SelectedIndex = 0
                            lisResult.Add(comDato.Text)
                            frmDato.Controls.Find("txtValore", True).First().Text = sValore
                            CType(frmDato.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 6
                            If frmDato IsNot Nothing Then Return False
                            iStep = 7
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 7
                            Dim lisRows As New List(Of String)
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT Dato, Valore FROM docFTMCDato WHERE GUIDP_docFTMC = @d", cn)
                                cmd.Parameters.AddWithValue("@d", gMC)
                                cn.Open()
                                Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                    While rd.Read()
                                        lisRows.Add(Convert.ToString(rd(0)) & "=" & Convert.ToString(rd(1)))
                                    End While
                                End Using
                            End Using
                            lisResult.Add(String.Join("|", lisRows))
                            Return True
                    End Select
                    Return False
                End Function)
            BaseApp.Localisation = sBefore
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
