Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machinery program's technical-file documents (015's risk-assessment windows).</summary>
    Public Class MacchineDocumentsTests

        ''' <summary>
        ''' The hazard-based risk assessment (VR2) offers its card bar the default signer and role of a card, which the
        ''' card helpers that it shares with the requirement-based one (frmDocVRVR1.CardHelpers.vb) take from the VR2 document
        ''' the window holds before they fall back to the current user.
        ''' </summary>
        <Fact>
        Public Sub TheHazardRiskAssessmentSignsItsCardsWithItsOwnSignerAndRole()
            ' The program runs in an application domain of its own: its statics (BaseApp.Current) are not the other tests'.
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDocuments", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As DocumentsRun = CType(domain.CreateInstanceAndUnwrap(GetType(DocumentsRun).Assembly.FullName, GetType(DocumentsRun).FullName), DocumentsRun)
                Assert.Equal(New String() {"Mario Rossi", "Responsabile sicurezza"}, run.DefaultSignerAndRole(" Mario Rossi ", "Responsabile sicurezza"))
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub


        ''' <summary>
        ''' A card's date cleared in the card bar of either risk-assessment window (VR1 by requirement, VR2 by hazard)
        ''' leaves the card with no date.
        ''' </summary>
        <Fact>
        Public Sub ACardDateClearedInTheCardBarLeavesTheCardWithNoDate()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMCardDate", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As DocumentsRun = CType(domain.CreateInstanceAndUnwrap(GetType(DocumentsRun).Assembly.FullName, GetType(DocumentsRun).FullName), DocumentsRun)
                Assert.Equal(New Boolean() {True, True}, run.ClearCardDate())
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub

        ''' <summary>
        ''' Behind the licence check (the program's start steps before and after it, on the SQL Server stand-in), a
        ''' machine on 2006/42/CE gets its technical file from its CE-marking process; its risk assessment (VR2) opens
        ''' from the window manager as the archive opens it, Aggiungi > Pericolo adds a hazard whose description is
        ''' typed and saved; the window closed and opened again shows the hazard with its description.
        ''' </summary>
        <Fact>
        Public Sub AHazardAddedToAMachinesRiskAssessmentIsThereWhenItIsOpenedAgain()
            Dim hazards As String() = RunBehindTheCheck(Of DocumentsRun, String())("tVRHazard", True, Function(run, cs, gMacchina) run.AddHazardAndReopen(cs, gMacchina, "Schiacciamento tra stampo e pressa"))
            Assert.Equal(2, hazards.Length)
            Assert.Equal("1", hazards(0))
            Assert.Contains("Schiacciamento tra stampo e pressa", hazards(1))
        End Sub

        ''' <summary>
        ''' A machine's declaration of conformity (DC3, as the archive opens it) with a place typed and saved; the window
        ''' closed and opened again shows the place.
        ''' </summary>
        <Fact>
        Public Sub ADeclarationOfConformityTypedAndSavedIsThereWhenItIsOpenedAgain()
            Assert.Equal("Bologna", RunBehindTheCheck(Of DocumentsRun, String)("tDCPlace", True, Function(run, cs, gMacchina) run.TypeDeclarationPlaceAndReopen(cs, gMacchina, "Bologna")))
        End Sub
    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps that set up its windows (Start and proInit of CEMApp, which come
    ''' before the licence check), or those before and after the check, in its own application domain, and works one of
    ''' its document windows there.
    ''' </summary>
    Public Class DocumentsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Creates the VR2 window on a VR2 document with that signer and role and asks it, as its card bar does, for a
        ''' card's default signer and role.
        ''' </summary>
        Public Function DefaultSignerAndRole(ByVal sFirma As String, ByVal sMansione As String) As String()
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))

            Dim ds As New cemfuDataSet()
            Dim rowVR2 As cemfuDataSet.docFTVRRow = ds.docFTVR.NewdocFTVRRow()
            rowVR2.GUID = Guid.NewGuid()
            rowVR2.Firma = sFirma
            rowVR2.Mansione = sMansione
            ds.docFTVR.AdddocFTVRRow(rowVR2)

            Using frm As New frmDocVRVR2()
                GetType(frmDocVR).GetProperty("SelectedVR2").SetValue(frm, rowVR2)
                Dim execute As MethodInfo = GetType(frmDocVRVR2).GetMethod("OnExecuteSchedaCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                Dim eFirma As New ExecuteUICommandCancelEventArgs("FirmaSchedaDefault")
                Dim eMansione As New ExecuteUICommandCancelEventArgs("MansioneSchedaDefault")
                Assert.True(CBool(execute.Invoke(frm, New Object() {frm, eFirma})))
                Assert.True(CBool(execute.Invoke(frm, New Object() {frm, eMansione})))
                Return New String() {CStr(eFirma.Value), CStr(eMansione.Value)}
            End Using
        End Function


        ''' <summary>
        ''' In the VR1 and the VR2 window, a dated card is the selected one and its bar's date is cleared (Date.MinValue, as
        ''' the bar reports no date); the bar's DataScheda command is run as the bar runs it. Returns, per window, whether
        ''' the card's date is then null.
        ''' </summary>
        Public Function ClearCardDate() As Boolean()
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))

            Dim lisResult As New List(Of Boolean)
            For Each frm As Form In New Form() {New frmDocVRVR1(), New frmDocVRVR2()}
                Using frm
                    Dim ds As New cemfuDataSet()
                    Dim rowCard As cemfuDataSet.docFTVRSchedaRow = ds.docFTVRScheda.NewdocFTVRSchedaRow()
                    rowCard.GUID = Guid.NewGuid()
                    rowCard.dtScheda = New Date(2024, 5, 20)
                    ds.docFTVRScheda.AdddocFTVRSchedaRow(rowCard)
                    frm.GetType().GetField("rowSelectedCard", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, rowCard)
                    Dim bar As Object = frm.GetType().GetField("barScheda", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
                    bar.GetType().GetProperty("DataScheda").SetValue(bar, Date.MinValue)
                    Dim execute As MethodInfo = frm.GetType().GetMethod("OnExecuteSchedaCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Assert.True(CBool(execute.Invoke(frm, New Object() {frm, New ExecuteUICommandCancelEventArgs("DataScheda")})))
                    lisResult.Add(rowCard.IsdtSchedaNull())
                End Using
            Next
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Starts the program on the database of the connection string behind the licence check (as the main window
        ''' test does), has it build the machine's technical file, opens its VR2 as the archive does, adds a hazard
        ''' through the window's Aggiungi menu, types its description, saves, closes and opens it again; returns the
        ''' hazards' codes in the reopened window and, last, the first hazard's description shown there.
        ''' </summary>
        Public Function AddHazardAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sDescrizione As String) As String()
            Dim lisResult As New List(Of String)
            Dim gVR2 As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTVR.VR2", gVR2))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocVRVR2 AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            ' What the machine's property window does once a new machine is saved: the technical file
                            ' from the machine's CE-marking process.
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gVR2 = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "VR2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            Dim buAdd As ToolStripDropDownItem = CType(ToolStripItemNamed(frmDoc, "buTreeAdd"), ToolStripDropDownItem)
                            buAdd.ShowDropDown()
                            buAdd.DropDownItems("mnuAddPERAfter").PerformClick()
                        Case 2, 6
                            ' The hazards' tree (the TreeViewAdv inside the window's tree control of the same name).
                            Dim tree As Control = frmDoc.Controls.Find("tvStruttura", True).Last()
                            Dim nodeFirst As Object = FirstHazard(tree)
                            If nodeFirst Is Nothing Then Return False
                            tree.GetType().GetProperty("SelectedNode").SetValue(tree, nodeFirst)
                            If iStep = 6 Then
                                Dim nodeParent As Object = nodeFirst.GetType().GetProperty("Parent").GetValue(nodeFirst)
                                For Each n As Object In CType(nodeParent.GetType().GetProperty("Children").GetValue(nodeParent), IEnumerable)
                                    lisResult.Add(n.GetType().GetProperty("Tag").GetValue(n).ToString())
                                Next
                            End If
                            iStep += 1
                        Case 3
                            iStep = 4
                            Dim txt As Control = AllControls(frmDoc).First(Function(c) c.GetType().Name = "ExtendedRichTextBox" AndAlso c.Visible)
                            txt.Focus()
                            txt.Text = sDescrizione
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 4
                            iStep = 5
                            frmDoc.Close()
                        Case 5
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 6
                            Open_()
                        Case 7
                            lisResult.Add(AllControls(frmDoc).First(Function(c) c.GetType().Name = "ExtendedRichTextBox" AndAlso c.Visible).Text)
                            Return True
                    End Select
                    Return False
                End Function)
            Return lisResult.ToArray()
        End Function

        ''' <summary>
        ''' Opens the machine's DC3 as the archive does, types the place, saves, closes and opens it again; returns the
        ''' place shown in the reopened window.
        ''' </summary>
        Public Function TypeDeclarationPlaceAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sLuogo As String) As String
            Return TypeSaveReopen(sConnection, gMacchina, "DC3", "DOCFTDC.DC3", "frmDocDC",
                Sub(frmDoc)
                    Dim txt As Control = frmDoc.Controls.Find("txtLuogo", True).First()
                    txt.Focus()
                    txt.Text = sLuogo
                End Sub,
                Function(frmDoc) {frmDoc.Controls.Find("txtLuogo", True).First().Text})(0)
        End Function
    End Class

End Namespace
