Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>A machine's risk assessment by hazards (VR2) and its AS document, as a user works them.</summary>
    Public Class MachineVRASTests

        ''' <summary>
        ''' Behind the licence check, a hazard of the machine's VR2 marked Applicabile from its status button gets its risk
        ''' analysis; the sign "Vietato" chosen in its Cartelli field (double-clicked, the field's tool window) and saved is
        ''' drawn in the field when the VR2 is opened again: the field's row takes the height of a row of sign tiles.
        ''' </summary>
        <Fact>
        Public Sub ASignChosenInARiskAnalysisIsDrawnInItsFieldWhenTheAssessmentIsOpenedAgain()
            Assert.Equal(New String() {"Cartelli", "134"}, RunBehindTheCheck(Of VRASRun, String())("tVRSignShown", True, Function(run, cs, gMacchina) run.ChooseSignAndReadField(cs, gMacchina)))
        End Sub

        ''' <summary>
        ''' Behind the licence check, in the machine's VR2 Aggiungi > Pericolo adds hazard 1; with it selected, Aggiungi >
        ''' Pericolo again adds hazard 2 after it: the tree lists 1, 2 and, once saved, the database holds them in that order.
        ''' </summary>
        <Fact>
        Public Sub ASecondHazardAddedAfterTheFirstComesAfterIt()
            Assert.Equal(New String() {"1", "2", "1", "2"}, RunBehindTheCheck(Of VRASRun, String())("tVRSecondHazard", True, Function(run, cs, gMacchina) run.AddTwoHazards(cs, gMacchina)))
        End Sub

        ''' <summary>
        ''' Behind the licence check, a machine's AS document (AS2 on the directive's requirements, under the risk
        ''' assessments' chapter, as a database from an earlier version holds it) double-clicked in the archive opens in
        ''' the AS window, which shows its first requirement.
        ''' </summary>
        <Fact>
        Public Sub AnASDocumentDoubleClickedInTheArchiveOpensInTheASWindow()
            Assert.Equal(New String() {"frmDocAS", "AS2-001/000009 (Valutazione)", "Considerazioni generali"}, RunBehindTheCheck(Of VRASRun, String())("tASArchive", True, Function(run, cs, gMacchina) run.OpenASFromTheArchive(cs, gMacchina)))
        End Sub
    End Class

    ''' <summary>Works a machine's VR2 and the archive in the program run behind the licence check.</summary>
    Public Class VRASRun
        Inherits MachineProgramRun

        ''' <summary>Aggiungi > Pericolo of the VR2 window.</summary>
        Private Shared Sub AddHazard(ByVal frmDoc As Form)
            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
            buAdd.ShowDropDown()
            buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
        End Sub

        ''' <summary>
        ''' Adds a sign collection with the sign C1 "Vietato", builds the machine's technical file, opens its VR2 as the
        ''' archive does, adds a hazard, chooses Applicabile from its status button, double-clicks the Cartelli field,
        ''' selects the sign in the tool window, saves, closes and opens the VR2 again; returns the title of the field
        ''' and the height of its value row once the first hazard is selected.
        ''' </summary>
        Public Function ChooseSignAndReadField(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim gVR2 As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVR2))
            ' The value row below the title row of the Cartelli field in the risk analysis grid.
            Dim Field_ = Function(frmDoc As Form) As DataGridViewRow
                             Dim grd As DataGridView = CType(frmDoc.Controls.Find("grdAR", True).First(), DataGridView)
                             Dim rowTitle As DataGridViewRow = grd.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CStr(r.Cells(0).Value) = "Cartelli")
                             Return If(rowTitle Is Nothing, Nothing, grd.Rows(rowTitle.Index + 1))
                         End Function
            Dim Select_ = Function(frmDoc As Form) As Boolean
                              Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                              Dim nodeFirst As Object = FirstHazard(tree)
                              If nodeFirst IsNot Nothing Then tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                              Return nodeFirst IsNot Nothing
                          End Function
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(dsFT As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmTool As Form = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) {f}.Concat(AllControls(f).OfType(Of Form)())).OfType(Of frmToolARCampoEditing)().FirstOrDefault()
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Using cn As New SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                For Each sql As String In {"INSERT INTO norCartello (GUID, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, NumerazioneInterna, NumerazioneInternaCopia, flCIPersonalizzato, Separatore, GruppoTematico, Localizzazione, Stato) VALUES (@r, 'CAP', 0, '1', 1, 2, 'Raccolta ''Segnali''', 1, 0, 0, '.', 'Segnali', @l, 'CRE')",
                                                           "INSERT INTO norCartello (GUID, Tipo, SYS, CI, NodoSX, NodoDX, Titolo, NumerazioneInterna, NumerazioneInternaCopia, flCIPersonalizzato, Separatore, GruppoTematico, Localizzazione, Stato) VALUES (@c, 'CA2', 0, 'C1', 3, 4, 'Vietato', 2, 0, 1, '.', 'Segnali', @l, 'CRE')"}
                                    Using cmd As New SqlClient.SqlCommand(sql, cn)
                                        cmd.Parameters.AddWithValue("@r", Guid.NewGuid())
                                        cmd.Parameters.AddWithValue("@c", Guid.NewGuid())
                                        cmd.Parameters.AddWithValue("@l", If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant()))
                                        cmd.ExecuteNonQuery()
                                    End Using
                                Next
                            End Using
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(dsFT, gMacchina))
                            gVR2 = dsFT.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            AddHazard(frmDoc)
                        Case 2
                            If Not Select_(frmDoc) Then Return False
                            iStep = 3
                        Case 3
                            ' The hazard's status button: Applicabile.
                            iStep = 4
                            Dim buStatus As ToolStripDropDownItem = CType(CType(frmDoc.Controls.Find("barTitolo", True).First(), ToolStrip).Items("buNodeStatus"), ToolStripDropDownItem)
                            buStatus.ShowDropDown()
                            buStatus.DropDownItems("mnuApp001").PerformClick()
                        Case 4
                            ' The Cartelli field's value, double-clicked.
                            Dim rowField As DataGridViewRow = Field_(frmDoc)
                            If rowField Is Nothing Then Return False
                            iStep = 5
                            Dim cell As DataGridViewCell = rowField.Cells(0)
                            cell.DataGridView.CurrentCell = cell
                            GetType(DataGridViewCell).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cell, New Object() {New DataGridViewCellEventArgs(0, rowField.Index)})
                        Case 5
                            If frmTool Is Nothing Then Return False
                            Dim lv As ListView = CType(frmTool.Controls.Find("grdCollection", True).First(), ListView)
                            Dim itm As ListViewItem = lv.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(si) si.Text = "Vietato"))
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
                            If frmDoc Is Nothing OrElse Not Select_(frmDoc) Then Return False
                            iStep = 9
                        Case 9
                            Dim rowField As DataGridViewRow = Field_(frmDoc)
                            If rowField Is Nothing Then Return False
                            lisResult.Add(CStr(rowField.DataGridView.Rows(rowField.Index - 1).Cells(0).Value))
                            lisResult.Add(rowField.Height.ToString())
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Builds the machine's technical file, opens its VR2 as the archive does, adds a hazard, selects it, adds another
        ''' and saves; returns the hazards' codes as the tree lists them, then as the database orders them.
        ''' </summary>
        Public Function AddTwoHazards(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim gVR2 As Guid = Guid.Empty
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gVR2 = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR2").GUID
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVR2))
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            AddHazard(frmDoc)
                        Case 2
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeFirst As Object = FirstHazard(tree)
                            If nodeFirst Is Nothing Then Return False
                            iStep = 3
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                            AddHazard(frmDoc)
                        Case 3
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeParent As Object = FirstHazard(tree).GetType().GetProperty("Parent").GetValue(FirstHazard(tree))
                            Dim lisNodes As List(Of Object) = CType(nodeParent.GetType().GetProperty("Children").GetValue(nodeParent), IEnumerable).Cast(Of Object)().ToList()
                            If lisNodes.Count < 2 Then Return False
                            iStep = 4
                            lisResult.AddRange(lisNodes.Select(Function(n) n.GetType().GetProperty("Tag").GetValue(n).ToString()))
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 4
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT CI FROM norPericolo WHERE Tipo = 'PER' ORDER BY NodoSX", cn)
                                cn.Open()
                                Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                    While rdr.Read()
                                        lisResult.Add(rdr.GetString(0))
                                    End While
                                End Using
                            End Using
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Builds the machine's technical file, puts an AS2 document on the directive's requirements under its risk
        ''' assessments' chapter (after AR1 and AR2) and gives it, the machine, its project and company the statistics
        ''' rows that the archive lists them by, expands the archive down to it and double-clicks it; returns the
        ''' type and title of the window that opened and the title of the requirement it shows.
        ''' </summary>
        Public Function OpenASFromTheArchive(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim iStep As Integer = 0
            Using cn As New SqlClient.SqlConnection(sConnection)
                cn.Open()
                For Each sql As String In {"INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) SELECT GUID, 'Macchina', 0, 0, 0 FROM Macchina WHERE GUID = @m",
                                           "INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) SELECT GUIDP_Progetto, 'Progetto', 0, 0, 0 FROM Macchina WHERE GUID = @m",
                                           "INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) SELECT p.GUIDP_Azienda, 'Azienda', 0, 0, 0 FROM Progetto p INNER JOIN Macchina m ON m.GUIDP_Progetto = p.GUID WHERE m.GUID = @m"}
                    Using cmd As New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@m", gMacchina)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            Dim iDX As Integer = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "S30").NodoDX
                            Dim gAS As Guid = Guid.NewGuid()
                            Using cn As New SqlClient.SqlConnection(sConnection)
                                cn.Open()
                                For Each sql As String In {"UPDATE FascicoloTecnico SET NodoDX = NodoDX + 2 WHERE GUIDP_Macchina = @m AND NodoDX >= @x",
                                                           "UPDATE FascicoloTecnico SET NodoSX = NodoSX + 2 WHERE GUIDP_Macchina = @m AND NodoSX > @x",
                                                           "INSERT INTO FascicoloTecnico (GUID, GUIDP_Macchina, CI, Localizzazione, NodoSX, NodoDX, Revisione, Stato, Tipo) VALUES (@f, @m, 'AS2-001/000009', 'IT', @x, @x + 1, '00', 'CRE', 'AS2')",
                                                           "INSERT INTO docFTAS (GUID, GUID_Norma) VALUES (@f, 'e4dec147-5484-4515-8c5a-f87bd4d7ea0d')",
                                                           "INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) VALUES (@f, 'FascicoloTecnico', 0, 0, 0)"}
                                    Using cmd As New SqlClient.SqlCommand(sql, cn)
                                        cmd.Parameters.AddWithValue("@m", gMacchina)
                                        cmd.Parameters.AddWithValue("@x", iDX)
                                        cmd.Parameters.AddWithValue("@f", gAS)
                                        cmd.ExecuteNonQuery()
                                    End Using
                                Next
                            End Using
                        Case 1
                            ' The archive's tree, expanded down to the AS2 document's node, which is double-clicked.
                            Dim frmArc As Form = AllControls(frmMain).OfType(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmArchivio" AndAlso f.Text = "Archivio")
                            If frmArc Is Nothing Then Return False
                            Dim tree As Control = AllControls(frmArc).First(Function(c) c.GetType().Name = "TreeViewAdv")
                            Dim nodeAS As Object = FindNode(tree, Function(tag) tag.ToString().StartsWith("AS2-001"))
                            If nodeAS Is Nothing Then Return False
                            iStep = 2
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeAS)
                            Dim e As Object = Activator.CreateInstance(tree.GetType().Assembly.GetType("Aga.Controls.Tree.TreeNodeAdvMouseEventArgs"), New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                            e.GetType().GetProperty("Node").SetValue(e, nodeAS)
                            frmArc.GetType().GetMethod("tvStruttura_NodeMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frmArc, New Object() {tree, e})
                        Case 2
                            Dim frmDoc As Form = AllControls(frmMain).OfType(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso (TypeOf f Is frmDocAS OrElse f.GetType().Name = "frmDocFT2"))
                            If frmDoc Is Nothing Then Return False
                            lisResult.AddRange({frmDoc.GetType().Name, frmDoc.Text})
                            If TypeOf frmDoc Is frmDocAS Then lisResult.Add(frmDoc.Controls.Find("labTitolo", True).First().Text)
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
