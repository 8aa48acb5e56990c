Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>
    ''' More of the machinery program's technical-file documents, behind the licence check as MacchineDocumentsTests
    ''' begins: the CE plate (MC2), a requirement of the requirement-based risk assessment (VR1), the properties window of a new document and an external document in the technical file window.
    ''' </summary>
    Public Class MachineDocumentsMoreTests

        ''' <summary>
        ''' A machine's CE plate (MC2, as the archive opens it) with its plate data, signer and one datum typed and
        ''' saved; the window closed and opened again shows them, its data list by Dato and Valore, and its machine
        ''' page the machine it belongs to.
        ''' </summary>
        <Fact>
        Public Sub ACEPlateTypedAndSavedIsThereWhenItIsOpenedAgain()
            Dim result As String() = RunBehindTheCheck(Of MoreDocumentsRun, String())("tMC2Plate", True, Function(run, cs, gMacchina) run.TypePlateAndReopen(cs, gMacchina, "Pressa idraulica 400 t", "Mario Rossi"))
            Assert.Equal(New String() {"Pressa idraulica 400 t", "Mario Rossi", "MAC-01", "Dato|Valore", "Pressione massima=400 bar"}, result)
        End Sub

        ''' <summary>
        ''' A new CE plate added to a machine's technical file (the archive's Aggiungi targa) with its code left empty
        ''' is refused with the program's message 12360 naming the code; with a code it is saved as a row of its own,
        ''' and the risk assessment schemas that the window lists (loaded before the new row) stay as they were.
        ''' </summary>
        <Fact>
        Public Sub ANewDocumentWithoutItsCodeIsRefusedAndWithItIsSaved()
            Dim result As String() = RunBehindTheCheck(Of MoreDocumentsRun, String())("tFTRequired", True, Function(run, cs, gMacchina) run.NewPlateWithoutAndWithCode(cs, gMacchina, "MC2-002"))
            Assert.Equal(3, result.Length)
            Assert.StartsWith("12360 ", result(0))
            Assert.Contains("Indicare il codice del fascicolo tecnico.", result(0))
            Assert.Equal("MC2-002", result(1))
            Assert.Equal("2", result(2))
        End Sub

        ''' <summary>
        ''' In the technical file window an external document added after Manuale d'uso (Aggiungi > Documento), given
        ''' a code and a title and a PDF file attached (Allega > Documento PDF...), saved, is there with its file when
        ''' the window is opened again; the machine's other documents keep their places (AR1 stays in its section).
        ''' </summary>
        <Fact>
        Public Sub AnExternalDocumentAttachedToTheTechnicalFileIsThereWhenItIsOpenedAgain()
            Dim result As String() = RunBehindTheCheck(Of MoreDocumentsRun, String())("tFTExternal", True, Function(run, cs, gMacchina) run.AttachExternalDocumentAndReopen(cs, gMacchina, "EXT-01", "Scheda tecnica motore"))
            Assert.Equal(New String() {"EXT-01 - Scheda tecnica motore", "PDF", "Scheda_tecnica.pdf", "AR1-001/000001"}, result)
        End Sub

        ''' <summary>
        ''' A machine's requirement-based risk assessment (VR1, as the archive opens it) on 2006/42/CE, whose
        ''' requirements the database ships: a requirement marked Applicabile from its status button and saved is
        ''' Applicabile when the window is opened again, and its card is saved.
        ''' </summary>
        <Fact>
        Public Sub ARequirementMarkedApplicableIsApplicableWhenTheRiskAssessmentIsOpenedAgain()
            Dim result As String() = RunBehindTheCheck(Of MoreDocumentsRun, String())("tVR1Requirement", True, Function(run, cs, gMacchina) run.MarkRequirementApplicableAndReopen(cs, gMacchina))
            Assert.Equal(New String() {"Applicabile", "1"}, result)
        End Sub
    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps before and after the licence check (never the check) in its own
    ''' application domain, has it build the machine's technical file as the machine's window does, and works one
    ''' window from a timer while the program's own loop runs.
    ''' </summary>
    Public Class MoreDocumentsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens the machine's MC2 as the archive does, types the plate data (Documento) and the signer
        ''' (Fabbricante), adds a datum of the plate (Aggiungi), saves, closes and opens it again; returns the plate
        ''' data and signer shown then, the machine code on its Macchina page, the columns of the data list and the
        ''' datum as saved.
        ''' </summary>
        Public Function TypePlateAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sDati As String, ByVal sFirma As String) As String()
            Dim lisResult As New List(Of String)
            Dim gMC As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTMC", gMC))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmDocMC" AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gMC = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "MC2").GUID
                            Open_()
                        Case 1, 4
                            If frmDoc Is Nothing Then Return False
                            Dim txtDati As Control = frmDoc.Controls.Find("txtFascicoloTecnicoDS", True).First()
                            Dim txtFirma As Control = frmDoc.Controls.Find("txtFirma", True).First()
                            If iStep = 4 Then
                                Dim grdDati As ListView = CType(frmDoc.Controls.Find("grdDati", True).First(), ListView)
                                lisResult.AddRange({txtDati.Text, txtFirma.Text, frmDoc.Controls.Find("txtCI", True).First().Text,
                                                    String.Join("|", grdDati.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text))})
                                Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT Dato + '=' + Valore FROM docFTMCDato WHERE GUIDP_docFTMC = @d", cn)
                                    cmd.Parameters.AddWithValue("@d", gMC)
                                    cn.Open()
                                    lisResult.Add(CStr(cmd.ExecuteScalar()))
                                End Using
                                Return True
                            End If
                            iStep = 10
                            txtDati.Focus()
                            txtDati.Text = sDati
                            ' The signer is on the Fabbricante page, as a user reaches it.
                            CType(frmDoc.Controls.Find("T1", True).First(), TabControl).SelectedIndex = 1
                            txtFirma.Focus()
                            txtFirma.Text = sFirma
                            ' A datum of the plate, from its own modal window (the timer goes on firing in its loop).
                            ToolStripItemNamed(frmDoc, "buAddDato").PerformClick()
                        Case 10
                            Dim frmDato As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmToolMCDato AndAlso f.Visible)
                            If frmDato Is Nothing Then Return False
                            iStep = 11
                            frmDato.Controls.Find("comDato", True).First().Text = "Pressione massima"
                            frmDato.Controls.Find("txtValore", True).First().Text = "400 bar"
                            CType(frmDato.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 11
                            If Application.OpenForms.Cast(Of Form)().Any(Function(f) TypeOf f Is frmToolMCDato AndAlso f.Visible) Then Return False
                            iStep = 2
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 2
                            iStep = 3
                            frmDoc.Close()
                        Case 3
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 4
                            Open_()
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Opens the machine's technical file window as the archive does, adds a document after Manuale d'uso, types
        ''' its code and title, attaches a PDF through the file dialog, saves, closes and opens the window again;
        ''' returns the text of the document's node then, the type and file name of its attachment as saved, and the
        ''' first document under the window's risk assessment section.
        ''' </summary>
        Public Function AttachExternalDocumentAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sCI As String, ByVal sTitolo As String) As String()
            Dim lisResult As New List(Of String)
            Dim sFile As String = IO.Path.Combine(NewTempFolder("tFTExternalFile"), "Scheda_tecnica.pdf")
            IO.File.WriteAllText(sFile, "%PDF-1.4" & vbLf & "1 0 obj<</Type/Catalog>>endobj" & vbLf & "trailer<</Root 1 0 R>>" & vbLf & "%%EOF" & vbLf)
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("FascicoloTecnico", gMacchina))
            Dim Node_ = Function(tv As TreeView, sText As String) As TreeNode
                            Dim lisNodes As New List(Of TreeNode)(tv.Nodes.Cast(Of TreeNode)())
                            For k As Integer = 0 To 200
                                If k >= lisNodes.Count Then Exit For
                                If lisNodes(k).Text.StartsWith(sText) Then Return lisNodes(k)
                                lisNodes.AddRange(lisNodes(k).Nodes.Cast(Of TreeNode)())
                            Next
                            Return Nothing
                        End Function
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmDocFT2" AndAlso f.Visible)
                    Dim tv As TreeView = If(frmDoc Is Nothing, Nothing, CType(frmDoc.Controls.Find("tvStruttura", True).First(), TreeView))
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            tv.SelectedNode = Node_(tv, "Manuale d'uso")
                            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                            buAdd.ShowDropDown()
                            buAdd.DropDownItems("mnuAddUSRAfter").PerformClick()
                        Case 2
                            iStep = 3
                            tv.SelectedNode = Node_(tv, "Nuovo documento")
                            CType(ToolStripItemNamed(frmDoc, "txtCI"), ToolStripTextBox).Text = sCI
                            CType(ToolStripItemNamed(frmDoc, "txtTitolo"), ToolStripTextBox).Text = sTitolo
                            Dim buNew As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buResourceNew"), ToolStripDropDownItem)
                            buNew.ShowDropDown()
                            ' The file dialog is modal: the timer goes on firing in its loop, and the next step works it.
                            buNew.DropDownItems("mnuAddResourcePDF").PerformClick()
                        Case 3
                            Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible)
                            If dlg Is Nothing Then Return False
                            iStep = 4
                            AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                            AllControls(dlg).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                        Case 4
                            If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible) Then Return False
                            iStep = 5
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 5
                            iStep = 6
                            frmDoc.Close()
                        Case 6
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 7
                            Open_()
                        Case 7
                            If frmDoc Is Nothing Then Return False
                            Dim nodeDoc As TreeNode = Node_(tv, sCI)
                            lisResult.Add(If(nodeDoc Is Nothing, Nothing, nodeDoc.Text))
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT fraBLOB.Tipo, docFTEsterno.PercorsoRisorsa FROM FascicoloTecnico INNER JOIN docFTEsterno ON docFTEsterno.GUID = FascicoloTecnico.GUID INNER JOIN fraBLOB ON fraBLOB.GUID = docFTEsterno.GUIDF_fraBLOB WHERE FascicoloTecnico.GUIDP_Macchina = @m AND FascicoloTecnico.CI = @c", cn)
                                cmd.Parameters.AddWithValue("@m", gMacchina)
                                cmd.Parameters.AddWithValue("@c", sCI)
                                cn.Open()
                                Using rdr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                                    If rdr.Read() Then lisResult.AddRange({rdr.GetString(0), IO.Path.GetFileName(rdr.GetString(1))})
                                End Using
                            End Using
                            Dim nodeSection As TreeNode = Node_(tv, "Valutazioni dei rischi RESS")
                            lisResult.Add(If(nodeSection Is Nothing OrElse nodeSection.Nodes.Count = 0, Nothing, nodeSection.Nodes(0).Text))
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Opens the machine's VR1 as the archive does (the directive's shipped requirements), selects requirement 1.3,
        ''' chooses Applicabile from its status button, saves, closes and opens it again;
        ''' returns the requirement's status shown then and its card's Applicabile as saved.
        ''' </summary>
        Public Function MarkRequirementApplicableAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim lisResult As New List(Of String)
            Dim gVR1 As Guid = Guid.Empty
            ' The directive's essential requirement 1.3 (Misure di protezione contro i pericoli meccanici), as the database ships it.
            Dim gRequisito As New Guid("3f6419ec-9a5d-48d1-9ed3-f60701d7a683")
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR1", gVR1))
            ' The requirement's node in the window's tree (the TreeViewAdv inside the control of that name).
            Dim Select_ = Function(frmDoc As Form) As Boolean
                              Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                              Dim node As Object = FindNode(tree, Function(tag) tag.ToString().Contains("1.3"))
                              If node IsNot Nothing Then tree.GetType().GetProperty("SelectedNode").SetValue(tree, node)
                              Return node IsNot Nothing
                          End Function
            Dim Status_ = Function(frmDoc As Form) As ToolStripDropDownItem
                              Return CType(CType(frmDoc.Controls.Find("barTitolo", True).First(), ToolStrip).Items("buNodeStatus"), ToolStripDropDownItem)
                          End Function
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocVRVR1 AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gVR1 = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR1").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing OrElse Not Select_(frmDoc) Then Return False
                            iStep = 2
                        Case 2
                            iStep = 3
                            Status_(frmDoc).ShowDropDown()
                            Status_(frmDoc).DropDownItems("mnuApp001").PerformClick()
                        Case 3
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
                            If frmDoc Is Nothing OrElse Not Select_(frmDoc) Then Return False
                            iStep = 7
                        Case 7
                            lisResult.Add(Status_(frmDoc).Text)
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT docFTVRScheda.Applicabile FROM docFTVRScheda INNER JOIN relVRSchedaRequisito ON relVRSchedaRequisito.GUIDP_VRScheda = docFTVRScheda.GUID WHERE relVRSchedaRequisito.GUID_Requisito = @r", cn)
                                cmd.Parameters.AddWithValue("@r", gRequisito)
                                cn.Open()
                                lisResult.Add(Convert.ToString(cmd.ExecuteScalar()))
                            End Using
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Opens the properties window of a new MC2 of the machine as the archive's Aggiungi targa does, empties
        ''' its code and presses OK: returns the message shown (its title and text); then types the code, presses OK
        ''' and returns the code of the MC2 row saved with it and how many of the two shipped schemas are still SC2.
        ''' </summary>
        Public Function NewPlateWithoutAndWithCode(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sCI As String) As String()
            Dim lisResult As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmPro As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmProFascicoloTecnico AndAlso f.Visible)
                    Dim frmMsg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmMsgBox" AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            ' A modal window: the timer goes on firing in its loop, and the next steps work it.
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs("FascicoloTecnico",
                                New Dictionary(Of String, Object) From {{"GUIDP", gMacchina}, {"Tipo", "MC2"}}))
                        Case 1, 3
                            If frmPro Is Nothing OrElse frmMsg IsNot Nothing Then Return False
                            Dim txtCI As Control = frmPro.Controls.Find("txtCI", True).First()
                            txtCI.Focus()
                            txtCI.Text = If(iStep = 1, String.Empty, sCI)
                            iStep += 1
                            CType(frmPro.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 2
                            If frmMsg Is Nothing Then Return False
                            iStep = 3
                            lisResult.Add(frmMsg.Text & " " & frmMsg.Controls.Find("labPrompt", True).First().Text)
                            CType(frmMsg.Controls.Find("buButton0", True).First(), Button).PerformClick()
                        Case 4
                            If frmPro IsNot Nothing Then Return False
                            Using cn As New SqlClient.SqlConnection(sConnection), cmd As New SqlClient.SqlCommand("SELECT CI FROM FascicoloTecnico WHERE Tipo = 'MC2' AND GUIDP_Macchina = @m AND CI = @c", cn)
                                cmd.Parameters.AddWithValue("@m", gMacchina)
                                cmd.Parameters.AddWithValue("@c", sCI)
                                cn.Open()
                                lisResult.Add(CStr(cmd.ExecuteScalar()))
                                ' The risk assessment schemas the window lists stay as they were.
                                cmd.CommandText = "SELECT COUNT(*) FROM FascicoloTecnico WHERE Tipo = 'SC2' AND GUID IN (@s1, @s2)"
                                cmd.Parameters.AddWithValue("@s1", New Guid("d86c011d-1276-4bfa-a021-73d92913f4cf"))
                                cmd.Parameters.AddWithValue("@s2", New Guid("e0bfb465-461a-43ef-ba58-8bd838cdc10e"))
                                lisResult.Add(CStr(cmd.ExecuteScalar()))
                            End Using
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function
    End Class

End Namespace
