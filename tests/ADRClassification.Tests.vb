Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' ADR's classification window (frmDocRicerca) docked in the main window behind the licence check, as the main
    ''' window opens it once its property window has made CLA/2026-0001.
    ''' </summary>
    Public Class ADRClassificationTests

        <Fact>
        Public Sub ClassificationShowsItsReferenceAndDateBesideItsSummary()
            ' ADR's own application and window manager are the running ones while the test lasts; the other tests' stand aside
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing), oOtherManager = fManager.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim main As mdiMain = Nothing
            Dim gAzienda = Guid.NewGuid(), gRicerca = Guid.NewGuid()
            Try
                main = ADRDocumentsTests.StartBehindTheCheck(gAzienda)
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
                Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                    Dim cDoc As New Doc With {.GUID = Guid.NewGuid(), .Tipo = "CLA", .CI = "CLA/2026-0001", .dtDoc = #12/15/2026#, .GUIDP_Azienda = gAzienda}
                    adr.Doc.Add(cDoc)
                    adr.DocRicerca.Add(New DocRicerca With {.GUID = gRicerca, .GUIDP_Doc = cDoc.GUID, .Localizzazione = "IT"})
                    adr.SaveChanges()
                End Using
                main.OpenRicerca(gRicerca)
                Application.DoEvents()
                Dim doc = ADRDocumentsTests.FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocRicerca)(main)
                Assert.False(doc.TopLevel)

                ' Riferimento and Data are wide enough for the values they hold
                Dim txtCI = doc.Controls.Find("panP1", True)(0).Controls("txtCI")
                Dim dtp = CType(doc.Controls.Find("txtdtDoc", True)(0), DateTimePicker)
                Assert.Equal("CLA/2026-0001", txtCI.Text)
                Assert.Equal("15.12.2026", dtp.Text)
                Assert.True(txtCI.ClientSize.Width >= TextRenderer.MeasureText(txtCI.Text, txtCI.Font).Width, "Riferimento " & txtCI.Width & " px")
                Assert.True(dtp.Width >= TextRenderer.MeasureText(dtp.Text, dtp.Font).Width + SystemInformation.VerticalScrollBarWidth, "Data " & dtp.Width & " px")

                ' Each control lies inside the window (what a scrolling panel holds is reached by its scroll bars)
                Dim rcDoc = doc.RectangleToScreen(doc.ClientRectangle)
                Dim stack As New Stack(Of Control)(doc.Controls.Cast(Of Control)())
                While stack.Count > 0
                    Dim c = stack.Pop()
                    If Not c.Visible Then Continue While
                    Assert.True(rcDoc.Contains(c.RectangleToScreen(c.ClientRectangle)), c.Name & " (" & c.GetType().Name & ") outside the window")
                    If TypeOf c Is ScrollableControl AndAlso CType(c, ScrollableControl).AutoScroll Then Continue While
                    For Each child As Control In c.Controls
                        stack.Push(child)
                    Next
                End While

                ' The summary set to its placeholders after a substance whose transport is not allowed: no banner is left
                Dim uInfo = CType(doc.Controls.Find("uInfo", True)(0), Global.Jallavik.ADR.Core.UI.ucClassRiepilogoHtml)
                uInfo.SuspendUpdate = False
                uInfo.Divieto = "2"
                Assert.Contains("Face02", uInfo.Text)
                uInfo.Clear("(nessun valore)")
                Assert.DoesNotContain("Face02", uInfo.Text)
            Finally
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        ''' <summary>The summary's substance name set to Nothing is cleared, as an empty name is.</summary>
        <Fact>
        Public Sub SummaryNameSetToNothingIsCleared()
            AdrEntitiesTestApp.Ensure()
            Using uInfo As New Global.Jallavik.ADR.Core.UI.ucClassRiepilogoHtml With {.NullFieldText = "(nessun valore)"}
                uInfo.ONUDS = "Benzina"
                uInfo.ONUDS = Nothing
                Assert.Equal(String.Empty, uInfo.ONUDS)
            End Using
        End Sub

    End Class

End Namespace
