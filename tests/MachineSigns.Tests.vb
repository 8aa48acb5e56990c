Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's signs (Strumenti > Cartelli, 015's frmDocCartello), worked behind the licence check on the
    ''' SQL Server stand-in as a user does.
    ''' </summary>
    Public Class MachineSignsTests

        ''' <summary>
        ''' A sign made with Nuovo cartello dopo in a new collection takes the code and title typed next, without first
        ''' clicking it: after Salva and reopening it is listed as 'S1 - Mio cartello' (it was saved as '2', no title).
        ''' </summary>
        <Fact>
        Public Sub ANewSignKeepsTheCodeAndTitleTypedNext()
            Dim sTexts As String() = RunBehindTheCheck(Of SignsRun, String())("tSigns", False, Function(run, cs, g) run.NewSignTypedSavedReopened(cs))
            Assert.Contains("S1 - Mio cartello", sTexts)
        End Sub

        ''' <summary>
        ''' Nuovo cartello prima, with the second of two new signs selected, puts the new sign between them (it went before
        ''' the first).
        ''' </summary>
        <Fact>
        Public Sub ASignAddedBeforeGoesJustBeforeTheSelectedOne()
            Dim sCodes As String() = RunBehindTheCheck(Of SignsRun, String())("tSignsBefore", False, Function(run, cs, g) run.SignAddedBefore(cs))
            Assert.Equal({"S1", "S3", "S2"}, sCodes.Skip(1).ToArray())
        End Sub

        ''' <summary>
        ''' Strumenti > Sposta in > B, with sign S1 of collection A checked, moves it: B's tree then shows it (no sign was
        ''' moved, as the list switched to B first and dropped the checked signs).
        ''' </summary>
        <Fact>
        Public Sub ACheckedSignMovesToAnotherCollection()
            Dim sCodes As String() = RunBehindTheCheck(Of SignsRun, String())("tSignsMove", False, Function(run, cs, g) run.CheckedSignMoved(cs))
            Assert.Contains("S1", sCodes)
        End Sub

    End Class

    ''' <summary>Runs the program in its own application domain and works its sign window.</summary>
    Public Class SignsRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens Strumenti > Cartelli, adds a collection and a sign after the last node, types its code and title, saves,
        ''' closes the window and opens it again from the menu; returns the texts of its tree then.
        ''' </summary>
        Public Function NewSignTypedSavedReopened(ByVal sConnection As String) As String()
            Dim sTexts As String() = Nothing
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().Concat(AllControls(frmMain).OfType(Of Form)()).FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Forms.frmDocCartello AndAlso f.Visible)
                    Select Case iStep
                        Case 0, 3
                            If iStep = 3 AndAlso frmDoc IsNot Nothing Then Return False
                            iStep += 1
                            MenuItem(frmMain, "mnuToolManCartelli").PerformClick()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            ' What Nuova raccolta does once its name is typed in its input box.
                            frmDoc.GetType().GetMethod("AggiungiRaccolta", New Type() {GetType(String)}).Invoke(frmDoc, New Object() {"Segnali"})
                            MenuItem(frmDoc, "mnuNewCartelloAfter").PerformClick()
                            ToolStripItemNamed(frmDoc, "txtCodice").Text = "S1"
                            ToolStripItemNamed(frmDoc, "txtTitolo").Text = "Mio cartello"
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 2
                            iStep = 3
                            frmDoc.Close()
                        Case 4
                            If frmDoc Is Nothing Then Return False
                            sTexts = CType(frmDoc.Controls.Find("tvStruttura", True).First(), TreeView).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
                            Return True
                    End Select
                    Return False
                End Function)
            Return sTexts
        End Function

        ''' <summary>
        ''' In a new collection of Strumenti > Cartelli adds S1 and S2 with Nuovo cartello dopo, then S3 with Nuovo cartello
        ''' prima, and saves; returns the codes heading the tree's texts.
        ''' </summary>
        Public Function SignAddedBefore(ByVal sConnection As String) As String()
            Dim sCodes As String() = Nothing
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().Concat(AllControls(frmMain).OfType(Of Form)()).FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Forms.frmDocCartello AndAlso f.Visible)
                    If sCodes IsNot Nothing Then Return True
                    If frmDoc Is Nothing Then MenuItem(frmMain, "mnuToolManCartelli").PerformClick() : Return False
                    frmDoc.GetType().GetMethod("AggiungiRaccolta", New Type() {GetType(String)}).Invoke(frmDoc, New Object() {"Segnali"})
                    For Each sCode As String In {"S1", "S2", "S3"}
                        MenuItem(frmDoc, If(sCode = "S3", "mnuNewCartelloBefore", "mnuNewCartelloAfter")).PerformClick()
                        ToolStripItemNamed(frmDoc, "txtCodice").Text = sCode
                    Next
                    sCodes = CType(frmDoc.Controls.Find("tvStruttura", True).First(), TreeView).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text.Split(" "c)(0)).ToArray()
                    ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                    Return False
                End Function)
            Return sCodes
        End Function

        ''' <summary>
        ''' Adds collections B and A, then sign S1 in A; checks it, moves it to B and answers Sì; returns the codes heading
        ''' the tree's texts then.
        ''' </summary>
        Public Function CheckedSignMoved(ByVal sConnection As String) As String()
            Dim sCodes As String() = Nothing
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().Concat(AllControls(frmMain).OfType(Of Form)()).FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Forms.frmDocCartello AndAlso f.Visible)
                    Dim lisDlg As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.GetType().Name = "frmMsgBox").ToList()
                    lisDlg.ForEach(Sub(dlg) CType(dlg.Controls.Find("buButton0", True).First(), Button).PerformClick())
                    If frmDoc Is Nothing Then MenuItem(frmMain, "mnuToolManCartelli").PerformClick() : Return False
                    Dim tv As TreeView = CType(frmDoc.Controls.Find("tvStruttura", True).First(), TreeView)
                    iStep += 1
                    If iStep = 1 Then
                        For Each sName As String In {"B", "A"}
                            frmDoc.GetType().GetMethod("AggiungiRaccolta", New Type() {GetType(String)}).Invoke(frmDoc, New Object() {sName})
                        Next
                        MenuItem(frmDoc, "mnuNewCartelloAfter").PerformClick()
                        ToolStripItemNamed(frmDoc, "txtCodice").Text = "S1"
                        tv.Nodes(1).Checked = True
                        Dim itm As ToolStripItem = MenuItem(frmDoc, "mnuToolsMoveToB")
                        frmDoc.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                    ElseIf iStep > 3 AndAlso lisDlg.Count = 0 Then
                        sCodes = tv.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text.Split(" "c)(0)).ToArray()
                        ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Return True
                    End If
                    Return False
                End Function)
            Return sCodes
        End Function

        ''' <summary>The item of that name on the window's bars or in their menus, at any depth.</summary>
        Private Shared Function MenuItem(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
            Dim walk As Func(Of ToolStripItemCollection, IEnumerable(Of ToolStripItem)) = Nothing
            walk = Function(items) items.Cast(Of ToolStripItem)().SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripDropDownItem, walk(CType(i, ToolStripDropDownItem).DropDownItems), {})))
            Return AllControls(ctl).OfType(Of ToolStrip)().SelectMany(Function(ts) walk(ts.Items)).First(Function(i) i.Name = sName)
        End Function
    End Class

End Namespace
