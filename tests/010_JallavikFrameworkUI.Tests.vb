' Exercises the framework's UI layer through small forms, pages and helpers declared in this file.
' UiTestApp is the minimal application that each test here starts through BaseApp.Current. The
' form manager tests attach a dock panel to a shown host form, register this assembly's windows
' and open them by entity name with OpenDOC, checking reads, reuse, new items and failed reads.
' Other classes cover the list control, the Navajo page server with its delegate, bridge and
' redirect links, a report helper's formula translation and the picture editor.
' frmDocEtichettaTest.SyncResult is shared, so the test that changes it restores it in a Finally
' block, and the reload handler is removed the same way.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Uri
Imports Xunit
Imports FM = Jallavik.Framework.UI.FormManager.FormManager

Namespace Jallavik.Tests

    ''' <summary>The smallest application, as a program derives it from BaseApp.</summary>
    Public Class UiTestApp
        Inherits BaseApp

        Public Overrides ReadOnly Property WindowsTitle As String
            Get
                Return "UI test"
            End Get
        End Property

        Public Overrides ReadOnly Property ProductInternalCode As String
            Get
                Return "TSTUI"
            End Get
        End Property

        ''' <summary>
        ''' The requested database version is appended to the product code, so version 3 gives
        ''' "TSTUI3".
        ''' </summary>
        Public Overrides ReadOnly Property DatabaseInternalCode(iDatabaseVersion As Integer) As String
            Get
                Return "TSTUI" & iDatabaseVersion.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Both start entry points do nothing and return 0; the tests create and drive forms and
        ''' pages themselves.
        ''' </summary>
        Public Overrides Function StartWindowsFormApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function StartConsoleApplication(args() As String) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Answers True at once, with no message loop of its own.
        ''' </summary>
        Public Overrides Function WindowsFormApplicationLoop() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A program's document window for the entity ProvaEtichetta (a name no program uses), registered by its attribute: a frmDoc, which reads its
    ''' object in OnSync (a new one in OnNewItem), as the programs' document windows do.
    ''' </summary>
    <CALVIVANWindow("ProvaEtichetta.doc", False)>
    Public Class frmDocEtichettaTest
        Inherits Jallavik.Framework.UI.FormManager.Forms.frmDoc

        ''' <summary>The objects read, in order (Guid.Empty for a new one).</summary>
        Public ReadOnly Property Loaded As New List(Of Guid)
        ''' <summary>
        ''' Each ActivateWithParameters call is logged here, so a test can tell reuse of an open
        ''' window apart from a new load.
        ''' </summary>
        Public ReadOnly Property Activations As New List(Of OpenDocFormEventArgs)
        ''' <summary>What reading an object gives (False: it can't be read).</summary>
        Public Shared Property SyncResult As Boolean = True

        ''' <summary>
        ''' The GUID is logged before answering, so a read that fails still shows up in Loaded.
        ''' </summary>
        Protected Overrides Function OnSync() As Boolean
            Loaded.Add(Parameters.ObjectGUID)
            Return SyncResult
        End Function

        ''' <summary>
        ''' A new item is logged as Guid.Empty, which is also the object GUID that asks for a new
        ''' item in the no-object test.
        ''' </summary>
        Protected Overrides Function OnNewItem() As Boolean
            Loaded.Add(Guid.Empty)
            Return True
        End Function

        ''' <summary>The objects written, in order.</summary>
        Public ReadOnly Property Saved As New List(Of Guid)

        ''' <summary>
        ''' Logs the open object's GUID and reports success, so the save test can expect exactly one
        ''' entry.
        ''' </summary>
        Protected Overrides Function OnUpdate() As Boolean
            Saved.Add(Parameters.ObjectGUID)
            Return True
        End Function

        ''' <summary>An edit the window tracks itself (it binds no controls, so it has no binder).</summary>
        Public Sub MarkEdited()
            ' isModi is the base form's modified flag, and the save test expects UpdateItem to
            ' clear it again.
            isModi = True
        End Sub

        Public Overrides Function ActivateWithParameters(args As OpenDocFormEventArgs) As Boolean
            Activations.Add(args)
            ' Logs the arguments and then defers to the base, so activation otherwise behaves as
            ' without the override.
            Return MyBase.ActivateWithParameters(args)
        End Function
    End Class

    ''' <summary>010: the FormManager opens a program's windows by entity name in the main window's dock panel.</summary>
    Public Class FormManagerTests

        Friend Shared Function StartedApp() As BaseApp
            ' BaseApp.Current is keyed by the application type, and Start is called on the
            ' returned instance each time this helper runs.
            Dim app As BaseApp = BaseApp.Current(GetType(UiTestApp))
            app.Start(New String() {})
            Return app
        End Function

        ''' <summary>The main window's dock panel, given to the manager as mdiMain does, with the forms of this assembly.</summary>
        Private Shared Function InitManager(host As Form) As FM
            ' The panel fills the host form and gets its theme; it is added and the host shown
            ' before the manager is initialised with it.
            Dim dp As New WeifenLuo.WinFormsUI.Docking.DockPanel With {.Dock = DockStyle.Fill, .Theme = New Jallavik.Framework.UI.DockingSuite.ThemeVS2015.VS2015BlueTheme()}
            host.Controls.Add(dp)
            host.Show()
            ' AddFormType registers window types from this assembly, including frmDocEtichettaTest
            ' through its attribute, before Init hands over the panel.
            Dim fm As FM = FM.Current(GetType(FM))
            fm.AddFormType(GetType(frmDocEtichettaTest).Assembly)
            fm.Init(dp)
            Return fm
        End Function

        <Fact>
        Public Sub OpenDOC_ByEntityName_ShowsTheRegisteredWindowOnceAnObject()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)
                Dim opened As New List(Of Object)
                AddHandler fm.eOpenedForm, Sub(sender, e) opened.Add(sender)
                Dim gEtichetta As Guid = Guid.NewGuid()
                ' The count of created entries is taken before opening, and the test expects one
                ' more afterwards; the key is lower case although the attribute and the call use
                ' mixed case.
                Dim iShownBefore As Integer = fm.MainDisplaySession.CurrentContent.Select("State = 'CRE' AND Key = 'provaetichetta.doc'").Length

                ' Item1 is the success flag and Item2 the window, and both halves are checked.
                Dim res As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("ProvaEtichetta", gEtichetta))

                Assert.True(res.Item1)
                Dim doc As frmDocEtichettaTest = Assert.IsType(Of frmDocEtichettaTest)(res.Item2)
                ' fm.Parent is the panel passed to Init, so the window must be docked in that very
                ' panel.
                Assert.Same(fm.Parent, doc.DockPanel)
                Assert.Equal(gEtichetta, doc.Parameters.ObjectGUID)
                ' A single read, of the requested object, shows that OnSync ran once and OnNewItem
                ' did not.
                Assert.Equal(New Guid() {gEtichetta}, doc.Loaded.ToArray())
                Assert.True(doc.isSync)
                Assert.False(doc.isNew)
                ' eOpenedForm was raised exactly once, with the window as sender.
                Assert.Equal(New Object() {doc}, opened.ToArray())
                Assert.Equal(iShownBefore + 1, fm.MainDisplaySession.CurrentContent.Select("State = 'CRE' AND Key = 'provaetichetta.doc'").Length)

                ' The same object again (any case of the name) activates that window with the new arguments.
                Dim again As New OpenDocFormEventArgs("provaetichetta", gEtichetta)
                ' A lower-case name with the same GUID must return the same window, pass these
                ' exact arguments to ActivateWithParameters once, and not read the object again.
                Dim res2 As Tuple(Of Boolean, Form) = fm.OpenDOC(again)
                Assert.True(res2.Item1)
                Assert.Same(doc, res2.Item2)
                Assert.Same(again, Assert.Single(doc.Activations))
                Assert.Single(doc.Loaded)

                ' Another object gets a window of its own.
                Dim res3 As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("ProvaEtichetta", Guid.NewGuid()))
                Assert.True(res3.Item1)
                Assert.NotSame(doc, res3.Item2)
                ' Two windows in the panel, one for each object GUID.
                Assert.Equal(2, fm.Parent.Contents.Count)
            End Using
        End Sub

        <Fact>
        Public Sub OpenDOC_UnknownEntity_OpensNothing()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)

                ' A name with no registered window gives False and Nothing, and the panel stays
                ' empty.
                Dim res As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("NoSuchEntity", Guid.NewGuid()))

                Assert.False(res.Item1)
                Assert.Null(res.Item2)
                Assert.Equal(0, fm.Parent.Contents.Count)
            End Using
        End Sub

        <Fact>
        Public Sub OpenDOC_NoObject_OpensANewItem()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)

                ' Guid.Empty as the object asks for a new item, so OnNewItem runs instead of
                ' OnSync.
                Dim res As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("ProvaEtichetta", Guid.Empty))

                Assert.True(res.Item1)
                Dim doc As frmDocEtichettaTest = Assert.IsType(Of frmDocEtichettaTest)(res.Item2)
                Assert.True(doc.isNew)
                Assert.Equal(New Guid() {Guid.Empty}, doc.Loaded.ToArray())
                Assert.True(doc.Visible)
            End Using
        End Sub

        <Fact>
        Public Sub OpenDOC_ObjectThatCantBeRead_ClosesTheWindowAgain()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)
                Dim opened As New List(Of Object)
                AddHandler fm.eOpenedForm, Sub(sender, e) opened.Add(sender)
                ' The flag is shared, so the Finally below must reset it; otherwise later tests
                ' opening this window would fail to read.
                frmDocEtichettaTest.SyncResult = False
                Try
                    Dim res As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("ProvaEtichetta", Guid.NewGuid()))

                    ' A failed read undoes the opening: no window is returned, none is left in the
                    ' panel, and eOpenedForm is never raised.
                    Assert.False(res.Item1)
                    Assert.Null(res.Item2)
                    Assert.Equal(0, fm.Parent.Contents.Count)
                    Assert.Empty(opened)
                Finally
                    frmDocEtichettaTest.SyncResult = True
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub UpdateItem_EditedWindowWithoutBinder_SavesTheObject()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)
                Dim gEtichetta As Guid = Guid.NewGuid()
                Dim doc As frmDocEtichettaTest = Assert.IsType(Of frmDocEtichettaTest)(fm.OpenDOC(New OpenDocFormEventArgs("ProvaEtichetta", gEtichetta)).Item2)
                doc.MarkEdited()

                ' UpdateItem saves through OnUpdate with the open object's GUID, and the test then
                ' expects isModi to be False.
                Assert.True(doc.UpdateItem())

                Assert.Equal(New Guid() {gEtichetta}, doc.Saved.ToArray())
                Assert.False(doc.isModi)
            End Using
        End Sub

        <Fact>
        Public Sub OnReload_RaisesTheApplicationsReloadEventForTheObject()
            Dim app As BaseApp = StartedApp()
            Dim got As OpenDocFormEventArgs = Nothing
            Dim handler As EventHandler(Of OpenDocFormEventArgs) = Sub(sender, e) got = e
            ' The handler is registered on the application under the name FM.RELOAD_EVENT with
            ' typed arguments, which is what OnReload raises.
            app.AddCustomHandler(Of OpenDocFormEventArgs)(FM.RELOAD_EVENT, handler)
            Try
                Dim gEtichetta As Guid = Guid.NewGuid()
                ' No manager is initialised and no window is opened; OnReload on FM.Current raises
                ' the event with the object name and GUID, and it returns True.
                Assert.True(FM.Current.OnReload("Etichetta", gEtichetta))
                Assert.Equal("Etichetta", got.Object)
                Assert.Equal(gEtichetta, got.ObjectGUID)
            Finally
                ' Removed in Finally so the handler does not outlive the test on the shared
                ' application.
                app.RemoveCustomHandler(Of OpenDocFormEventArgs)(FM.RELOAD_EVENT, handler)
            End Try
        End Sub

    End Class

    ''' <summary>010: the list control the programs' lists are made of.</summary>
    Public Class DataListViewTests

        <Fact>
        Public Sub Find_AbsentKey_KeepsTheCurrentRow()
            FormManagerTests.StartedApp()
            Dim dt As New DataTable()
            dt.Columns.Add("ID", GetType(Guid))
            ' Three rows with random GUID keys; position 2 is the last of them.
            For i As Integer = 1 To 3
                dt.Rows.Add(Guid.NewGuid())
            Next
            Using lv As New Jallavik.Framework.UI.List.ucDataListView With {.PrimaryKeyName = "ID"}
                lv.BindingSourceDataSource = dt
                lv.BindingSourceInstance.Position = 2

                ' A GUID that is not in the table gives -1, and the binding source position must
                ' not move.
                Assert.Equal(-1, lv.Find(Guid.NewGuid()))

                Assert.Equal(2, lv.BindingSourceInstance.Position)
                ' SelectedGUID follows the position, so it still names the third row.
                Assert.Equal(dt.Rows(2)("ID"), lv.SelectedGUID)
            End Using
        End Sub

        <Fact>
        Public Sub LoadLayout_NameWithNoRows_ShowsNoColumnOfThePreviousLayout()
            FormManagerTests.StartedApp()
            ' Adds a TableLayout table to the application's locale dataset with the ten layout
            ' fields; the single row fills only the first five.
            Dim t As DataTable = BaseApp.Current.LocaleDataSet.Tables.Add("TableLayout")
            For Each sCol In {"ID", "CI", "ColumnName", "ColumnText", "ColumnType", "StateTable", "StateColumn", "FillWeight", "MinimumWidth", "Width"}
                t.Columns.Add(sCol)
            Next
            ' One column for layout TEST.A, while TEST.B has no rows at all.
            t.Rows.Add(1, "TEST.A", "Nome", "Nome", 0)
            Using lv As New Jallavik.Framework.UI.List.ucDataListView()
                Assert.True(lv.LoadLayout("TEST.A"))
                ' Loading TEST.B still answers True, and the column left over from TEST.A must be
                ' gone.
                Assert.True(lv.LoadLayout("TEST.B"))
                Assert.Equal(0, lv.Columns.Count)
            End Using
        End Sub

    End Class

    ''' <summary>A page of the in-program web pages, registered by its attribute as the pages of 002 and 021 are.</summary>
    <Jallavik.Framework.UI.Navajo.Attributes.NAVPage("/test/hello.html", "Hello")>
    Public Class pageHelloTest
        Inherits Jallavik.Framework.UI.Navajo.Pages.absPage

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Sub proAppendTagBody()
            Using oBody As New Jallavik.Framework.UI.Navajo.Base.tagBody(Me)
                ' The name parameter is appended as Dirty content, and the server test expects "A
                ' & B" to come out as "A &amp; B", so this content is HTML-encoded.
                oBody.Tags.Append("Hello " & Parameters("name"), Jallavik.Framework.UI.Navajo.Core.Enums.enStringContent.Dirty)
            End Using
        End Sub
    End Class

    ''' <summary>A page whose body places a part built on its own before it is placed.</summary>
    Public Class pagePartTest
        Inherits Jallavik.Framework.UI.Navajo.Pages.absPage

        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Sub proAppendTagBody()
            Using oBody As New Jallavik.Framework.UI.Navajo.Base.tagBody(Me)
                ' The span is created with no parent tag, filled, and only then added to the body;
                ' the generation test expects exactly one closing span.
                Using oPart As New Jallavik.Framework.UI.Navajo.Base.tagSpan(CType(Nothing, Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoTag))
                    oPart.Tags.Append("part")
                    ' The part is added inside its own Using block, so it is disposed after it has
                    ' been placed.
                    oBody.Tags.Add(oPart)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>Stands where a program's Bridge class stands: a shared method a page's link names.</summary>
    Public Class BridgeTargetTest
        ''' <summary>
        ''' Holds the last topic passed to ShowHelp, which the bridge link test reads back.
        ''' </summary>
        Public Shared Property LastTopic As String

        Public Shared Sub ShowHelp(ByVal sTopic As String)
            LastTopic = sTopic
        End Sub
    End Class

    ''' <summary>010: the Navajo server serves the in-program web pages and runs their links, as the browser windows use it.</summary>
    Public Class NavajoServerTests

        ''' <summary>
        ''' Starts the application, registers page types from this assembly, and logs each
        ''' Navigating event's sender and arguments into the caller's list.
        ''' </summary>
        Private Shared Function StartedServer(shown As List(Of Tuple(Of Object, NavigatingCancelEventArgs))) As clNavajoFakeWebServer
            FormManagerTests.StartedApp()
            Dim server As New clNavajoFakeWebServer()
            server.AddPageTypes(GetType(pageHelloTest).Assembly)
            AddHandler server.Navigating, Sub(sender, e) shown.Add(Tuple.Create(sender, e))
            Return server
        End Function

        <Fact>
        Public Sub Navigate_PageOfTheDomain_ShowsItsHtml_UnknownPageShows404()
            Dim shown As New List(Of Tuple(Of Object, NavigatingCancelEventArgs))
            Dim server As clNavajoFakeWebServer = StartedServer(shown)
            ' The resolver's entries become parameters of the domain URL; the ampersand in the
            ' value checks that it survives both the URL and the HTML.
            Dim uURL As System.Uri = server.CreateDomainURL("test/hello.html", New clDictionaryResolver() From {{"name", "A & B"}})

            Assert.True(server.Navigate(uURL))

            ' The sender of Navigating is the page object, and the argument's Value holds its
            ' generated HTML.
            Dim page As pageHelloTest = Assert.IsType(Of pageHelloTest)(shown(0).Item1)
            Assert.Contains("Hello A &amp; B", shown(0).Item2.Value)
            Assert.Same(server, page.Parent)
            ' After navigating, the page's URL is the chronology's current URL.
            Assert.Equal(page.CurrentURL, server.Chronology.CurrentURL)

            ' A path that no page registers gives the page404 page, still counts as a successful
            ' navigation, and leaves an entry to go back to.
            Assert.True(server.Navigate(New System.Uri("http://" & server.Domain & "/test/none.html")))
            Assert.IsType(Of Jallavik.Framework.UI.Navajo.Pages.page404)(shown(1).Item1)
            Assert.True(server.Chronology.CanGoBack)
        End Sub

        <Fact>
        Public Sub Generate_PartBuiltApart_IsClosedOnce()
            FormManagerTests.StartedApp()
            Dim sHtml As String = New pagePartTest().Generate()

            Assert.Contains("<span>", sHtml)
            ' Splitting on the closing tag and subtracting one counts its occurrences, which must
            ' be exactly one.
            Assert.Equal(1, sHtml.Split(New String() {"</span>"}, StringSplitOptions.None).Length - 1)
            Assert.EndsWith("</html>", sHtml.TrimEnd())
        End Sub

        <Fact>
        Public Sub Navigate_BridgeLinks_RunWhatTheyName()
            Dim shown As New List(Of Tuple(Of Object, NavigatingCancelEventArgs))
            Dim server As clNavajoFakeWebServer = StartedServer(shown)
            Dim gObject As Guid = Guid.NewGuid()
            Dim got As NavigatingDelegateCancelEventArgs(Of String) = Nothing

            ' A delegate link, followed through the page's script (window.external.Navigate).
            Dim uOpen As System.Uri = server.CreateDelegateURL(Of String)(Sub(sender, e) got = e, "Open", New clDictionaryResolver() From {{"gGUID", gObject.ToString()}}, "Etichetta")
            Assert.True(server.Navigate(uOpen.ToString()))
            Assert.Equal(gObject.ToString(), got.Parameters("gGUID"))
            Assert.Equal("Etichetta", got.Value)
            ' URLDescription returns the description given when the URL was created.
            Assert.Equal("Open", server.URLDescription(uOpen.ToString()))

            ' A delegate that fails reports it.
            Dim uFail As System.Uri = server.CreateDelegateURL(Of Object)(Sub(sender, e) e.Cancel = True, "Fail")
            ' Setting Cancel inside the delegate makes Navigate answer False.
            Assert.False(server.Navigate(uFail))

            ' A shared method named by type and method, its argument taken by name.
            Dim sHelp As System.Uri = server.CreateBridgeURLForSharedMethod(GetType(BridgeTargetTest).FullName, "ShowHelp", "Help", New clDictionaryResolver() From {{"sTopic", "intro page"}})
            Assert.True(server.Navigate(sHelp))
            Assert.Equal("intro page", BridgeTargetTest.LastTopic)

            ' A redirect leaves the program: the browser window gets the outside address with no page.
            Assert.True(server.Navigate(server.CreateRedirectURL("http://example.org/a?b=c")))
            ' A redirect raises Navigating with no page as sender and the outside address as
            ' Value.
            Assert.Null(shown.Last().Item1)
            Assert.Equal("http://example.org/a?b=c", shown.Last().Item2.Value)
        End Sub

    End Class

    ''' <summary>A report's helper as the programs' report libraries derive it: it writes each formula it is given.</summary>
    Public Class FormulaHelperTest
        Inherits Jallavik.Framework.UI.Reports.absReportClassHelper

        ''' <summary>
        ''' Each assignment is kept as "name:formula", in call order.
        ''' </summary>
        Public ReadOnly Property Assigned As New List(Of String)

        Public Overrides Function TranslateReport() As Boolean
            ' Only a negative result from TranslateReportFormula counts as failure; zero or more
            ' is success.
            Return Me.TranslateReportFormula() >= 0
        End Function

        Public Overrides Function AssignSingleFormula(sName As String, sFormula As String, sReportName As String) As Integer
            ' Records the formula and returns 1 for each one, without touching a real report.
            Assigned.Add(sName & ":" & sFormula)
            Return 1
        End Function
    End Class

    ''' <summary>010: a report's formulas are built from the formula table; the report's own rows win over the generic "-" ones.</summary>
    Public Class ReportFormulaTests

        <Fact>
        Public Sub TranslateReport_OwnFormulaWinsOverTheGenericOne()
            FormManagerTests.StartedApp()
            Dim t As New DataTable("Formulas")
            For Each sCol As String In {"Name", "Value", "Locale", "ReportName"}
                t.Columns.Add(sCol, GetType(String))
            Next
            ' Two generic "-" rows and one row for rptOrdini; Title exists in both, while Footer
            ' exists only generically.
            t.Rows.Add("Footer", "generic footer", "it", "-")
            t.Rows.Add("Title", "generic title", "it", "-")
            t.Rows.Add("Title", "own title", "it", "rptOrdini")
            Dim helper As New FormulaHelperTest()
            ' The indexer keys "reportname" and "formulas" hand the helper its report name and
            ' formula table.
            helper("reportname") = "rptOrdini"
            helper("formulas") = t

            Assert.True(helper.TranslateReport())

            ' Only the last Title assignment is checked, so an earlier generic one would pass, but
            ' a generic one written after the own one would fail.
            Dim sTitle As String = helper.Assigned.Last(Function(s) s.StartsWith("Title:"))
            Assert.Contains("own title", sTitle)
            Assert.DoesNotContain("generic", sTitle)
        End Sub

    End Class

    ''' <summary>The picture editor of a report (frmDocProcedura's pictures), its file dialog answered by Chosen (Nothing: cancelled).</summary>
    Public Class frmEditorPicturesTest
        Inherits Jallavik.Framework.UI.Reports.frmEditorPictures

        Public Property Chosen As String

        ''' <summary>
        ''' sFileNameTemp is ByRef so the caller learns which file was chosen.
        ''' </summary>
        Protected Overrides Function proChoosePictureFromFile(ByRef sFileNameTemp As String) As Image
            ' As the dialog does: the chosen file, or an empty name when the user cancels.
            sFileNameTemp = If(Chosen, String.Empty)
            If sFileNameTemp = String.Empty Then Return Nothing
            ' FileName is set only when a file was picked, so a cancel keeps the earlier name.
            FileName = sFileNameTemp
            Return Image.FromFile(sFileNameTemp)
        End Function
    End Class

    ''' <summary>010: the picture editor keeps the picture the user loaded.</summary>
    Public Class EditorPicturesTests

        <Fact>
        Public Sub OpenAgainAndCancel_KeepsTheLoadedPicture()
            FormManagerTests.StartedApp()
            Dim sFile As String = IO.Path.Combine(NewTempFolder("pic010"), "mare.png")
            ' A blank 40 by 20 PNG is written to a temporary folder as the picture to load.
            Using bmp As New Bitmap(40, 20)
                bmp.Save(sFile, Imaging.ImageFormat.Png)
            End Using
            Using frm As New frmEditorPicturesTest()
                frm.Chosen = sFile
                ' The first load picks the file; the second, with Chosen set to Nothing, is a
                ' cancel whose result is not checked.
                Assert.True(frm.LoadPicture())
                frm.Chosen = Nothing
                frm.LoadPicture()

                ' After the cancel, the file name and both images from the first load must remain.
                Assert.Equal(sFile, frm.FileName)
                Assert.NotNull(frm.OriginalLayoutImage)
                Assert.NotNull(frm.LargeLayout)
            End Using
        End Sub

    End Class

End Namespace
