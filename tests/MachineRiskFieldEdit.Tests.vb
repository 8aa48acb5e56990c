Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>Text typed in a field of a risk analysis, saved while the field's editor is still open.</summary>
    Public Class MachineRiskFieldEditTests

        ''' <summary>
        ''' Behind the licence check, a machine's VR1 as the archive opens it: requirement 1.2 Applicabile, its analysis's
        ''' field "Misure di protezione" opened in the analysis grid and text typed in it, then Salva with the editor still
        ''' open: the field's row in the database holds the text. Then, with nothing else unsaved, other text typed in the
        ''' editor and the window closed: the close question comes, and Sì saves that text.
        ''' </summary>
        <Fact>
        Public Sub TextInAnOpenFieldEditorIsSaved()
            Dim result As String = RunBehindTheCheck(Of RiskFieldEditRun, String)("tVR1FieldEdit", True, Function(run, cs, gMacchina) run.TypeInFieldAndSave(cs, gMacchina))
            Dim saved As String() = result.Split("#"c)
            Assert.Contains("Riparo fisso", saved(0))
            Assert.Contains("Riparo mobile", saved(1))
        End Sub
    End Class

    ''' <summary>Works a field of a risk analysis of a machine's VR1 in the program run behind the licence check.</summary>
    Public Class RiskFieldEditRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Builds the machine's technical file, opens its VR1, marks requirement 1.2 Applicabile, opens the editor of its
        ''' analysis's field "Misure di protezione", types text, presses Salva; types other text, closes the
        ''' window and answers Sì; returns the field's saved values after each, each followed by #.
        ''' </summary>
        Public Function TypeInFieldAndSave(ByVal sConnection As String, ByVal gMacchina As Guid) As String
            Dim sResult As String = Nothing
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocVRVR1 AndAlso f.Visible)
                    Dim frmMsg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmMsgBox" AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            Dim gVR1 As Guid = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR1").GUID
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR1", gVR1))
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim node As Object = FindNode(tree, Function(tag) tag.ToString().Contains("1.2"))
                            If node Is Nothing Then Return False
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, node)
                            iStep = 2
                        Case 2
                            iStep = 3
                            Dim buStatus As ToolStripDropDownItem = CType(CType(frmDoc.Controls.Find("barTitolo", True).First(), ToolStrip).Items("buNodeStatus"), ToolStripDropDownItem)
                            buStatus.ShowDropDown()
                            buStatus.DropDownItems("mnuApp001").PerformClick()
                        Case 3
                            ' The field's value is the row after its title's; its editor opens and the text is typed in it.
                            Dim grid As Global.Jallavik.Macchine.Forms.UI.Grids.grdCampiRtfDataGridView = frmDoc.Controls.Find("grdAR", True).OfType(Of Global.Jallavik.Macchine.Forms.UI.Grids.grdCampiRtfDataGridView)().First()
                            Dim i As Integer = Enumerable.Range(0, grid.Schema.Count).First(Function(n) grid.Schema(n).Titolo = "Misure di protezione")
                            grid.Focus()
                            grid.CurrentCell = grid.Rows(2 * i + 1).Cells(0)
                            Assert.True(grid.BeginEdit(False))
                            grid.EditingControl.Text = "Riparo fisso"
                            iStep = 4
                        Case 4
                            iStep = 5
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 5, 9
                            If iStep = 9 AndAlso (frmDoc IsNot Nothing OrElse frmMsg IsNot Nothing) Then Return False
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT Valore FROM docFTVRSchedaARCampo WHERE Titolo = 'Misure di protezione' AND GUIDP_AR IS NOT NULL", cn)
                                cn.Open()
                                Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                    While rdr.Read()
                                        sResult &= Convert.ToString(rdr(0)) & "|"
                                    End While
                                End Using
                            End Using
                            sResult &= "#"
                            If iStep = 9 Then Return True
                            iStep = 6
                        Case 6
                            ' Then, with nothing else unsaved, other text typed in the editor and the window closed.
                            Dim grid As Global.Jallavik.Macchine.Forms.UI.Grids.grdCampiRtfDataGridView = frmDoc.Controls.Find("grdAR", True).OfType(Of Global.Jallavik.Macchine.Forms.UI.Grids.grdCampiRtfDataGridView)().First()
                            Assert.True(grid.BeginEdit(False))
                            grid.EditingControl.Text = "Riparo mobile"
                            iStep = 7
                            ' The close question is modal: the timer goes on firing in its loop.
                            frmDoc.BeginInvoke(New MethodInvoker(AddressOf frmDoc.Close))
                        Case 7
                            If frmMsg Is Nothing AndAlso frmDoc IsNot Nothing Then Return False
                            iStep = 9
                            If frmMsg IsNot Nothing Then CType(frmMsg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                    End Select
                    Return False
                End Function)
            Return sResult
        End Function
    End Class

End Namespace
