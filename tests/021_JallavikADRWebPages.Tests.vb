Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 021: the ADR program's browser form (008's frmNavajoBrowser) asks its page server for a page
    ''' and shows the HTML that the server hands to its Navigating event.
    ''' </summary>
    Public Class ADRWebPagesTests

        ''' <summary>The locale tables that the ADR pages read: the menus (none here) and the official sites.</summary>
        Private Shared Sub FillLocaleTables(ds As DataSet)
            For Each sName As String In New String() {"MenuLayout", "HomeSites"}
                If ds.Tables.Contains(sName) Then ds.Tables.Remove(sName)
            Next
            Dim tMenu As DataTable = ds.Tables.Add("MenuLayout")
            tMenu.Columns.Add("ID", GetType(Integer))
            tMenu.Columns.Add("Layout", GetType(String))
            tMenu.Columns.Add("Visible", GetType(Boolean))
            Dim tSites As DataTable = ds.Tables.Add("HomeSites")
            tSites.Columns.Add("Text", GetType(String))
            tSites.Columns.Add("Tag", GetType(String))
            tSites.Columns.Add("ToolTipText", GetType(String))
            tSites.Rows.Add("Ministero delle Infrastrutture", "https://www.mit.example/adr", "Accordo <ADR> & circolari")
            tSites.Rows.Add("UNECE", "https://unece.example/adr", "Testo consolidato")
            tSites.Rows.Add("Senza indirizzo", DBNull.Value, DBNull.Value)
        End Sub

        ''' <summary>
        ''' The ADR program's application, started in a domain of its own (the other parts' tests start
        ''' another application in this one), rendering a page the way its browser form does.
        ''' </summary>
        Public Class AdrPageRenderer
            Inherits MarshalByRefObject

            ''' <summary>
            ''' What the browser form does on its (STA) window thread: the page server with the pages,
            ''' the HTML from its Navigating event. Returns the HTML and the edition's caption. putData, if any,
            ''' puts the page's data into the started application first.
            ''' </summary>
            Public Function Navigate(sPage As String, Optional putData As Action(Of BaseApp) = Nothing) As String()
                Dim app As BaseApp = BaseApp.Current(GetType(Jallavik.ADR.App.ADRApp))
                app.Start(New String() {})
                FillLocaleTables(app.LocaleDataSet)
                If putData IsNot Nothing Then putData(app)
                Dim sHtml As String = Nothing
                Dim exError As Exception = Nothing
                Dim t As New Threading.Thread(
                    Sub()
                        Try
                            Dim server As New clNavajoFakeWebServer()
                            ' The ADR program ships without the machinery program's pages, some of which take the same address.
                            For Each att In server.PageTypes.Where(Function(p) p.Value.Assembly.GetName().Name = "JallavikMacchineWebPages").Select(Function(p) p.Key).ToList()
                                server.PageTypes.Remove(att)
                            Next
                            server.AddPageTypes(GetType(Jallavik.ADR.Web.Pages.Home.Misc.pageMiscSites).Assembly)
                            AddHandler server.Navigating, Sub(sender As Object, e As NavigatingCancelEventArgs) sHtml = e.Value
                            server.Navigate(New System.Uri("http://" & server.Domain & sPage))
                        Catch ex As Exception
                            exError = ex
                        End Try
                    End Sub)
                t.SetApartmentState(Threading.ApartmentState.STA)
                t.Start()
                t.Join()
                If exError IsNot Nothing Then Throw New Exception("Navigation failed: " & exError.ToString())
                Return New String() {sHtml, BaseApp(Of Jallavik.ADR.App.ADRApp).Current.ADRCaption}
            End Function
        End Class

        Private Shared Function Navigate(sPage As String, ByRef sCaption As String, Optional putData As Action(Of BaseApp) = Nothing) As String
            Dim sDll As String = GetType(AdrPageRenderer).Assembly.Location
            Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(sDll), .ConfigurationFile = sDll & ".config"}
            Dim domain As AppDomain = AppDomain.CreateDomain("adr-pages", Nothing, setup)
            Try
                Dim r = CType(domain.CreateInstanceAndUnwrap(GetType(AdrPageRenderer).Assembly.FullName, GetType(AdrPageRenderer).FullName), AdrPageRenderer)
                Dim sRet As String() = r.Navigate(sPage, putData)
                sCaption = sRet(1)
                Return sRet(0)
            Finally
                ' The domain stays until the process ends: unloading it under Mono finalizes the controls made in it,
                ' which has crashed the test runner (WebBrowser's finalizer)
            End Try
        End Function

        <Fact>
        Public Sub SitesPage_ShowsEachSiteOfTheLocaleTable_TwoToARow()
            Dim sCaption As String = Nothing
            Dim sHtml As String = Navigate("/home/misc/sites.html", sCaption)

            Assert.NotNull(sHtml)
            Assert.StartsWith("<!DOCTYPE html>", sHtml)
            ' The three sites, two to a Bootstrap row: rows of 2 and 1.
            Assert.Equal(2, CountOf(sHtml, "class=""row"""))
            Assert.Equal(3, CountOf(sHtml, "col-md-6"))
            ' A site with an address links to it; its description is written as text, not markup.
            Assert.Contains("href=""https://www.mit.example/adr""", sHtml)
            Assert.Contains("Ministero delle Infrastrutture", sHtml)
            Assert.Contains("Accordo &lt;ADR&gt; &amp; circolari", sHtml)
            Assert.DoesNotContain("<ADR>", sHtml)
            ' A site without an address has a title and no link.
            Assert.Contains("Senza indirizzo", sHtml)
            ' The content header: the page's title and the breadcrumb trail ending in it.
            Assert.Contains("breadcrumb-item active", sHtml)
            ' The footer names the ADR edition of the program.
            Assert.Contains(sCaption, sHtml)
        End Sub

        ''' <summary>
        ''' The calendar's events are written as single-quoted script strings: a document code with a
        ''' backslash and a description over two lines stay inside the string, as the same text.
        ''' </summary>
        <Fact>
        Public Sub CalendarEvent_KeepsABackslashAndALineBreakInsideItsTitle()
            Dim sEvent As String = New Jallavik.ADR.Web.Pages.AdminLTE.Core.clCalendarEvent("Consegna DDT 12\2026" & vbCrLf & "Lotto B", New Date(2026, 3, 5)).ToString()

            Assert.Contains("title: 'Consegna DDT 12\\2026\r\nLotto B'", sEvent)
        End Sub

        ''' <summary>
        ''' The dashboard counts the documents of the ADR database by type and state; with no TipoDoc table in the
        ''' locale data set the types are shown by their code, with their counts.
        ''' </summary>
        <Fact>
        Public Sub Dashboard_WithoutTipoDocTable_ShowsTheDocumentCounts()
            Dim sHtml As String = Navigate("/home/dashboard.html", Nothing,
                Sub(app)
                    If app.LocaleDataSet.Tables.Contains("TipoDoc") Then app.LocaleDataSet.Tables.Remove("TipoDoc")
                    Dim sFile As String = IO.Path.Combine(NewTempFolder("adr-dashboard"), "adrman.sqlite")
                    Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & sFile), cmd = cn.CreateCommand()
                        cn.Open()
                        cmd.CommandText = "CREATE TABLE Doc (Tipo TEXT, Stato TEXT); INSERT INTO Doc VALUES (@t, @s), (@t, @s), (@t, @s)"
                        cmd.Parameters.AddWithValue("@t", "ESE")
                        cmd.Parameters.AddWithValue("@s", "CRE")
                        cmd.ExecuteNonQuery()
                    End Using
                    app.ConnectionKey = "adr-dashboard"
                    app.ConnectionMan("adr-dashboard").DatabaseType = Jallavik.Framework.Data.enDBMSTypes.SQLite
                    app.ConnectionMan("adr-dashboard").MyConnection.ConnectionString = "Data Source=" & sFile
                End Sub)

            ' The tile of the documents in preparation: the type's code and its three documents.
            Assert.Contains("Documenti in preparazione", sHtml)
            Assert.Matches("info-box-text"">\s*ESE\s*</span>\s*<span class=""info-box-number"">\s*3\s*<", sHtml)
        End Sub

        ''' <summary>
        ''' A news index that is a number beyond the integer range names no item: the page shows the feed's header
        ''' and no item.
        ''' </summary>
        <Fact>
        Public Sub News_IndexBeyondTheIntegerRange_ShowsTheFeedAndNoItem()
            Dim sHtml As String = Navigate("/home/tools/news.html?index=99999999999", Nothing,
                Sub(app)
                    app.GlobalObject("RSSNewsDownloader.Title") = "Circolari ADR"
                    app.GlobalObject("RSSNewsDownloader.Items") = New ArrayList From {New Jallavik.Framework.Net.RSS.clRSSItem()}
                End Sub)

            Assert.Contains("Circolari ADR", sHtml)
            Assert.DoesNotContain("card-outline", sHtml)
        End Sub

        Private Shared Function CountOf(sText As String, sPart As String) As Integer
            Dim n As Integer = 0
            Dim i As Integer = sText.IndexOf(sPart, StringComparison.Ordinal)
            While i >= 0
                n += 1
                i = sText.IndexOf(sPart, i + sPart.Length, StringComparison.Ordinal)
            End While
            Return n
        End Function

    End Class

End Namespace
