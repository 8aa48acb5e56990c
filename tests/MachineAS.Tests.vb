Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's AS document (015's frmDocAS, a requirement-by-requirement analysis of a norm, kept in
    ''' docFTAS) and the conditions dialog (005's frmToolConds) reached from its tool window.
    ''' </summary>
    Public Class MachineASTests

        ''' <summary>
        ''' Behind the licence check (the program's start steps before and after it, on the SQL Server stand-in), a machine's
        ''' AS document on a norm with one requirement, as a database holds it, opens from the window manager by its key and
        ''' shows the requirement's assessment (its operating condition); the requirement set Applicabile, its type A norms
        ''' typed, Salva; the window closed and opened again shows the norms, and its tool window opens beside it.
        ''' </summary>
        <Fact>
        Public Sub AnASDocumentTypedAndSavedIsThereWhenItIsOpenedAgain()
            RunBehindTheCheck(Of MachineASRun, Boolean)("tASNorme", True,
                Function(run, cs, gMacchina)
                    ' A norm with one requirement and the machine's AS document on that norm (its technical file row and
                    ' its docFTAS row), the requirement's card with one assessment and its operating condition.
                    Dim gAS As Guid = Guid.NewGuid()
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Dim gNorma As Guid = Guid.NewGuid(), gRequisito As Guid = Guid.NewGuid(), gScheda As Guid = Guid.NewGuid()
                        For Each sql As String In {"INSERT INTO Norma (GUID, Tipo, CI, DS, SYS) VALUES (@n, 'TEB', 'EN_ISO_13849', 'Sistemi di comando', 0)",
                                                   "INSERT INTO Requisito (GUID, GUIDP_Norma, CI, Titolo, DS, Tipo, NodoSX, NodoDX, Scheda) VALUES (@r, @n, 'R1', 'Requisito uno', 'Primo requisito', 'REQ', 1, 2, 1)",
                                                   "INSERT INTO FascicoloTecnico (GUID, GUIDP_Macchina, CI, Localizzazione, NodoSX, NodoDX, Revisione, Stato, Tipo) VALUES (@f, @m, 'AS2-001/000001', 'IT', 1, 2, '00', 'CRE', 'AS2')",
                                                   "INSERT INTO docFTAS (GUID, GUID_Norma) VALUES (@f, @n)",
                                                   "INSERT INTO docFTASScheda (GUID, GUIDP_DOC, GUID_Requisito, Applicabile) VALUES (@c, @f, @r, 1)",
                                                   "INSERT INTO docFTASSchedaVR (GUID, GUIDP_SchedaAS, CI, Condizioni) VALUES (@v, @c, 'VRQ-001', 'Pressatura')"}
                            Using cmd As New SqlClient.SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@m", gMacchina)
                                cmd.Parameters.AddWithValue("@n", gNorma)
                                cmd.Parameters.AddWithValue("@r", gRequisito)
                                cmd.Parameters.AddWithValue("@c", gScheda)
                                cmd.Parameters.AddWithValue("@v", Guid.NewGuid())
                                cmd.Parameters.AddWithValue("@f", gAS)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    Dim result As String() = run.TypeNormsAndReopen(cs, gAS, "EN ISO 12100")

                    Assert.Equal(New String() {"Pressatura", "Applicabile", "EN ISO 12100", "tool"}, result)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT NormeA FROM docFTASScheda WHERE GUIDP_DOC = @f", cn)
                            cmd.Parameters.AddWithValue("@f", gAS)
                            Assert.Equal("EN ISO 12100", CStr(cmd.ExecuteScalar()))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

        ''' <summary>
        ''' The conditions dialog (Modifica condizioni... of the AS tool window): Aggiungi adds an entry, what is typed
        ''' becomes that entry, and the list the dialog hands back holds it.
        ''' </summary>
        <Fact>
        Public Sub AConditionTypedInTheConditionsDialogIsKept()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMConds", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As MachineASRun = CType(domain.CreateInstanceAndUnwrap(GetType(MachineASRun).Assembly.FullName, GetType(MachineASRun).FullName), MachineASRun)
                Assert.Equal("Normale; Pressatura", run.AddCondition("Normale", "Pressatura"))
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps (those before the licence check and those after it) in an application
    ''' domain of its own and works its AS document window there.
    ''' </summary>
    Public Class MachineASRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens the AS document as the window manager opens it by key, sets the first requirement Applicabile, types
        ''' its type A norms, saves, closes and opens it again; returns "Pressatura" when the assessment grid first shows that
        ''' condition, the requirement's applicability and norms shown in the reopened window, then "tool" once its tool
        ''' window (Proprietà) is open and of a usable size.
        ''' </summary>
        Public Function TypeNormsAndReopen(ByVal sConnection As String, ByVal gAS As Guid, ByVal sNorme As String) As String()
            Dim lisResult As New List(Of String)
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTAS", gAS))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As frmDocAS = Application.OpenForms.OfType(Of frmDocAS)().FirstOrDefault(Function(f) f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Open_()
                        Case 1
                            ' The first requirement is selected as the window opens: its status button, Applicabile.
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            Dim grd As DataGridView = AllControls(frmDoc).OfType(Of DataGridView)().First(Function(g) g.Rows.Count > 1)
                            If CStr(grd.Rows(1).Cells(0).Value).Contains("Pressatura") Then lisResult.Add("Pressatura")
                            CType(ToolStripItemNamed(frmDoc, "buApp"), ToolStripDropDownItem).DropDownItems("mnuApp001").PerformClick()
                        Case 2
                            iStep = 3
                            Dim txt As Control = frmDoc.Controls.Find("txtNormeA", True).First()
                            txt.Focus()
                            txt.Text = sNorme
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 3
                            iStep = 4
                            frmDoc.Close()
                        Case 4
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 5
                            Open_()
                        Case 5
                            If frmDoc Is Nothing Then Return False
                            iStep = 6
                            lisResult.Add(ToolStripItemNamed(frmDoc, "buApp").Text)
                            lisResult.Add(frmDoc.Controls.Find("txtNormeA", True).First().Text)
                            frmDoc.ShowProperties(0)
                        Case 6
                            Dim frmTool As Form = Application.OpenForms.OfType(Of frmToolVREditing)().FirstOrDefault(Function(f) f.Visible AndAlso f.Height > 100)
                            If frmTool IsNot Nothing Then lisResult.Add("tool")
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Opens the conditions dialog on a list holding one condition (the program's start steps that set up its
        ''' windows come first), presses Aggiungi, types the new condition and presses OK; returns the dialog's list as
        ''' it hands it back.
        ''' </summary>
        Public Function AddCondition(ByVal sFirst As String, ByVal sNew As String) As String
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))
            Using frm As New Global.Jallavik.Macchine.Core.frmToolConds()
                frm.Source = New List(Of String) From {sFirst}
                frm.Show()
                Application.DoEvents()
                CType(frm.Controls.Find("buAdd", True).First(), Button).PerformClick()
                Dim txt As Control = frm.Controls.Find("txtCurrent", True).First()
                txt.Focus()
                txt.Text = sNew
                CType(frm.Controls.Find("buOK", True).First(), Button).PerformClick()
                Application.DoEvents()
                Return frm.SourceString
            End Using
        End Function
    End Class

End Namespace
