Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' ADR's document windows behind the licence check (the shared start of ADRDocumentsTests): the dates they show
    ''' and save, and the texts they show in place of raw names.
    ''' </summary>
    Public Class ADRDatesTextsTests

        ''' <summary>ADR's application and window manager are the running ones while the body runs.</summary>
        Friend Shared Sub WithADR(gAzienda As Guid, body As Action(Of mdiMain, ADRApp))
            Dim fCurrent = GetType(BaseApp).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOther = fCurrent.GetValue(Nothing)
            fCurrent.SetValue(Nothing, Nothing)
            Dim fManager = GetType(Global.Jallavik.Framework.UI.FormManager.FormManager).GetField("cCurrent", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim oOtherManager = fManager.GetValue(Nothing)
            Dim main As mdiMain = Nothing
            Try
                main = ADRDocumentsTests.StartBehindTheCheck(gAzienda)
                body(main, CType(BaseApp.Current(GetType(ADRApp)), ADRApp))
            Finally
                If main IsNot Nothing Then main.Dispose()
                fCurrent.SetValue(Nothing, oOther)
                fManager.SetValue(Nothing, oOtherManager)
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
            End Try
        End Sub

        ''' <summary>A document window opened as the archive opens it.</summary>
        Friend Shared Function OpenDoc(sObject As String, gObject As Guid) As Form
            Dim frm = Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OpenDOC(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs(sObject, gObject)).Item2
            Application.DoEvents()
            Return frm
        End Function

        ''' <summary>
        ''' A substance sheet shows the date its document holds (an empty custom format showed nothing under Mono) and
        ''' saves the date the user picks; one without a date shows none, and saves the day the user picks in the
        ''' calendar also when it is the one the picker held.
        ''' </summary>
        <Fact>
        Public Sub SubstanceSheetShowsItsDateAndSavesTheDateShown()
            Dim gAzienda As Guid = Guid.NewGuid()
            WithADR(gAzienda,
                Sub(main, app)
                    Dim gDated = Guid.NewGuid(), gUndated = Guid.NewGuid()
                    Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        For Each t In {Tuple.Create(gDated, "ONU/2026-0001", CType(#3/1/2026#, Date?)), Tuple.Create(gUndated, "ONU/2026-0002", CType(Nothing, Date?))}
                            Dim cDoc As New Doc With {.GUID = Guid.NewGuid(), .Tipo = "ONU", .CI = t.Item2, .dtDoc = t.Item3, .GUIDP_Azienda = gAzienda}
                            adr.Doc.Add(cDoc)
                            adr.DocScheda.Add(New DocScheda With {.GUID = t.Item1, .GUIDP_Doc = cDoc.GUID, .ONU = "1830", .Localizzazione = "IT"})
                        Next
                        adr.SaveChanges()
                    End Using
                    Dim fnSaved = Function(sCI As String)
                                      Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                                          Return adr.Doc.Single(Function(d) d.CI = sCI).dtDoc
                                      End Using
                                  End Function

                    ' The stored date is shown; the user picks another and saves: that one is stored
                    Dim doc = OpenDoc("docScheda.ONU", gDated)
                    Dim dtp = CType(doc.Controls.Find("txtdtDoc", True)(0), DateTimePicker)
                    Assert.Equal("01.03.2026", dtp.Text)
                    dtp.Focus()
                    dtp.Value = #3/5/2026#
                    Application.DoEvents()
                    Assert.True(CType(doc, IDataCRUDOperations).UpdateItem())
                    Assert.Equal(#3/5/2026#, fnSaved("ONU/2026-0001").Value)

                    ' No date: none is shown (the picker holds one all the same); the user opens the calendar and closes it on
                    ' the day it holds, which raises no change: that date is shown and saved
                    doc = OpenDoc("docScheda.ONU", gUndated)
                    dtp = CType(doc.Controls.Find("txtdtDoc", True)(0), DateTimePicker)
                    Assert.Equal(String.Empty, dtp.Text.Trim())
                    dtp.Focus()
                    GetType(DateTimePicker).GetMethod("OnCloseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dtp, {EventArgs.Empty})
                    Application.DoEvents()
                    Assert.Equal(dtp.Value.ToString("dd.MM.yyyy"), dtp.Text)
                    Assert.True(CType(doc, IDataCRUDOperations).UpdateItem())
                    Assert.Equal(dtp.Value.Date, fnSaved("ONU/2026-0002").Value.Date)
                End Sub)
        End Sub

        ''' <summary>
        ''' The archive's substance sheets (the side bar's Schede materia) are titled by what they list and name each
        ''' row's kind by its document type, not by the object names the window opens them by.
        ''' </summary>
        <Fact>
        Public Sub ArchiveOfSubstanceSheetsShowsTheTypeNames()
            Dim gAzienda As Guid = Guid.NewGuid()
            WithADR(gAzienda,
                Sub(main, app)
                    Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        Dim cDoc As New Doc With {.GUID = Guid.NewGuid(), .Tipo = "ONU", .CI = "ONU/2026-0001", .dtDoc = Date.Today, .GUIDP_Azienda = gAzienda}
                        adr.Doc.Add(cDoc)
                        adr.DocScheda.Add(New DocScheda With {.GUID = Guid.NewGuid(), .GUIDP_Doc = cDoc.GUID, .ONU = "1830", .Localizzazione = "IT"})
                        adr.SaveChanges()
                    End Using

                    main.ManageDocuments(Global.Jallavik.ADR.Core.UI.enFilterMode.TremcardsMateria, String.Empty)
                    Application.DoEvents()
                    Dim man = ADRDocumentsTests.FindForm(Of Global.Jallavik.ADR.Forms.Documents.frmDocManager)(main)
                    Assert.Equal("Gestione elementi per 'Scheda materia'", man.Text)
                    Dim grd = CType(man.Controls.Find("grdManager", True)(0), ListView)
                    Dim iElemento = grd.Columns.Cast(Of ColumnHeader)().Single(Function(c) c.Text = "Elemento").Index
                    Assert.Equal("Scheda materia", grd.Items(0).SubItems(iElemento).Text)
                End Sub)
        End Sub

    End Class

End Namespace
