Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>Technical-file documents typed into and closed with the close question's Sì, behind the licence check.</summary>
    Public Class MachineDocumentsCloseTests

        ''' <summary>
        ''' A machine's CE plate (MC2, as the archive opens it): Aggiungi opens the datum window, whose Dato list holds
        ''' the plate data of the program's language (the local report data the program ships); the first one picked,
        ''' a value typed, OK, the window closed with Sì to its question: the datum is saved under that name.
        ''' </summary>
        <Fact>
        Public Sub ACEPlateDatumPickedFromTheListIsSavedWhenTheWindowIsClosed()
            Dim result As String() = RunBehindTheCheck(Of CloseDocumentsRun, String())("tMC2Datum", True, Function(run, cs, gMacchina) run.PickDatumAndClose(cs, gMacchina, "400 V"))
            Assert.Equal(3, result.Length)
            Assert.Equal(If(result(0) = "EN", "Supply voltage", "Tensione di alimentazione"), result(1))
            Assert.Equal(result(1) & "=400 V", result(2))
        End Sub
    End Class

    ''' <summary>Works a document window of the program run behind the licence check, up to its close question.</summary>
    Public Class CloseDocumentsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens the machine's MC2 as the archive does, adds a datum picking the first name of the datum window's
        ''' list, closes the window and answers Sì to its question; returns the program's language, the name picked
        ''' and the datum as saved (Dato=Valore).
        ''' </summary>
        Public Function PickDatumAndClose(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sValore As String) As String()
            Dim lisResult As New List(Of String)
            Dim gMC As Guid = Guid.Empty
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocMC AndAlso f.Visible)
                    Dim frmDato As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmToolMCDato AndAlso f.Visible)
                    Dim frmMsg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmMsgBox" AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gMC = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "MC2").GUID
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTMC", gMC))
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            ' The datum window is modal: the timer goes on firing in its loop.
                            ToolStripItemNamed(frmDoc, "buAddDato").PerformClick()
                        Case 2
                            If frmDato Is Nothing Then Return False
                            iStep = 3
                            Dim comDato As ComboBox = CType(frmDato.Controls.Find("comDato", True).First(), ComboBox)
                            lisResult.Add(BaseApp.Localisation.ToUpperInvariant())
                            If comDato.Items.Count = 0 Then
                                iStep = 6
                                CType(frmDato.Controls.Find("buCancel", True).First(), Button).PerformClick()
                                Return False
                            End If
                            comDato.Focus()
                            comDato.SelectedIndex = 0
                            lisResult.Add(comDato.Text)
                            frmDato.Controls.Find("txtValore", True).First().Text = sValore
                            CType(frmDato.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 3
                            If frmDato IsNot Nothing Then Return False
                            iStep = 4
                            ' The close question is modal too.
                            frmDoc.BeginInvoke(New MethodInvoker(AddressOf frmDoc.Close))
                        Case 4
                            If frmMsg Is Nothing Then Return False
                            iStep = 5
                            CType(frmMsg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                        Case 5
                            If frmDoc IsNot Nothing OrElse frmMsg IsNot Nothing Then Return False
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT Dato + '=' + Valore FROM docFTMCDato WHERE GUIDP_docFTMC = @d", cn)
                                cmd.Parameters.AddWithValue("@d", gMC)
                                cn.Open()
                                lisResult.Add(Convert.ToString(cmd.ExecuteScalar()))
                            End Using
                            Return True
                        Case 6
                            ' An empty list: the datum window cancelled, nothing to save.
                            Return frmDato Is Nothing
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
