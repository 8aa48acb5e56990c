Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The user manual's attached file and the risk assessment on a user's own norm, opened again.</summary>
    Public Class MachineManualNormsTests

        ''' <summary>
        ''' Behind the licence check, a PDF attached to the machine's user manual (Manuale d'uso, Allega > Documento PDF)
        ''' and saved is described, when the technical file window is opened again, in a list of two readable columns,
        ''' Proprietà and Valore (the list layout "stats"), one row a detail, the file's name among them.
        ''' </summary>
        <Fact>
        Public Sub TheUserManualsAttachedFileIsListedUnderReadableColumnsWhenItIsOpenedAgain()
            Dim result As String() = RunBehindTheCheck(Of ManualNormsRun, String())("tMAFile", True, Function(run, cs, gMacchina) run.AttachToManualAndReopen(cs, gMacchina))
            Assert.Equal(New String() {"Proprietà|Valore", "False", "Nome del file|Manuale_pressa.pdf"}, result)
        End Sub

        ''' <summary>
        ''' Behind the licence check, in a risk assessment made on a user's norm, a hazard whose status is chosen from its
        ''' status button and whose risk analysis names the norm's requirement R1 (ticked in the Requisiti field's tool
        ''' window), saved, closed and opened again, shows the status chosen (the window reads a hazard's state 1 back as
        ''' Presente, which its status menu offers) and draws R1 in its Requisiti field (the card's field generator).
        ''' </summary>
        <Fact>
        Public Sub AHazardAssessedOnAUsersNormShowsItsStatusAndRequirementWhenItIsOpenedAgain()
            Dim result As String() = RunBehindTheCheck(Of ManualNormsRun, String())("tVXStatus", True, Function(run, cs, gMacchina) run.ChooseHazardStatusAndReopen(cs, gMacchina))
            Assert.Equal(New String() {"Presente", "Presente", "True"}, result)
        End Sub
    End Class

    ''' <summary>Works the technical file and risk assessment windows of the program run behind the licence check.</summary>
    Public Class ManualNormsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens the technical file window on the machine's Manuale d'uso as the archive does, attaches a PDF through the
        ''' resource bar and the file dialog, saves, closes and opens it again; returns the column texts of the attached
        ''' file's details list, whether it shows groups, and its row for the file name.
        ''' </summary>
        Public Function AttachToManualAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim sFile As String = IO.Path.Combine(NewTempFolder("tMAFilePdf"), "Manuale_pressa.pdf")
            IO.File.WriteAllText(sFile, "%PDF-1.4" & vbLf & "%%EOF" & vbLf)
            Dim gMA As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("FascicoloTecnico", gMacchina,
                                                                New Dictionary(Of String, Object) From {{Global.Jallavik.Framework.UI.FormManager.Enums.enDefaultParameters.SelectNode.ToString(), gMA}}))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocFT2 = Application.OpenForms.OfType(Of frmDocFT2)().FirstOrDefault(Function(f) f.Visible)
                    Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gMA = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "MA2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            Dim buNew As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buResourceNew"), ToolStripDropDownItem)
                            buNew.ShowDropDown()
                            ' The file dialog is modal: the timer goes on firing in its loop, and the next step works it.
                            buNew.DropDownItems("mnuAddResourcePDF").PerformClick()
                        Case 2
                            If dlg Is Nothing Then Return False
                            iStep = 3
                            AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                            AllControls(dlg).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                        Case 3
                            If dlg IsNot Nothing Then Return False
                            iStep = 4
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 4
                            iStep = 5
                            frmDoc.Close()
                        Case 5
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 6
                            Open_()
                        Case 6
                            Dim grd As ListView = If(frmDoc Is Nothing, Nothing, AllControls(frmDoc).OfType(Of ListView)().FirstOrDefault(Function(c) c.Name = "grdPro" AndAlso c.Visible))
                            If grd Is Nothing OrElse grd.Items.Count = 0 Then Return False
                            lisResult.Add(String.Join("|", grd.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text)))
                            lisResult.Add(grd.ShowGroups.ToString())
                            lisResult.Add(grd.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).FirstOrDefault(Function(s) s.StartsWith("Nome del file|")))
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Makes a risk assessment on a user's norm as the archive's Aggiungi valutazione does (the norm and its schema
        ''' chosen, OK), opens it as the archive does, adds a hazard, chooses its second status from the status button, ticks
        ''' the norm's requirement in the Requisiti field's tool window, saves, closes and opens it again; returns the status
        ''' chosen, the status shown for the hazard then, and whether its Requisiti field's cell draws something.
        ''' </summary>
        Public Function ChooseHazardStatusAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim gNorma As Guid = Guid.NewGuid(), gVX2 As Guid = Guid.Empty, gCR2 As Guid = Guid.Empty
            Using cn As New SqlClient.SqlConnection(sConnection)
                cn.Open()
                ' The norm and its requirement as the norm windows save them, with the norm's statistics row.
                For Each sql As String In {"INSERT INTO Norma (GUID, Tipo, CI, DS, Area, SYS, Localizzazione) VALUES (@n, 'B', 'EN-ISO-13849-1', 'Sistemi di comando', 'Comandi', 0, 'IT')",
                                           "INSERT INTO Statistiche (GUID, Tabella, ContatoreModifiche, ContatoreImportazioni, ContatoreEsportazioni) VALUES (@n, 'Norma', 0, 0, 0)",
                                           "INSERT INTO Requisito (GUID, GUIDP_Norma, CI, Titolo, Tipo, NodoSX, NodoDX, Scheda) VALUES (@r, @n, 'R1', 'Arresto di emergenza', 'REQ', 1, 2, 1)"}
                    Using cmd As New SqlClient.SqlCommand(sql, cn)
                        cmd.Parameters.AddWithValue("@n", gNorma)
                        cmd.Parameters.AddWithValue("@r", Guid.NewGuid())
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVX2, New Dictionary(Of String, Object) From {{"VR1.GUID", gCR2}}))
            Dim Status_ = Function(frmDoc As Form) CType(AllControls(frmDoc).OfType(Of Global.Jallavik.Macchine.Forms.UI.Bars.barGenericTreeNavigationToolStrip)().First().Items("buNodeStatus"), ToolStripDropDownItem)
            Dim Hazard_ = Function(frmDoc As Form) As Boolean
                              Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                              Dim node As Object = FirstHazard(tree)
                              If node IsNot Nothing Then tree.GetType().GetProperty("SelectedNode").SetValue(tree, node)
                              Return node IsNot Nothing
                          End Function
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(dsSchemi As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmPro As Form = Application.OpenForms.OfType(Of frmProFascicoloTecnico)().FirstOrDefault(Function(f) f.Visible)
                    Dim frmDoc As frmDocVRVR2 = Application.OpenForms.OfType(Of frmDocVRVR2)().FirstOrDefault(Function(f) f.Visible)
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
                            Dim comNorma As ComboBox = CType(frmPro.Controls.Find("comDocNorma", True).First(), ComboBox)
                            comNorma.Focus()
                            comNorma.SelectedValue = gNorma
                            Dim comSchema As ComboBox = CType(frmPro.Controls.Find("comGUID_SchemaVR", True).First(), ComboBox)
                            comSchema.Focus()
                            comSchema.SelectedIndex = 0
                            frmPro.ValidateChildren()
                            CType(frmPro.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 2
                            If frmPro IsNot Nothing Then Return False
                            iStep = 3
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT GUID FROM FascicoloTecnico WHERE GUIDP_Macchina = @m AND Tipo = 'VX2'", cn)
                                cmd.Parameters.AddWithValue("@m", gMacchina)
                                cn.Open()
                                gVX2 = CType(cmd.ExecuteScalar(), Guid)
                            End Using
                            gCR2 = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GetCR2FromVR2(gVX2)
                            Open_()
                        Case 3
                            If frmDoc Is Nothing Then Return False
                            iStep = 4
                            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                            buAdd.ShowDropDown()
                            buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                        Case 4
                            If Not Hazard_(frmDoc) Then Return False
                            iStep = 5
                        Case 5
                            iStep = 6
                            Status_(frmDoc).ShowDropDown()
                            lisResult.Add(Status_(frmDoc).DropDownItems("mnuApp001").Text)
                            Status_(frmDoc).DropDownItems("mnuApp001").PerformClick()
                        Case 6
                            ' The Requisiti field of the hazard's risk analysis, double-clicked: its tool window.
                            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.FirstOrDefault(Function(r) r.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo <> "SC2" AndAlso r.Tipo = "REQ")
                            If rowCampo Is Nothing Then Return False
                            iStep = 7
                            frmDoc.ShowToolWindowARCampo(rowCampo.GUID)
                        Case 7
                            Dim frmTool As Form = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) {f}.Concat(AllControls(f).OfType(Of Form)())).OfType(Of frmToolARCampoEditing)().FirstOrDefault()
                            Dim ctl As Object = If(frmTool Is Nothing, Nothing, frmTool.GetType().GetProperty("CurrentEditingControl").GetValue(frmTool))
                            Dim rowReq As cemfuDataSet.RequisitoRow = ds.Requisito.FirstOrDefault(Function(r) r.GUIDP_Norma = gNorma)
                            If ctl Is Nothing OrElse rowReq Is Nothing Then Return False
                            iStep = 8
                            ' The requirement's box ticked in the field's requirement tree (what the tree's box hands on).
                            ctl.GetType().GetMethod("OnSelectAndUnSelect", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {GetType(IList), GetType(Boolean)}, Nothing).Invoke(ctl, New Object() {New List(Of cemfuDataSet.RequisitoRow) From {rowReq}, True})
                        Case 8
                            iStep = 9
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 9
                            iStep = 10
                            frmDoc.Close()
                        Case 10
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 11
                            Open_()
                        Case 11
                            If frmDoc Is Nothing OrElse Not Hazard_(frmDoc) Then Return False
                            iStep = 12
                        Case 12
                            lisResult.Add(Status_(frmDoc).Text)
                            ' The Requisiti field draws its requirement in the analysis grid (the renderer its cells call).
                            Dim grdAR As Control = frmDoc.Controls.Find("grdAR", True).First()
                            Dim rowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = ds.docFTVRSchedaARCampo.First(Function(r) r.docFTVRSchedaARRow.docFTVRSchedaRow.Tipo <> "SC2" AndAlso r.Tipo = "REQ")
                            Dim renderer As [Delegate] = CType(grdAR.GetType().GetProperty("CellPaintRenderer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(grdAR), [Delegate])
                            Using bmp As New Drawing.Bitmap(300, 40), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                                lisResult.Add((renderer IsNot Nothing AndAlso CBool(renderer.DynamicInvoke(rowCampo, g, New Drawing.Rectangle(0, 0, 300, 40), DataGridViewElementStates.None, CType(grdAR, DataGridView).DefaultCellStyle))).ToString())
                            End Using
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
