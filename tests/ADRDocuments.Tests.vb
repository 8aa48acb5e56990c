Imports System.Data.Entity
Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' ADR's documents from its main window, behind the licence check: the program's own start steps before and
    ''' after the check (Program.CreateDatabaseFromScript, Start, proInit, proConnect, Login, the main window), never
    ''' the check itself.
    ''' </summary>
    Public Class ADRDocumentsTests

        ''' <summary>The open window of type T: a dialog, or a window docked in the main window.</summary>
        Friend Shared Function FindForm(Of T As Form)(main As Form) As T
            Dim frm = Application.OpenForms.OfType(Of T)().FirstOrDefault()
            If frm IsNot Nothing Then Return frm
            Dim stack As New Stack(Of Control)({main})
            While stack.Count > 0
                Dim c = stack.Pop()
                If TypeOf c Is T Then Return CType(c, T)
                For Each child As Control In c.Controls
                    stack.Push(child)
                Next
            End While
            Return Nothing
        End Function

        ''' <summary>The first item of that name on the tool bars and menus of a window.</summary>
        Friend Shared Function FindItem(frm As Control, sName As String) As ToolStripItem
            Dim stack As New Stack(Of Control)({frm})
            While stack.Count > 0
                Dim c = stack.Pop()
                If TypeOf c Is ToolStrip Then
                    Dim items As New Stack(Of ToolStripItem)(CType(c, ToolStrip).Items.Cast(Of ToolStripItem)())
                    While items.Count > 0
                        Dim it = items.Pop()
                        If it.Name = sName Then Return it
                        If TypeOf it Is ToolStripDropDownItem Then
                            For Each sub1 As ToolStripItem In CType(it, ToolStripDropDownItem).DropDownItems
                                items.Push(sub1)
                            Next
                        End If
                    End While
                End If
                For Each child As Control In c.Controls
                    stack.Push(child)
                Next
            End While
            Return Nothing
        End Function

        ''' <summary>
        ''' The program's start steps less the licence check, on databases made from the shipped scripts (SQLite, as the
        ''' README's registry value asks), with a company of its own; then the main window, as WindowsFormApplicationLoop
        ''' makes it.
        ''' </summary>
        Friend Shared Function StartBehindTheCheck(gAzienda As Guid) As mdiMain
            Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
            Assert.True(app.Start(New String() {}))
            app.ShowSplashScreen = False

            ' The databases made from the shipped scripts, on SQLite as the README's registry value asks
            Dim sFolder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources")
            System.Data.SQLite.SQLiteConnection.ClearAllPools()
            IO.File.Delete(IO.Path.Combine(sFolder, "adrdata.sqlite"))
            IO.File.Delete(IO.Path.Combine(sFolder, "adrman.sqlite"))
            Program.CreateDatabaseFromScript(ADRApp.DATA_DB_KEY)
            Program.CreateDatabaseFromScript(ADRApp.MAIN_DB_KEY)
            For Each sKey In {ADRApp.DATA_DB_KEY, ADRApp.MAIN_DB_KEY}
                app.ConnectionMan(sKey).DatabaseType = enDBMSTypes.SQLite
                Assert.True(app.ConnectionMan(sKey).SaveToRegistry())
            Next
            ' As StartWindowsFormApplication sets them before the check: the users of ADR's own events, the renderer of its pages
            app.EventMan.UseFrameworkUsers = False
            Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper))
            Dim fnStep = Function(sName As String) CBool(GetType(ADRApp).GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(app, Nothing))
            Assert.True(fnStep("proInit"))
            Assert.True(fnStep("proConnect"))
            Assert.True(fnStep("Login"))

            ' The company the documents belong to
            Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                adr.Azienda.Add(New Azienda With {.GUID = gAzienda, .NomeImpresa = "Trasporti Prova"})
                adr.SaveChanges()
            End Using

            Dim main As New mdiMain
            Global.Jallavik.Framework.UI.clThreadSafeCalls.MainForm = main
            app.EventMan.OwnerForm = main
            main.Show()
            Application.DoEvents()
            Return main
        End Function

        <Fact>
        Public Sub NewCalculationFromTheMainWindowComputesThePointsOfItsRows()
            ' ADR's own application is the running one while the test lasts; the other tests' one stands aside
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            ' So is the window manager that the main window takes (with its handlers), for the other tests' windows
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            ' The properties dialog of the new calculation: its company, then OK, as the user does
            Dim tmrDialog As New Timer With {.Interval = 500}
            Dim gAzienda As Guid = Guid.NewGuid()
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim pro = Application.OpenForms.OfType(Of Global.Jallavik.ADR.Forms.Properties.frmProDoc)().FirstOrDefault()
                    If pro Is Nothing OrElse Not pro.Visible Then Return
                    tmrDialog.Stop()
                    Assert.Equal("ESE", CType(pro, Object).Current.Tipo)
                    CType(pro, Object).Current.GUIDP_Azienda = gAzienda
                    CType(pro, ISupportContextMenuClick).OnExecuteUICommand(pro.Controls.Find("buOk", True)(0), "buOk", Nothing)
                End Sub
            Try
                main = StartBehindTheCheck(gAzienda)
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)

                ' File > New calculation: its properties (type ESE, a code of its own) are saved, then the document opens
                tmrDialog.Start()
                FindItem(main, "mnuFileNewCalcolo").PerformClick()
                Application.DoEvents()
                Dim doc = FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocEsenzione)(main)
                Assert.NotNull(doc)
                Assert.StartsWith("ESE/", doc.Controls.Find("txtCI", True)(0).Text)

                ' Two rows of its own, from the ONU selector that the rows' Add button opens: UN 1830 (transport
                ' category 2, 3 points a kg) 100 kg, UN 1202 (category 3, 1 point a litre) 400 l
                FindItem(doc, "tbrRowAdd").PerformClick()
                Dim tool = FindForm(Of Global.Jallavik.ADR.Forms.Tools.frmToolONUSelector)(main)
                Assert.NotNull(tool)
                Dim grdONU = CType(tool.Controls.Find("grdONU", True)(0), ucGrdONU)
                For Each row In {Tuple.Create("1830", "Solido", "100"), Tuple.Create("1202", "Liquido", "400")}
                    grdONU.CI = row.Item1
                    grdONU.WhereADD = String.Empty
                    Assert.True(grdONU.Filter())
                    Dim grdList = CType(grdONU.Controls.Find("grdList", True)(0), DataGridView)
                    grdList.CurrentCell = grdList.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                    Dim cboStato = CType(tool.Controls.Find("StatoFisico", True)(0), ComboBox)
                    cboStato.SelectedIndex = cboStato.FindStringExact(row.Item2)
                    tool.Controls.Find("QTA", True)(0).Text = row.Item3
                    Dim tbrAdd = FindItem(tool, "tbrAddONU")
                    Assert.True(tbrAdd.Enabled, "UN " & row.Item1 & " selected")
                    tbrAdd.PerformClick()
                    Application.DoEvents()
                Next

                ' The points of each row (quantity times the coefficient of its category) and the result
                Dim rows = CType(doc, Object).Current.Doc.DocEsenzione
                Dim r1830 = CType(rows, IEnumerable(Of DocEsenzione)).Single(Function(d) d.ONU = "1830")
                Dim r1202 = CType(rows, IEnumerable(Of DocEsenzione)).Single(Function(d) d.ONU = "1202")
                Assert.Equal(100D, r1830.QTA.Value)
                Assert.Equal(300D, r1830.QTACalc.Value)
                Assert.Equal("kg", r1830.UMCI)
                Assert.Equal(400D, r1202.QTA.Value)
                Assert.Equal(400D, r1202.QTACalc.Value)
                ' Two categories: the points add up, 700 of at most 1000
                Assert.Equal("700", doc.Controls.Find("txtQTATot", True)(0).Text)
                Assert.Equal("In esenzione parziale per quantità limitate", doc.Controls.Find("labEsenzione", True)(0).Text)

                ' Saved by the window's own Save, the rows are stored with their points
                Assert.True(CType(doc, IDataCRUDOperations).UpdateItem())
                Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                    Dim gDoc As Guid = CType(doc, Object).Current.Doc.GUID
                    Assert.Equal(700D, adr.DocEsenzione.Where(Function(d) d.GUIDP_Doc = gDoc AndAlso d.Selezionato Is Nothing).Single().QTACalc.Value)
                    Assert.Equal(2, adr.DocEsenzione.Count(Function(d) d.GUIDP_Doc = gDoc AndAlso d.Selezionato IsNot Nothing))
                End Using
            Finally
                tmrDialog.Dispose()
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        <Fact>
        Public Sub NewWasteFromTheMainWindowClassifiesTheWasteAndMakesItsSheet()
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            Dim gAzienda As Guid = Guid.NewGuid()
            ' What the wizard showed at each step, read once it is closed
            Dim lstSteps As New List(Of String)
            Dim sStatoFisico As String = Nothing
            ' The classification wizard, as the user works it: the waste code, its physical state and main hazard,
            ' then the substance; the sheet can be made only once all of them are chosen
            Dim tmrDialog As New Timer With {.Interval = 500}
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim wiz = Application.OpenForms.OfType(Of Global.Jallavik.ADR.Forms.Wizards.frmCALVIVANClass)().FirstOrDefault()
                    If wiz Is Nothing OrElse Not wiz.Visible Then Return
                    tmrDialog.Stop()
                    Try
                        Dim uClass = wiz.Controls.Find("uClass", True)(0)
                        Dim buNewDocRifiuto = wiz.Controls.Find("buNewDocRifiuto", True)(0)
                        Dim grdCALVIVAN = CType(uClass.Controls.Find("grdCALVIVAN", True)(0), ucGrdCALVIVAN)
                        grdCALVIVAN.CI = "060101"
                        grdCALVIVAN.WhereADD = String.Empty
                        lstSteps.Add("CALVIVAN " & grdCALVIVAN.Filter() & " " & grdCALVIVAN.RowCount)
                        Dim comStato = CType(uClass.Controls.Find("comStatoFisicoCALVIVAN", True)(0), ComboBox)
                        ' The second physical state (liquid), in the program's language
                        comStato.SelectedIndex = 1
                        sStatoFisico = comStato.Text
                        Dim comCara = CType(uClass.Controls.Find("comCara", True)(0), ComboBox)
                        comCara.SelectedIndex = comCara.FindString("HP8")
                        lstSteps.Add("before the substance " & buNewDocRifiuto.Enabled)
                        ' UN 1830 has no special provisions: an empty cell of the list
                        Dim grdONU = CType(uClass.Controls.Find("grdONU", True)(0), ucGrdONU)
                        grdONU.CI = "1830"
                        grdONU.WhereADD = String.Empty
                        lstSteps.Add("ONU " & grdONU.Filter())
                        lstSteps.Add("with the substance " & buNewDocRifiuto.Enabled)
                        CType(wiz, Object).Current.GUIDP_Azienda = gAzienda
                    Finally
                        CType(wiz, ISupportContextMenuClick).OnExecuteUICommand(wiz.Controls.Find("buNewDocRifiuto", True)(0), "buNewDocRifiuto", Nothing)
                        If wiz.Visible Then wiz.Close()
                    End Try
                End Sub
            ' A message the program shows on the way is read and closed, so that a failing step fails the test
            Dim tmrMessage As New Timer With {.Interval = 500}
            AddHandler tmrMessage.Tick,
                Sub()
                    For Each msg In Application.OpenForms.OfType(Of frmMsgBox)().Where(Function(f) f.Visible).ToList()
                        lstSteps.Add("message " & String.Join(" ", msg.Controls.Find("labPrompt", True).Select(Function(c) c.Text)))
                        msg.Close()
                    Next
                End Sub
            Try
                main = StartBehindTheCheck(gAzienda)
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)

                ' Tool bar > New waste: the wizard classifies it and saves its sheet, which then opens
                tmrDialog.Start()
                tmrMessage.Start()
                FindItem(main, "tbrNewRifiuto").PerformClick()
                Application.DoEvents()
                Assert.Equal("CALVIVAN True 1|before the substance False|ONU True|with the substance True", String.Join("|", lstSteps))
                Dim doc = FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocScheda)(main)
                Assert.NotNull(doc)

                ' The sheet is stored under its type, with a code made of it, and what the wizard chose
                Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                    Dim scheda = adr.DocScheda.Include(Function(d) d.Doc).Single()
                    Assert.Equal("CALVIVAN", scheda.Doc.Tipo)
                    Assert.StartsWith("CALVIVAN/", scheda.Doc.CI)
                    Assert.Equal(gAzienda, scheda.Doc.GUIDP_Azienda)
                    Assert.Equal("060101", scheda.CALVIVAN)
                    Assert.Equal("1830", scheda.ONU)
                    Assert.NotEmpty(sStatoFisico)
                    Assert.Equal(sStatoFisico, scheda.StatoFisico)
                    Assert.Equal("HP8", scheda.CaraPericolo)
                End Using
            Finally
                tmrDialog.Dispose()
                tmrMessage.Dispose()
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        <Fact>
        Public Sub NewAnnualReportOpensOnItsPages()
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            Dim gAzienda As Guid = Guid.NewGuid()
            Dim gConsulente As Guid = Guid.NewGuid()
            ' The properties of the new report: its company, its adviser and its date, then OK, as the user does
            Dim tmrDialog As New Timer With {.Interval = 500}
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim pro = Application.OpenForms.OfType(Of Global.Jallavik.ADR.Forms.Properties.frmProDoc)().FirstOrDefault()
                    If pro Is Nothing OrElse Not pro.Visible Then Return
                    tmrDialog.Stop()
                    CType(pro, Object).Current.GUIDP_Azienda = gAzienda
                    CType(pro, Object).Current.GUIDP_Consulente = gConsulente
                    CType(pro, Object).Current.dtDoc = Date.Today
                    CType(pro, ISupportContextMenuClick).OnExecuteUICommand(pro.Controls.Find("buOk", True)(0), "buOk", Nothing)
                    If pro.Visible Then pro.Close()
                End Sub
            Try
                main = StartBehindTheCheck(gAzienda)
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
                Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                    adr.Consulente.Add(New Consulente With {.GUID = gConsulente, .Cognome = "Verdi", .Nome = "Anna"})
                    adr.SaveChanges()
                End Using

                ' A new annual report, as the archive's New item opens it: its properties, then its window
                tmrDialog.Start()
                Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DocRelazione.RAA"))
                Application.DoEvents()
                Dim doc = FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocRelazione)(main)
                Assert.NotNull(doc)

                ' Its tree lists the report's pages; the first, boxes A and B, shows the company and the adviser
                Dim stack As New Stack(Of Control)({doc})
                Dim tv As Aga.Controls.Tree.TreeViewAdv = Nothing
                While stack.Count > 0 AndAlso tv Is Nothing
                    Dim c = stack.Pop()
                    tv = TryCast(c, Aga.Controls.Tree.TreeViewAdv)
                    For Each child As Control In c.Controls
                        stack.Push(child)
                    Next
                End While
                Dim lstPages As New List(Of Aga.Controls.Tree.TreeNodeAdv)
                Dim nodes As New Queue(Of Aga.Controls.Tree.TreeNodeAdv)({tv.Root})
                While nodes.Count > 0
                    Dim n = nodes.Dequeue()
                    n.Expand()
                    If TypeOf n.Tag Is Global.Jallavik.ADR.Core.UI.Tree.Nodes.NodeFolder Then lstPages.Add(n)
                    For Each child In n.Children
                        nodes.Enqueue(child)
                    Next
                End While
                Dim nRiquadri = lstPages.First(Function(n) CType(n.Tag, Global.Jallavik.ADR.Core.UI.Tree.BaseNode).GroupName = "DocRelazioneRiquadri")
                Assert.Contains(lstPages, Function(n) CType(n.Tag, Global.Jallavik.ADR.Core.UI.Tree.BaseNode).GroupName = "DocRelazioneVeicolo")
                tv.SelectedNode = nRiquadri
                Application.DoEvents()
                Assert.Equal("Trasporti Prova", doc.Controls.Find("txtA_NomeImpresa", True)(0).Text)
                Assert.Equal("Verdi Anna", doc.Controls.Find("txtB_Nominativo", True)(0).Text)

                ' The vehicles' page lists its rows under the columns of its layout (DocRelazioneVeicolo.DOC)
                tv.SelectedNode = lstPages.First(Function(n) CType(n.Tag, Global.Jallavik.ADR.Core.UI.Tree.BaseNode).GroupName = "DocRelazioneVeicolo")
                Application.DoEvents()
                Dim stackGrid As New Stack(Of Control)({doc})
                Dim grdPage As ListView = Nothing
                While stackGrid.Count > 0 AndAlso grdPage Is Nothing
                    Dim c = stackGrid.Pop()
                    If TypeOf c Is ucGrdDocRelazionePage(Of Global.Jallavik.ADR.Entities.Main.DocRelazione, DocRelazioneVeicolo) Then grdPage = CType(c, ListView)
                    For Each child As Control In c.Controls
                        stackGrid.Push(child)
                    Next
                End While
                Assert.NotNull(grdPage)
                Assert.Contains("Targa", grdPage.Columns.Cast(Of ColumnHeader)().Select(Function(h) h.Text))
            Finally
                tmrDialog.Dispose()
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        ''' <summary>
        ''' A new adviser's window, which has no status button (ADR keeps no states for advisers), adds an address with
        ''' its Add address button: the description typed into the box it asks, after the "Sede legale" it starts with.
        ''' </summary>
        <Fact>
        Public Sub NewAdviserTakesASecondAddressFromItsWindow()
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            Dim gAzienda As Guid = Guid.NewGuid()
            Dim lisAddresses As List(Of String) = Nothing
            Dim exCommand As Exception = Nothing
            ' The description of the new address, typed into the box that the Add address button asks it with
            Dim tmrBox As New Timer With {.Interval = 200}
            AddHandler tmrBox.Tick,
                Sub()
                    Dim box = Application.OpenForms.OfType(Of Global.Jallavik.Framework.UI.frmGenericInputBox)().FirstOrDefault()
                    If box Is Nothing OrElse Not box.Visible Then Return
                    tmrBox.Stop()
                    box.Response = "Magazzino"
                    box.DialogResult = DialogResult.OK
                End Sub
            ' Closing unsaved: No to the question on unsaved changes
            Dim tmrNo As New Timer With {.Interval = 200}
            AddHandler tmrNo.Tick,
                Sub()
                    Dim msg = Application.OpenForms.OfType(Of Global.Jallavik.Framework.App.frmMsgBox)().FirstOrDefault()
                    If msg Is Nothing OrElse Not msg.Visible Then Return
                    tmrNo.Stop()
                    CType(Enumerable.Range(0, 3).Select(Function(i) msg.Controls.Find("buButton" & i, True).FirstOrDefault()).First(Function(b) b IsNot Nothing AndAlso b.Text = "No"), Button).PerformClick()
                End Sub
            ' The adviser's window, opened from the company: its Add address button, then closed unsaved
            Dim tmrDialog As New Timer With {.Interval = 500}
            AddHandler tmrDialog.Tick,
                Sub()
                    Dim pro = Application.OpenForms.OfType(Of Global.Jallavik.ADR.Forms.Properties.frmProConsulente)().FirstOrDefault()
                    If pro Is Nothing OrElse Not pro.Visible Then Return
                    tmrDialog.Stop()
                    Try
                        tmrBox.Start()
                        CType(pro, ISupportContextMenuClick).OnExecuteUICommand(FindItem(pro, "tbrAddressAdd"), "tbrAddressAdd", Nothing)
                        lisAddresses = CType(CType(pro, Object).Current, Consulente).relConsulenteIndirizzo.OrderBy(Function(r) r.Ordine).Select(Function(r) r.DS).ToList()
                    Catch ex As Exception
                        exCommand = ex
                    End Try
                    tmrNo.Start()
                    pro.Close()
                End Sub
            Try
                main = StartBehindTheCheck(gAzienda)
                tmrDialog.Start()
                Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenPRO(New Global.Jallavik.Framework.UI.FormManager.Events.OpenProFormEventArgs("Consulente",
                    New Dictionary(Of String, Object) From {{Global.Jallavik.Framework.UI.FormManager.Enums.enDefaultParameters.ParentGUID.ToString, gAzienda}}))
                Application.DoEvents()
                Assert.Null(exCommand)
                Assert.Equal({"Sede legale", "Magazzino"}, lisAddresses)
            Finally
                tmrDialog.Dispose()
                tmrBox.Dispose()
                tmrNo.Dispose()
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        <Fact>
        Public Sub FindOfTheONUReportSelectsTheSubstanceTypedInLowerCase()
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            Try
                main = StartBehindTheCheck(Guid.NewGuid())
                ' File > New > ONU substance: the ONU report; on its Find tab the name as the user types it (UN 1203, BENZINA)
                FindItem(main, "mnuFileNewONU").PerformClick()
                Application.DoEvents()
                Dim doc = FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocMateria)(main)
                Dim grdONU = CType(doc.Controls.Find("grdONU", True)(0), ucGrdONU)
                grdONU.FilterMode = Global.Jallavik.ADR.Core.UI.Enums.enGridFilterMode.enFind
                grdONU.Controls.Find("txtDS", True)(0).Text = "benzina"
                Assert.True(grdONU.Find())
                Assert.Equal(3, grdONU.CurrentID)
            Finally
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        ''' <summary>A waste sheet with no UN number opens with its physical states listed (its data control's Sync ran through).</summary>
        <Fact>
        Public Sub WasteSheetWithoutUNNumberListsItsPhysicalStates()
            Dim gAzienda As Guid = Guid.NewGuid(), gScheda As Guid = Guid.NewGuid()
            ADRDatesTextsTests.WithADR(gAzienda,
                Sub(main, app)
                    Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        Dim cDoc As New Doc With {.GUID = Guid.NewGuid(), .Tipo = "CALVIVAN", .CI = "CALVIVAN/2026-0001", .dtDoc = Date.Today, .GUIDP_Azienda = gAzienda}
                        adr.Doc.Add(cDoc)
                        adr.DocScheda.Add(New DocScheda With {.GUID = gScheda, .GUIDP_Doc = cDoc.GUID, .CALVIVAN = "060101", .Localizzazione = "IT"})
                        adr.SaveChanges()
                    End Using
                    Dim doc = ADRDatesTextsTests.OpenDoc("docScheda.CALVIVAN", gScheda)
                    Assert.Equal(3, CType(doc.Controls.Find("comStatoFisico", True)(0), ComboBox).Items.Count)
                End Sub)
        End Sub

    End Class

End Namespace
