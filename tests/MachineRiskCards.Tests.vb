Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The card models of the shipped risk assessment schemas, which a machine's risk assessments copy.</summary>
    Public Class MachineRiskCardsTests

        ''' <summary>
        ''' Behind the licence check, a machine's requirement-based risk assessment (VR1, as the archive opens it) on
        ''' 2006/42/CE: requirement 1.2 marked Applicabile from its status button, then Aggiungi in its analysis pane,
        ''' saved: the requirement's card holds its risk analyses, each with the fields of the schema's card model.
        ''' </summary>
        <Fact>
        Public Sub AnApplicableRequirementGetsItsRiskAnalysis()
            Dim result As String() = RunBehindTheCheck(Of RiskCardsRun, String())("tVR1Analysis", True, Function(run, cs, gMacchina) run.AddAnalysisToRequirement(cs, gMacchina))
            Assert.Equal(New String() {"Misure di protezione|Cartelli", "Misure di protezione|Cartelli"}, result)
        End Sub
        ''' <summary>The same with a hazard field: a hazard chosen in it, renamed and chosen again, is refused; a sign chosen twice in the signs field likewise.</summary>
        <Fact>
        Public Sub AHazardChosenAgainInAnAnalysisIsLinkedOnce()
            Assert.Equal("False True 1 False True 1", RunBehindTheCheck(Of RiskCardsRun, String)("tVR1Hazard", True, Function(run, cs, gMacchina) run.ChooseHazardTwice(cs, gMacchina)))
        End Sub
    End Class

    ''' <summary>Works a machine's VR1 in the program run behind the licence check.</summary>
    Public Class RiskCardsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Builds the machine's technical file, opens its VR1 as the archive does, selects requirement 1.2, chooses
        ''' Applicabile from its status button, presses Aggiungi in the analysis pane and saves; returns for each risk
        ''' analysis of the requirement's card, as saved, its fields' titles in order.
        ''' </summary>
        Public Function AddAnalysisToRequirement(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            ' The directive's essential requirement 1.2 (Sistemi di comando), as the database ships it.
            Dim gRequisito As New Guid("dc8e55b3-ca7f-4eaf-90c3-28ff15abe0ca")
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocVRVR1 AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            Dim gVR1 As Guid = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR1").GUID
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR1", gVR1))
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            ' The requirement's node in the window's tree (the TreeViewAdv inside the control of that name).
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
                            iStep = 4
                            ToolStripItemNamed(frmDoc, "mnuARAdd").PerformClick()
                        Case 4
                            iStep = 5
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 5
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT a.CI, c.Titolo FROM docFTVRSchedaAR a INNER JOIN relVRSchedaRequisito r ON r.GUIDP_VRScheda = a.GUIDP_VRScheda LEFT JOIN docFTVRSchedaARCampo c ON c.GUIDP_AR = a.GUID WHERE r.GUID_Requisito = @r ORDER BY a.CI, c.Ordine", cn)
                                cmd.Parameters.AddWithValue("@r", gRequisito)
                                cn.Open()
                                Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                    Dim sCI As String = Nothing, lisTitoli As New List(Of String)
                                    While rdr.Read()
                                        If sCI IsNot Nothing AndAlso sCI <> rdr.GetString(0) Then lisResult.Add(String.Join("|", lisTitoli)) : lisTitoli.Clear()
                                        sCI = rdr.GetString(0)
                                        lisTitoli.Add(Convert.ToString(rdr(1)))
                                    End While
                                    If sCI IsNot Nothing Then lisResult.Add(String.Join("|", lisTitoli))
                                End Using
                            End Using
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>Hands a hazard twice, renamed between, to the VR1's SelectMasterPericolo for its analysis's hazard field, then a sign twice to SelectMasterCartello for its signs field.</summary>
        Public Function ChooseHazardTwice(ByVal cs As String, ByVal gMacchina As Guid) As String
            Dim sResult As String = Nothing, iStep As Integer = 0
            Using cn As New SqlClient.SqlConnection(cs), cmd As New SqlClient.SqlCommand("INSERT INTO docFTVRSchedaARCampo (GUID, GUIDP_AR, Ordine, Stato, Tipo) VALUES (NEWID(), '2b08192d-ae24-40a6-9a8c-8c5caa6eea77', 3, 'RWR', 'PER')", cn)
                cn.Open() : cmd.ExecuteNonQuery()
            End Using
            RunProgram(cs,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocVRVR1 = Application.OpenForms.OfType(Of frmDocVRVR1)().FirstOrDefault(Function(f) f.Visible)
                    If iStep > 0 AndAlso frmDoc Is Nothing Then Return False
                    iStep += 1
                    If iStep = 1 Then
                        Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina)
                        Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR1", ds.FascicoloTecnico.First(Function(r) r.Tipo = "VR1").GUID))
                    ElseIf iStep = 3 Then
                        Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                        tree.GetType().GetProperty("SelectedNode").SetValue(tree, FindNode(tree, Function(tag) tag.ToString().Contains("1.2")))
                    ElseIf iStep = 4 Then
                        Dim buStatus As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buNodeStatus"), ToolStripDropDownItem)
                        buStatus.ShowDropDown()
                        buStatus.DropDownItems("mnuApp001").PerformClick()
                    ElseIf iStep = 5 Then
                        Dim rowCampo = CType(frmDoc.ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.Last(Function(r) r.Tipo = "PER")
                        Dim rowP As cemfuDataSet.norPericoloRow = ds.norPericolo.NewnorPericoloRow()
                        rowP.GUID = Guid.NewGuid() : rowP.Tipo = "PER" : rowP.Titolo = "Urto" : rowP.NumerazioneInterna = 1 : rowP.NumerazioneInternaCopia = 0
                        ds.norPericolo.AddnorPericoloRow(rowP)
                        Dim e As New Global.Jallavik.Framework.CancelEventArgs(Of cemfuDataSet.norPericoloRow)(rowP), del = frmDoc.CommandDelegate("SelectMasterPericolo")
                        del(rowCampo, e)
                        sResult = e.Cancel & " "
                        rowP.Titolo = "Urto 2"
                        del(rowCampo, e)
                        sResult &= e.Cancel & " " & rowCampo.GetrelARCampoPericoloRows().Length
                        Dim rowCar = CType(frmDoc.ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.Last(Function(r) r.Tipo = "CAR")
                        Dim rowC As cemfuDataSet.norCartelloRow = ds.norCartello.NewnorCartelloRow()
                        rowC.GUID = Guid.NewGuid() : rowC.CI = "S1" : rowC.NumerazioneInterna = 1 : rowC.NumerazioneInternaCopia = 0
                        ds.norCartello.AddnorCartelloRow(rowC)
                        Dim eC As New Global.Jallavik.Framework.CancelEventArgs(Of cemfuDataSet.norCartelloRow)(rowC), delC = frmDoc.CommandDelegate("SelectMasterCartello")
                        delC(rowCar, eC)
                        sResult &= " " & eC.Cancel
                        delC(rowCar, eC)
                        sResult &= " " & eC.Cancel & " " & rowCar.GetrelARCampoCartelloRows().Length
                        rowCampo.Table.DataSet.RejectChanges()
                    End If
                    Return iStep = 5
                End Function)
            Return sResult
        End Function
    End Class

End Namespace
