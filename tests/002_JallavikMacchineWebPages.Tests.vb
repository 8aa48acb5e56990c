Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 002: the machinery program's browser form (005's frmNavajoBrowser) asks its page server for a
    ''' page and shows the HTML that the server hands to its Navigating event.
    ''' </summary>
    Public Class MacchineWebPagesTests

        ''' <summary>The official sites that the sites page reads from the locale data set.</summary>
        Private Shared Sub FillLocaleTables(ds As DataSet)
            If ds.Tables.Contains("HomeSites") Then ds.Tables.Remove("HomeSites")
            Dim tSites As DataTable = ds.Tables.Add("HomeSites")
            tSites.Columns.Add("Text", GetType(String))
            tSites.Columns.Add("Tag", GetType(String))
            tSites.Columns.Add("ToolTipText", GetType(String))
            tSites.Rows.Add("Direttiva macchine", "https://machinery.example/2006-42", "Testo <consolidato> & guida")
            tSites.Rows.Add("Senza indirizzo", DBNull.Value, DBNull.Value)
        End Sub

        ''' <summary>
        ''' The machinery program's application, started in a domain of its own (the other parts'
        ''' tests start another application in this one), rendering a page the way its browser form does.
        ''' </summary>
        Public Class MacPageRenderer
            Inherits MarshalByRefObject

            ''' <summary>What the browser form does on its (STA) window thread: the page server with the pages, the HTML from its Navigating event.</summary>
            Public Function Navigate(sPage As String) As String
                Dim app As BaseApp = BaseApp.Current(GetType(Jallavik.Macchine.App.CEMApp))
                app.Start(New String() {})
                ' The program's own locale data (as its start reads it: the side bar's MenuLayout rows), with the test's sites.
                app.LocaleDataSet = BaseApp.GetResource(Of DataSet)(GetType(Jallavik.Macchine.App.CEMApp).Assembly, "LocalDataSet")
                FillLocaleTables(app.LocaleDataSet)
                Dim sHtml As String = Nothing
                Dim exError As Exception = Nothing
                Dim t As New Threading.Thread(
                    Sub()
                        Try
                            Dim server As New clNavajoFakeWebServer()
                            server.AddPageTypes(GetType(Jallavik.Macchine.Web.Pages.Home.pageHomeSites).Assembly)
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
                Return sHtml
            End Function
        End Class

        Private Shared Function Navigate(sPage As String) As String
            Dim sDll As String = GetType(MacPageRenderer).Assembly.Location
            Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(sDll), .ConfigurationFile = sDll & ".config"}
            Dim domain As AppDomain = AppDomain.CreateDomain("mac-pages", Nothing, setup)
            Try
                Dim r = CType(domain.CreateInstanceAndUnwrap(GetType(MacPageRenderer).Assembly.FullName, GetType(MacPageRenderer).FullName), MacPageRenderer)
                Return r.Navigate(sPage)
            Finally
                ' The domain stays until the process ends: unloading it under Mono finalizes the controls made in it,
                ' which has crashed the test runner (WebBrowser's finalizer)
            End Try
        End Function

        <Fact>
        Public Sub SitesPage_ShowsEachSiteOfTheLocaleTable()
            Dim sHtml As String = Navigate("/home/sites.html")

            Assert.NotNull(sHtml)
            Assert.Contains("<html", sHtml)
            ' A site with an address links to it; its description is written as text, not markup.
            Assert.Contains("href=""https://machinery.example/2006-42""", sHtml)
            Assert.Contains("Direttiva macchine", sHtml)
            Assert.Contains("Testo &lt;consolidato&gt; &amp; guida", sHtml)
            Assert.DoesNotContain("<consolidato>", sHtml)
            ' A site without an address has its panel and no link.
            Assert.Contains("Senza indirizzo", sHtml)
        End Sub

        ''' <summary>
        ''' A drop-down button that shows only its caret (as the print engine's format menu writes it) carries the
        ''' screen readers' "Toggle Dropdown" label; one with text does not.
        ''' </summary>
        <Fact>
        Public Sub ADropDownButtonWithoutTextHasTheScreenReaderLabel()
            Dim cNoParent As Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoTag = Nothing
            Using cGroup As New Jallavik.Macchine.Web.Core.Bootstrap.Components.tagBsDivButtonGroup(Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsDivButtonGroupClass.btn_group, cNoParent)
                Using cButton As New Jallavik.Macchine.Web.Core.Bootstrap.Components.tagBsDropDownButton(Jallavik.Framework.UI.Navajo.Core.Enums.enButtonType.button, Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_info, cGroup)
                    Assert.Contains("<span class=""sr-only"">Toggle Dropdown</span>", cButton.HTML)
                End Using
                Using cButton As New Jallavik.Macchine.Web.Core.Bootstrap.Components.tagBsDropDownButton(Jallavik.Framework.UI.Navajo.Core.Enums.enButtonType.button, Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums.enBsButtonOptions.btn_info, cGroup)
                    cButton.Tags.Append("Filtro")
                    Assert.Contains("Filtro", cButton.HTML)
                    Assert.DoesNotContain("sr-only", cButton.HTML)
                End Using
            End Using
        End Sub

        ''' <summary>A page title whose header is cleared and set again shows the subtitle set after that.</summary>
        <Fact>
        Public Sub APageTitleShowsTheSubtitleSetAfterItsHeaderIsBack()
            Dim cNoParent As Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoTag = Nothing
            Using cTitle As New Jallavik.Macchine.Web.Pages.Gentelella.Base.tagGnDivPageTitle(cNoParent, "Macchine", "elenco")
                cTitle.Header = String.Empty
                cTitle.Header = "Macchine"
                cTitle.Small = "archivio"
                Assert.Contains("archivio", cTitle.HTML)
            End Using
        End Sub

        ''' <summary>A panel's new header text is written before its subtitle, as the first one was.</summary>
        <Fact>
        Public Sub APanelsNewHeaderComesBeforeItsSubtitle()
            Dim cNoParent As Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoTag = Nothing
            Using cPanel As New Jallavik.Macchine.Web.Pages.Gentelella.Base.tagGnDivXPanel(cNoParent, "Vendite", "oggi")
                cPanel.Header = "Acquisti"
                Dim sHtml As String = cPanel.HTML
                Assert.Contains("Acquisti", sHtml)
                Assert.True(sHtml.IndexOf("Acquisti") < sHtml.IndexOf("oggi"), sHtml)
            End Using
        End Sub

    End Class

End Namespace
