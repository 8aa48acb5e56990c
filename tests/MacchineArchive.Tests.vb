Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's hazards and signs (Tools > Hazards / Signs, 015's frmDocPericolo and frmDocCartello),
    ''' started behind the licence check as MacchineMainWindowTests does, on the SQL Server stand-in.
    ''' </summary>
    Public Class MacchineArchiveTests

        ''' <summary>A hazard added to a new collection and titled in its window is listed again on reopening.</summary>
        <Fact>
        Public Sub AHazardTypedInItsWindowIsListedAgainOnReopening()
            Assert.Contains(ReopenedTitles("mnuToolManPericoli", "mnuNewPericoloInto", "Schiacciamento"), Function(s) s.EndsWith(" - Schiacciamento"))
        End Sub

        ''' <summary>A sign added to a new collection and titled in its window is listed again on reopening.</summary>
        <Fact>
        Public Sub ASignTypedInItsWindowIsListedAgainOnReopening()
            Assert.Contains(ReopenedTitles("mnuToolManCartelli", "mnuNewCartelloInto", "Vietato fumare"), Function(s) s.EndsWith(" - Vietato fumare"))
        End Sub

        ''' <summary>
        ''' Tools > Sections with two collections of one document each: the print's preparing step selects the document
        ''' of the collection chosen, not the other collection's.
        ''' </summary>
        <Fact>
        Public Sub PrintingACollectionSelectsOnlyItsOwnDocuments()
            Dim sResult As String() = RunBehindTheCheck(Of ArchiveRun, String())("tCollectionPrint", False, Function(run, cs, gMacchina) run.CollectionPrintFormula(cs))
            Assert.Contains(sResult(1), sResult(0))
            Assert.DoesNotContain(sResult(2), sResult(0))
        End Sub

        ''' <summary>A hazard added before the first hazard of a collection goes in just before it, not after it.</summary>
        <Fact>
        Public Sub AHazardAddedBeforeTheFirstOneGoesInJustBeforeIt()
            Assert.True(RunBehindTheCheck(Of ArchiveRun, Boolean)("tArchiveBefore", False, Function(run, cs, gMacchina) run.AddBefore(cs)))
        End Sub

        ''' <summary>
        ''' The archive finds the machine, then the node above it is selected and found in its turn: that node stays
        ''' selected, not the machine found before.
        ''' </summary>
        <Fact>
        Public Sub FindingTheSelectedNodeKeepsItSelected()
            Dim gResult As Guid() = RunBehindTheCheck(Of ArchiveRun, Guid())("tArchiveFind", True, Function(run, cs, gMacchina) run.FindSelectedAgain(cs, gMacchina))
            Assert.Equal(gResult(1), gResult(0))
        End Sub

        ''' <summary>Runs the program on a new database and returns the tree's texts of the window reopened from the menu.</summary>
        Private Shared Function ReopenedTitles(ByVal sMenu As String, ByVal sNewItem As String, ByVal sTitle As String) As String()
            Return RunBehindTheCheck(Of ArchiveRun, String())("tArchive", False, Function(run, cs, gMacchina) run.TypeSaveReopen(cs, sMenu, sNewItem, sTitle))
        End Function

    End Class

    ''' <summary>
    ''' Runs the machinery program in its own application domain from the start steps of CEMApp before and after the
    ''' licence check (as MainWindowRun does) and works a hazard or sign window opened from the Tools menu.
    ''' </summary>
    Public Class ArchiveRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Opens the window from the menu, adds a collection and an item into it, saves, selects the item, types its
        ''' title, saves, closes the window and opens it again; returns the texts of its tree then.
        ''' </summary>
        Public Function TypeSaveReopen(ByVal sConnection As String, ByVal sMenu As String, ByVal sNewItem As String, ByVal sTitle As String) As String()
            Dim lisTexts As New List(Of String)
            Dim app As CEMApp = StartBehindTheCheck(sConnection)
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(120)
            Dim tim As New System.Windows.Forms.Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is mdiMain)
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible Then Return
                            ' The window docked in the main window.
                            Dim frmDoc As Form = Forms(frmMain).FirstOrDefault(Function(f) f.Visible AndAlso (TypeOf f Is Global.Jallavik.Macchine.Forms.frmDocPericolo OrElse TypeOf f Is Global.Jallavik.Macchine.Forms.frmDocCartello))
                            Dim tv As TreeView = If(frmDoc Is Nothing, Nothing, CType(frmDoc.Controls.Find("tvStruttura", True).First(), TreeView))
                            If Now > dtEnd Then iStep = 9
                            Select Case iStep
                                Case 0, 3
                                    iStep += 1
                                    ItemNamed(frmMain, sMenu).PerformClick()
                                Case 1
                                    If frmDoc Is Nothing Then Return
                                    iStep = 2
                                    ' What New > Collection does once its name is typed in its input box.
                                    frmDoc.GetType().GetMethod("AggiungiRaccolta", New Type() {GetType(String)}).Invoke(frmDoc, New Object() {"Raccolta1"})
                                    DocItem(frmDoc, frmMain, sNewItem).PerformClick()
                                    DocItem(frmDoc, frmMain, "tbrSave").PerformClick()
                                Case 2
                                    iStep = 3
                                    tv.SelectedNode = tv.Nodes(tv.Nodes.Count - 1)
                                    CType(ItemNamed(frmDoc, "txtTitolo"), ToolStripTextBox).Text = sTitle
                                    DocItem(frmDoc, frmMain, "tbrSave").PerformClick()
                                    frmDoc.Close()
                                Case 4
                                    If frmDoc Is Nothing Then Return
                                    iStep = 9
                                    Dim walk As Action(Of TreeNodeCollection) = Nothing
                                    walk = Sub(nodes As TreeNodeCollection)
                                               For Each n As TreeNode In nodes
                                                   lisTexts.Add(n.Text)
                                                   walk(n.Nodes)
                                               Next
                                           End Sub
                                    walk(tv.Nodes)
                                Case 9
                                    tim.Stop()
                                    frmMain.Close()
                            End Select
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Assert.True(app.Login())
            app.WindowsFormApplicationLoop()
            tim.Dispose()
            Return lisTexts.ToArray()
        End Function

        ''' <summary>
        ''' Two collections of one document each in the database; opens Tools > Sections and runs the print's preparing
        ''' step of a report; returns the record selection set, the GUID of the chosen collection's document and the other's.
        ''' </summary>
        Public Function CollectionPrintFormula(ByVal sConnection As String) As String()
            Dim gRac() As Guid = {Guid.NewGuid(), Guid.NewGuid()}, gDoc() As Guid = {Guid.NewGuid(), Guid.NewGuid()}
            Using cn As New SqlClient.SqlConnection(sConnection)
                cn.Open()
                For i As Integer = 0 To 1
                    For Each sql As String In {"INSERT INTO Raccolta (GUID, Localizzazione, SYS, Stato, Tipo, Titolo) VALUES (@r, 'IT', 0, 'CRE', 'FT1', @t)",
                                               "INSERT INTO FascicoloTecnico (GUID, GUIDP_Raccolta, CI, Localizzazione, NodoSX, NodoDX, Stato, Tipo, Titolo) VALUES (@d, @r, '1', 'IT', 1, 2, 'CRE', 'USR', @t)"}
                        Using cmd As New SqlClient.SqlCommand(sql, cn)
                            cmd.Parameters.AddWithValue("@r", gRac(i))
                            cmd.Parameters.AddWithValue("@d", gDoc(i))
                            cmd.Parameters.AddWithValue("@t", "Raccolta " & i)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                Next
            End Using
            Dim sBefore As String = BaseApp.Localisation
            BaseApp.Localisation = "it"
            Dim sResult As String() = Nothing, iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As Global.Jallavik.Macchine.Datasets.cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc = Application.OpenForms.OfType(Of Global.Jallavik.Macchine.Forms.Documents.frmDocFT2Raccolta)().FirstOrDefault(Function(f) f.Visible)
                    If iStep = 0 Then
                        iStep = 1
                        Dim itm As ToolStripItem = CType(frmMain.GetType().GetProperty("mnuToolManSezioni", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frmMain), ToolStripItem)
                        frmMain.BeginInvoke(CType(Sub() itm.PerformClick(), MethodInvoker))
                        Return False
                    End If
                    If frmDoc Is Nothing OrElse Not frmDoc.isSync Then Return False
                    ' What choosing the first collection in the window's collection list hands on.
                    Dim drv As DataRowView = CType(frmDoc.ConsumerDataSource, Global.Jallavik.Macchine.Datasets.cemfuDataSet).Raccolta.DefaultView.Cast(Of DataRowView)().First(Function(v) CType(v("GUID"), Guid) = gRac(0))
                    CType(frmDoc, Global.Jallavik.Framework.UI.Menu.ISupportContextMenuClickAndOpening).OnExecuteUICommand(frmDoc, "comCollection", drv)
                    frmDoc.ReportManager.OnPreparingDataForReport("docFTR02")
                    sResult = {frmDoc.ReportManager.RecordSelectionFormula, gDoc(0).ToString(), gDoc(1).ToString()}
                    Return True
                End Function)
            BaseApp.Localisation = sBefore
            Return sResult
        End Function

        ''' <summary>
        ''' Opens the hazards window, adds a collection and a hazard into it, then a hazard before that one, and saves;
        ''' returns whether the node just before the first hazard is the new one.
        ''' </summary>
        Public Function AddBefore(ByVal sConnection As String) As Boolean
            Dim boRes As Boolean = False
            Dim app As CEMApp = StartBehindTheCheck(sConnection)
            Dim iStep As Integer = 0, dtEnd As Date = Now.AddSeconds(120)
            Dim tim As New System.Windows.Forms.Timer With {.Interval = 1000}
            Dim inv As New Control()
            inv.CreateControl()
            AddHandler tim.Tick,
                Sub()
                    inv.BeginInvoke(CType(
                        Sub()
                            Dim frmMain As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is mdiMain)
                            For Each dlg As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso (f.Text.StartsWith("11690 ") OrElse f.Text.StartsWith("11691 "))).ToList()
                                CType(dlg.Controls.Find(If(dlg.Text.StartsWith("11691 "), "buButton0", "buButton1"), True).First(), Button).PerformClick()
                            Next
                            If frmMain Is Nothing OrElse Not frmMain.Visible Then Return
                            Dim frmDoc As Form = Forms(frmMain).FirstOrDefault(Function(f) f.Visible AndAlso TypeOf f Is Global.Jallavik.Macchine.Forms.frmDocPericolo)
                            If Now > dtEnd Then iStep = 9
                            Select Case iStep
                                Case 0
                                    iStep = 1
                                    ItemNamed(frmMain, "mnuToolManPericoli").PerformClick()
                                Case 1
                                    If frmDoc Is Nothing Then Return
                                    iStep = 9
                                    Dim tv As TreeView = CType(frmDoc.Controls.Find("tvStruttura", True).First(), TreeView)
                                    frmDoc.GetType().GetMethod("AggiungiRaccolta", New Type() {GetType(String)}).Invoke(frmDoc, New Object() {"Raccolta1"})
                                    DocItem(frmDoc, frmMain, "mnuNewPericoloInto").PerformClick()
                                    ' The hazard just added is the tree's only node.
                                    Dim lisOld As List(Of TreeNode) = tv.Nodes.Cast(Of TreeNode)().ToList()
                                    Dim nFirst As TreeNode = lisOld.Last()
                                    tv.SelectedNode = nFirst
                                    DocItem(frmDoc, frmMain, "mnuNewPericoloBefore").PerformClick()
                                    boRes = nFirst.PrevNode IsNot Nothing AndAlso Not lisOld.Contains(nFirst.PrevNode)
                                    DocItem(frmDoc, frmMain, "tbrSave").PerformClick()
                                Case 9
                                    tim.Stop()
                                    frmMain.Close()
                            End Select
                        End Sub, MethodInvoker))
                End Sub
            tim.Start()
            Assert.True(app.Login())
            app.WindowsFormApplicationLoop()
            tim.Dispose()
            Return boRes
        End Function

        ''' <summary>
        ''' Finds the machine in the archive (EnsureVisibleInTree), selects the node above it and finds that one; returns
        ''' the GUIDs of the node then selected and of the node above the machine.
        ''' </summary>
        Public Function FindSelectedAgain(ByVal sConnection As String, ByVal gMacchina As Guid) As Guid()
            Using cn As New SqlClient.SqlConnection(sConnection)
                cn.Open()
                ' The archive lists the company, project and machine that have their Statistiche rows.
                For Each sTable As String In {"Azienda", "Progetto", "Macchina"}
                    Using cmd As New SqlClient.SqlCommand(String.Format("INSERT INTO Statistiche (GUID, Tabella, dtCreazione, dtModifica) SELECT GUID, @t, @d, @d FROM {0}", sTable), cn)
                        cmd.Parameters.AddWithValue("@t", sTable)
                        cmd.Parameters.AddWithValue("@d", Now)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Dim gResult As Guid() = Nothing
            RunProgram(sConnection,
                Function(ds As Global.Jallavik.Macchine.Datasets.cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmArc As Global.Jallavik.Macchine.Core.frmArchivio = Application.OpenForms.OfType(Of Global.Jallavik.Macchine.Core.frmArchivio)().First(Function(f) f.Text = "Archivio")
                    Dim tree As Object = frmArc.Controls.Find("tvStruttura", True).First()
                    Dim GuidOf = Function(n As Object) CType(n.Tag, Global.Jallavik.Macchine.Core.UI.Tree.BaseNode).GUID
                    ' The archive's nodes opened, as a user opens them, then the machine found.
                    Dim lisNodes As New List(Of Object) From {tree.Root}
                    For k As Integer = 0 To 20
                        If k >= lisNodes.Count Then Exit For
                        lisNodes(k).Expand()
                        lisNodes.AddRange(CType(lisNodes(k).Children, IEnumerable).Cast(Of Object)())
                    Next
                    frmArc.EnsureVisibleInTree("Macchina", gMacchina, False, False)
                    tree.SelectedNode = tree.SelectedNode.Parent
                    Dim gAbove As Guid = GuidOf(tree.SelectedNode)
                    frmArc.EnsureVisibleInTree("Progetto", gAbove, False, False)
                    gResult = {GuidOf(tree.SelectedNode), gAbove}
                    Return True
                End Function)
            Return gResult
        End Function

        Private Shared Function Forms(ByVal ctl As Control) As IEnumerable(Of Form)
            Dim lis As New List(Of Form)
            For Each c As Control In ctl.Controls
                If TypeOf c Is Form Then lis.Add(CType(c, Form))
                lis.AddRange(Forms(c))
            Next
            Return lis
        End Function

        ''' <summary>The item of that name on the window's bars and their menus (at any depth of its controls).</summary>
        ' A docked document's main bar is merged into the main window's (mdiMain.ReMerge): its items are found there.
        Private Shared Function DocItem(ByVal frmDoc As Form, ByVal frmMain As Form, ByVal sName As String) As ToolStripItem
            Return If(ItemNamed(frmDoc, sName), ItemNamed(frmMain, sName))
        End Function

        Private Shared Function ItemNamed(ByVal ctl As Control, ByVal sName As String) As ToolStripItem
            For Each c As Control In ctl.Controls
                Dim itm As ToolStripItem = If(TypeOf c Is ToolStrip, ItemNamed(CType(c, ToolStrip).Items, sName), ItemNamed(c, sName))
                If itm IsNot Nothing Then Return itm
            Next
            Return Nothing
        End Function

        Private Shared Function ItemNamed(ByVal items As ToolStripItemCollection, ByVal sName As String) As ToolStripItem
            For Each itm As ToolStripItem In items
                If itm.Name = sName Then Return itm
                Dim itmIn As ToolStripItem = If(TypeOf itm Is ToolStripDropDownItem, ItemNamed(CType(itm, ToolStripDropDownItem).DropDownItems, sName), Nothing)
                If itmIn IsNot Nothing Then Return itmIn
            Next
            Return Nothing
        End Function

    End Class

End Namespace
