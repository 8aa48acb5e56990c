Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>What a machine's risk assessment (VR2) takes from the signs of the sign collections.</summary>
    Public Class MachineRiskAssessmentLinksTests

        ''' <summary>
        ''' Behind the licence check, a machine's AR2 (the shipped schema's card model copied into it) with a hazard
        ''' examined as applicable gets its risk analysis; the sign C1 "Vietato" of the collection "Segnali", chosen in
        ''' the analysis' Cartelli field through its tool window, is saved and is there when the window is opened again
        ''' (the hazard in its tree, the field linked to the sign's copy whose master is the sign).
        ''' </summary>
        <Fact>
        Public Sub ASignChosenInARiskAnalysisIsThereWhenTheAssessmentIsOpenedAgain()
            Dim gCartello As Guid = Guid.NewGuid()
            Assert.Equal(New String() {"1", "Cartelli", "Vietato", gCartello.ToString()},
                         RunBehindTheCheck(Of RiskAssessmentLinksRun, String())("tVRSign", True, Function(run, cs, gMacchina) run.ChooseSignAndReopen(cs, gMacchina, gCartello, "Vietato")))
        End Sub
        ''' <summary>
        ''' Behind the licence check, a user norm EN_ISO_13849 with its requirement R2 (as the norm window saves them) is
        ''' chosen in a new custom-norm risk assessment (archive, "Valutazioni dei rischi personalizzate" > Aggiungi
        ''' valutazione: the properties window lists for the norm the shipped generic schema of its language); in the
        ''' assessment a hazard examined as Applicabile gets its risk analysis, whose Requisiti field lists the norm's
        ''' requirements in its tool window: R2 ticked, saved, closed, opened again: R2 is there. The schema chosen stays a
        ''' schema (making the assessment wrote its type onto the schema's row, so no second one could be made).
        ''' </summary>
        <Fact>
        Public Sub ANormsRequirementChosenInACustomNormRiskAssessmentIsThereWhenItIsOpenedAgain()
            RunBehindTheCheck(Of NormAssessmentRun, Boolean)("tVXNorm", True,
                Function(run, cs, gMacchina)
                    Dim gNorma As Guid = Guid.NewGuid()
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        For Each sql As String In {"INSERT INTO Norma (GUID, Tipo, CI, DS, SYS, Localizzazione) VALUES (@n, 'A', 'EN_ISO_13849', 'Sicurezza dei sistemi di comando', 0, 'IT')",
                                                   "INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) VALUES (@n, 'Norma', 0, 0, 0)",
                                                   "INSERT INTO Requisito (GUID, GUIDP_Norma, CI, Titolo, Tipo, NodoSX, NodoDX, Scheda) VALUES (@r, @n, 'R2', 'Requisito_due', 'REQ', 1, 2, 1)"}
                            Using cmd As New SqlClient.SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@n", gNorma)
                                cmd.Parameters.AddWithValue("@r", Guid.NewGuid())
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    Assert.Equal(New String() {"Valutazione dei rischi per requisiti", "SC2", "Requisiti", "R2", "Requisito_due"}, run.ChooseRequirementAndReopen(cs, gMacchina, gNorma))
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works a custom-norm risk assessment (VX2) of a machine behind the licence check.</summary>
    Public Class NormAssessmentRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Builds the machine's technical file, opens the new-assessment window as the archive's "Aggiungi valutazione"
        ''' of its custom-norm chapter does, chooses the norm and the schema listed for it, OK; opens the assessment as
        ''' the archive does, adds a hazard, examines it as Applicabile, ticks the norm's requirement in the Requisiti
        ''' field's tool window, saves, closes and opens it again. Returns the schema listed and its type once the
        ''' assessment is made, then the title of the field linked to a requirement and that requirement's code and title.
        ''' </summary>
        Public Function ChooseRequirementAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal gNorma As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim gVX2 As Guid = Guid.Empty, gCR2 As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVX2, New Dictionary(Of String, Object) From {{"VR1.GUID", gCR2}}))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(dsSchemi As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmPro As Form = Application.OpenForms.OfType(Of frmProFascicoloTecnico)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmTool As Form = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) {f}.Concat(AllControls(f).OfType(Of Form)())).OfType(Of frmToolARCampoEditing)().FirstOrDefault()
                    Dim ds As cemfuDataSet = If(frmDoc Is Nothing, Nothing, CType(frmDoc.ConsumerDataSource, cemfuDataSet))
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(dsSchemi, gMacchina))
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs("FascicoloTecnico",
                                New Dictionary(Of String, Object) From {{"GUIDP", gMacchina}, {"Tipo", "VX2"}, {"TipoParent", "FT2;S50;SC"}}))
                        Case 1
                            If frmPro Is Nothing Then Return False
                            iStep = 2
                            ' The norm chosen, then the schema listed for it; leaving each box hands its choice on.
                            Dim comNorma As ComboBox = CType(frmPro.Controls.Find("comDocNorma", True).First(), ComboBox)
                            comNorma.Focus()
                            comNorma.SelectedValue = gNorma
                            Dim comSchema As ComboBox = CType(frmPro.Controls.Find("comGUID_SchemaVR", True).First(), ComboBox)
                            comSchema.Focus()
                            If comSchema.Items.Count = 0 Then Return True
                            comSchema.SelectedIndex = 0
                            lisResult.Add(comSchema.Text)
                            frmPro.ValidateChildren()
                            CType(frmPro.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 2
                            If frmPro IsNot Nothing Then Return False
                            iStep = 3
                            Using cn As New SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                Using cmd As New SqlClient.SqlCommand("SELECT GUID FROM FascicoloTecnico WHERE GUIDP_Macchina = @m AND Tipo = 'VX2'", cn)
                                    cmd.Parameters.AddWithValue("@m", gMacchina)
                                    gVX2 = CType(cmd.ExecuteScalar(), Guid)
                                End Using
                            End Using
                            gCR2 = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetCR2FromVR2(gVX2)
                            Using cn As New SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                ' The generic schema chosen stays a schema (SC2) once the assessment is made from it.
                                Using cmd As New SqlClient.SqlCommand("SELECT Tipo FROM FascicoloTecnico WHERE GUID = @s", cn)
                                    cmd.Parameters.AddWithValue("@s", New Guid("013c6166-4229-47aa-91ef-24be8acf4a3c"))
                                    lisResult.Add(CStr(cmd.ExecuteScalar()))
                                End Using
                            End Using
                            Open_()
                        Case 3
                            If frmDoc Is Nothing Then Return False
                            iStep = 4
                            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                            buAdd.ShowDropDown()
                            buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                        Case 4
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeFirst As Object = tree.GetType().GetProperty("Root").GetValue(tree)
                            nodeFirst.GetType().GetMethod("Expand", Type.EmptyTypes).Invoke(nodeFirst, Nothing)
                            nodeFirst = CType(nodeFirst.GetType().GetProperty("Children").GetValue(nodeFirst), IEnumerable).Cast(Of Object)().FirstOrDefault()
                            If nodeFirst Is Nothing Then Return False
                            iStep = 5
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                            ' The hazard's status button: Applicabile (the window's own command for mnuApp001).
                            Assert.True(CBool(GetType(frmDocVRVR2).GetMethod("OnExecuteAppCommand", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmDoc, New Object() {frmDoc, New ExecuteUICommandCancelEventArgs("mnuApp001")})))
                        Case 5
                            ' The Requisiti field of the risk analysis, double-clicked: its tool window.
                            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.FirstOrDefault(Function(r) r.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo <> "SC2" AndAlso r.Tipo = "REQ")
                            If rowCampo Is Nothing Then Return True
                            iStep = 6
                            frmDoc.ShowToolWindowARCampo(rowCampo.GUID)
                        Case 6
                            If frmTool Is Nothing Then Return False
                            Dim ctl As Object = frmTool.GetType().GetProperty("CurrentEditingControl").GetValue(frmTool)
                            Dim rowReq As cemfuDataSet.RequisitoRow = ds.Requisito.FirstOrDefault(Function(r) r.GUIDP_Norma = gNorma)
                            If ctl Is Nothing OrElse rowReq Is Nothing Then Return False
                            iStep = 7
                            ' The requirement's box ticked in the field's requirement tree (what the tree's box hands on).
                            Assert.True(CBool(ctl.GetType().GetMethod("OnSelectAndUnSelect", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(IList), GetType(Boolean)}, Nothing).Invoke(ctl, New Object() {New List(Of cemfuDataSet.RequisitoRow) From {rowReq}, True})))
                        Case 7
                            iStep = 8
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 8
                            iStep = 9
                            frmDoc.Close()
                        Case 9
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 10
                            Open_()
                        Case 10
                            If frmDoc Is Nothing OrElse ds.relARCampoRequisito.Count = 0 Then Return False
                            For Each rel As cemfuDataSet.relARCampoRequisitoRow In ds.relARCampoRequisito
                                lisResult.AddRange({rel.docFTVRSchedaARCampoRow.Titolo, rel.RequisitoRow.CI, rel.RequisitoRow.Titolo})
                            Next
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

    ''' <summary>Works a machine's risk assessment in the program run behind the licence check.</summary>
    Public Class RiskAssessmentLinksRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Adds a sign collection with the sign gCartello titled sTitolo, builds the machine's technical file, opens its
        ''' VR2 as the archive does, adds a hazard, examines it as Applicabile, opens the Cartelli field of its risk
        ''' analysis in the field's tool window, selects the sign there, saves, closes and opens the VR2 again. Returns
        ''' the first hazard's code in the reopened tree, then the title of the field linked to a sign, the linked sign's
        ''' title and its master's GUID.
        ''' </summary>
        Public Function ChooseSignAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal gCartello As Guid, ByVal sTitolo As String) As String()
            Dim lisResult As New List(Of String)
            Dim gVR2 As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVR2))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(dsFT As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmTool As Form = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) {f}.Concat(AllControls(f).OfType(Of Form)())).OfType(Of frmToolARCampoEditing)().FirstOrDefault()
                    Dim ds As cemfuDataSet = If(frmDoc Is Nothing, Nothing, CType(frmDoc.ConsumerDataSource, cemfuDataSet))
                    Select Case iStep
                        Case 0
                            iStep = 1
                            ' A sign collection "Segnali" with the prohibition sign C1 as the sign window saves them, in the
                            ' program's language (the risk assessment's sign lists show the signs of its documents' language).
                            Using cn As New SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                For Each sql As String In {"INSERT INTO norCartello (GUID, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, NumerazioneInterna, NumerazioneInternaCopia, flCIPersonalizzato, Separatore, GruppoTematico, Localizzazione, Stato) VALUES (@r, 'CAP', 0, '1', 1, 2, 'Raccolta ''Segnali''', 1, 0, 0, '.', 'Segnali', @l, 'CRE')",
                                                           "INSERT INTO norCartello (GUID, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, NumerazioneInterna, NumerazioneInternaCopia, flCIPersonalizzato, Separatore, GruppoTematico, Localizzazione, Stato) VALUES (@c, 'CA2', 0, 'C1', 3, 4, @t, 2, 0, 1, '.', 'Segnali', @l, 'CRE')"}
                                    Using cmd As New SqlClient.SqlCommand(sql, cn)
                                        cmd.Parameters.AddWithValue("@r", Guid.NewGuid())
                                        cmd.Parameters.AddWithValue("@c", gCartello)
                                        cmd.Parameters.AddWithValue("@t", sTitolo)
                                        cmd.Parameters.AddWithValue("@l", If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant()))
                                        cmd.ExecuteNonQuery()
                                    End Using
                                Next
                            End Using
                            ' What the machine's property window does once a new machine is saved.
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(dsFT, gMacchina))
                            gVR2 = dsFT.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                            buAdd.ShowDropDown()
                            buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                        Case 2
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeFirst As Object = FirstHazard(tree)
                            If nodeFirst Is Nothing Then Return False
                            iStep = 3
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                        Case 3
                            ' The hazard's status button: Applicabile (the window's own command for mnuApp001).
                            iStep = 4
                            Assert.True(CBool(GetType(frmDocVRVR2).GetMethod("OnExecuteAppCommand", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmDoc, New Object() {frmDoc, New ExecuteUICommandCancelEventArgs("mnuApp001")})))
                        Case 4
                            ' The Cartelli field of the risk analysis, double-clicked: its tool window.
                            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.FirstOrDefault(Function(r) r.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo = "VR2" AndAlso r.Tipo = "CAR")
                            If rowCampo Is Nothing Then Return True
                            iStep = 5
                            frmDoc.ShowToolWindowARCampo(rowCampo.GUID)
                        Case 5
                            If frmTool Is Nothing Then Return False
                            Dim lv As ListView = CType(frmTool.Controls.Find("grdCollection", True).First(), ListView)
                            Dim itm As ListViewItem = lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(si) si.Text.Contains(sTitolo)))
                            If itm Is Nothing Then Return False
                            iStep = 6
                            lv.Focus()
                            itm.Selected = True
                            itm.Focused = True
                            ToolStripItemNamed(frmTool, "buSelect").PerformClick()
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 6
                            iStep = 7
                            frmDoc.Close()
                        Case 7
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 8
                            Open_()
                        Case 8
                            If frmDoc Is Nothing Then Return False
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeFirst As Object = FirstHazard(tree)
                            If nodeFirst Is Nothing Then Return False
                            lisResult.Add(nodeFirst.GetType().GetProperty("Tag").GetValue(nodeFirst).ToString())
                            For Each rel As cemfuDataSet.relARCampoCartelloRow In ds.relARCampoCartello
                                lisResult.AddRange({rel.docFTVRSchedaARCampoRow.Titolo, rel.norCartelloRow.Titolo, rel.norCartelloRow.GUIDP_norCartelloMaster.ToString()})
                            Next
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
