' Drives the ADR program's backup and restore through its real windows inside WithADR. A WinForms
' timer polls Application.OpenForms every 500 ms and answers each dialog while the menu command or
' RestoreDB runs its own modal loop. Each tick writes what it saw into lstSeen, and the final
' assertion compares that trail with the expected sequence, so any unexpected message, misplaced
' control or exception appears as an extra entry. The backup test saves documents through the
' adrman context before opening the window, then reads the SQLite file it produced directly to see
' which rows were copied.
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data.Entities
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>ADR's backup of some elements only (File > Backup, its options window), behind the licence check.</summary>
    Public Class ADRBackupOptionsTests

        ''' <summary>
        ''' Two substance sheets and a calculation; File > Backup, "Trasferisci solo gli elementi selezionati": the
        ''' element list is shown inside the window with each of its parts, its bar lists the documents, the two sheets
        ''' are ticked, a file is chosen as Sfoglia... makes it, OK: the backup holds the two sheets, not the calculation.
        ''' </summary>
        <Fact>
        Public Sub PartialBackupHoldsTheTickedSheetsOnly()
            ' The same company GUID is passed to WithADR and stamped on every document, so the
            ' saved rows belong to the company the program opens.
            Dim gAzienda As Guid = Guid.NewGuid()
            Dim sFile = IO.Path.Combine(TestSupport.NewTempFolder("adrbackup"), "backup.sqlite")
            ADRDatesTextsTests.WithADR(gAzienda,
                Sub(main, app)
                    Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        ' Creates two ONU documents with a DocScheda each and one ESE document
                        ' with a DocEsenzione; only the ONU ones get ticked, so the backup should
                        ' hold 2 sheets and 0 exemptions.
                        For Each t In {Tuple.Create("ONU", "ONU/2026-0001", "1203"), Tuple.Create("ONU", "ONU/2026-0002", "1830"), Tuple.Create("ESE", "ESE/2026-0001", "1203")}
                            Dim cDoc As New Doc With {.GUID = Guid.NewGuid(), .Tipo = t.Item1, .CI = t.Item2, .dtDoc = Date.Today, .GUIDP_Azienda = gAzienda}
                            adr.Doc.Add(cDoc)
                            If t.Item1 = "ONU" Then
                                adr.DocScheda.Add(New DocScheda With {.GUID = Guid.NewGuid(), .GUIDP_Doc = cDoc.GUID, .ONU = t.Item3, .Localizzazione = "IT"})
                            Else
                                adr.DocEsenzione.Add(New DocEsenzione With {.GUID = Guid.NewGuid(), .GUIDP_Doc = cDoc.GUID, .ONU = t.Item3})
                            End If
                        Next
                        ' The documents are saved before the menu opens, so the selection list can
                        ' show all three of them.
                        adr.SaveChanges()
                    End Using

                    Dim lstSeen As New List(Of String)
                    ' A WinForms Timer ticks on the UI thread, so it keeps firing while the modal
                    ' windows pump messages, and its handler can work on the forms directly.
                    Dim tmrDialog As New Timer With {.Interval = 500}
                    AddHandler tmrDialog.Tick,
                        Sub()
                            ' Each visible message box is logged with its full caption and then
                            ' closed, so the run moves past it.
                            For Each msg In Application.OpenForms.OfType(Of frmMsgBox)().Where(Function(f) f.Visible).ToList()
                                lstSeen.Add("message " & msg.Text)
                                msg.Close()
                            Next
                            Dim frm = Application.OpenForms.OfType(Of frmEntityMigratorConfiguration)().FirstOrDefault(Function(f) f.Visible)
                            ' The "options" marker ensures the window is handled only once, even
                            ' if later ticks still find it visible.
                            If frm IsNot Nothing AndAlso Not lstSeen.Contains("options") Then
                                lstSeen.Add("options")
                                Try
                                    ' Turning off the whole-context migration matches choosing to
                                    ' transfer only the selected elements, which is what makes the
                                    ' selection list matter.
                                    frm.MigrateAllContext = False
                                    ' Opening the documents entry fills the selection list and its
                                    ' bar; DoEvents lets the layout finish before any bounds are
                                    ' measured.
                                    ADRDocumentsTests.FindItem(frm, "mnuFileOpenDocumenti").PerformClick()
                                    Application.DoEvents()
                                    ' Every part of the window inside it, the list and its bar at a size that shows them
                                    Dim rcForm = frm.RectangleToScreen(frm.ClientRectangle)
                                    ' Walks the control tree with an explicit stack; a hidden
                                    ' control is skipped together with its children, since their
                                    ' bounds say nothing about what the user sees.
                                    Dim stack As New Stack(Of Control)(frm.Controls.Cast(Of Control)())
                                    While stack.Count > 0
                                        Dim c = stack.Pop()
                                        If Not c.Visible Then Continue While
                                        Dim rc = c.RectangleToScreen(c.ClientRectangle)
                                        ' Any visible control whose screen rectangle extends
                                        ' beyond the form's client area adds an entry naming it,
                                        ' which makes the final assertion fail.
                                        If Not rcForm.Contains(rc) Then lstSeen.Add(c.Name & " outside the window at " & rc.ToString())
                                        For Each child As Control In c.Controls
                                            stack.Push(child)
                                        Next
                                    End While
                                    ' A list shorter than three text lines counts as collapsed;
                                    ' for example, with a 15 px font the list must be at least 45
                                    ' px high.
                                    If frm.grdSelection.Height < 3 * frm.grdSelection.Font.Height Then lstSeen.Add("list " & frm.grdSelection.Height & " px high")
                                    Dim bar = CType(frm.Controls.Find("barSelection", True)(0), ToolStrip)
                                    For Each it As ToolStripItem In bar.Items
                                        ' An item counts as cut when it is shorter than its
                                        ' preferred height or when it extends below the bar's
                                        ' client area.
                                        If it.Bounds.Height < it.GetPreferredSize(Size.Empty).Height OrElse it.Bounds.Bottom > bar.ClientRectangle.Bottom Then lstSeen.Add(it.Name & " cut at " & it.Bounds.ToString())
                                    Next
                                    ' The two sheets ticked, as a click on their boxes does
                                    For Each item As BrightIdeasSoftware.OLVListItem In frm.grdSelection.Items
                                        ' Rows are matched by a DS value starting with "ONU/",
                                        ' which ticks ONU/2026-0001 and ONU/2026-0002 and leaves
                                        ' ESE/2026-0001 unticked.
                                        If CType(item.RowObject, DataRowView)("DS").ToString().StartsWith("ONU/") Then item.Checked = True
                                    Next
                                    ' The destination is a SQLite connection manager keyed by the
                                    ' file path, so the backup is written to sFile and can be read
                                    ' back below with a plain SQLiteConnection.
                                    Dim cnnBackup As Global.Jallavik.Framework.Data.Sql.clConnectionManager = app.ConnectionMan(sFile)
                                    cnnBackup.DatabaseType = enDBMSTypes.SQLite
                                    cnnBackup.MyConnection.Add("Data Source", sFile)
                                    cnnBackup.MyConnection.Add("Version", 3)
                                    cnnBackup.MyConnection.Add("binaryguid", False)
                                    frm.DestinationConnection = cnnBackup
                                    CType(frm.Controls.Find("buOk", True)(0), Button).PerformClick()
                                Catch ex As Exception
                                    ' A failure becomes a trail entry and the window is closed, so
                                    ' the modal loop ends and the assertion shows the error text
                                    ' instead of the test hanging.
                                    lstSeen.Add(ex.ToString())
                                    frm.Close()
                                End Try
                            End If
                            ' The progress window, once the message of the end is read
                            If lstSeen.Any(Function(s) s.StartsWith("message")) Then
                                For Each frmProgress In Application.OpenForms.OfType(Of frmGenericProgressLog)().Where(Function(f) f.Visible).ToList()
                                    frmProgress.Close()
                                Next
                            End If
                        End Sub
                    ' The timer has to be running before the menu click, because the windows it
                    ' answers open from inside that click.
                    tmrDialog.Start()
                    Try
                        ADRDocumentsTests.FindItem(main, "mnuFileBackup").PerformClick()
                        Application.DoEvents()
                    Finally
                        ' Disposing the timer stops it, so its handler cannot fire during later
                        ' tests.
                        tmrDialog.Dispose()
                    End Try

                    ' Nothing out of place, and the end of the backup told (2601)
                    Assert.Equal("options|message 2601 - Esportazione", String.Join("|", lstSeen))
                    Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & sFile)
                        cn.Open()
                        ' group_concat over the ordered subquery joins the CIs with "|" in CI
                        ' order, so the comparison does not depend on the order the rows were
                        ' copied.
                        Using cmd As New System.Data.SQLite.SQLiteCommand("SELECT group_concat(CI, '|') FROM (SELECT CI FROM Doc ORDER BY CI)", cn)
                            Assert.Equal("ONU/2026-0001|ONU/2026-0002", cmd.ExecuteScalar().ToString())
                        End Using
                        ' Counts both child tables in one scalar: the two ticked ONU documents
                        ' bring their two sheets, and the unticked ESE document's exemption stays
                        ' out.
                        Using cmd As New System.Data.SQLite.SQLiteCommand("SELECT (SELECT COUNT(*) FROM DocScheda) || '|' || (SELECT COUNT(*) FROM DocEsenzione)", cn)
                            Assert.Equal("2|0", cmd.ExecuteScalar().ToString())
                        End Using
                    End Using
                End Sub)
        End Sub

        ''' <summary>
        ''' Restore of the database (mdiMain.RestoreDB) from a file that is no backup: after Sì to closing the windows
        ''' and the file chosen, the failure of the restore is told (1509), not its end (1004).
        ''' </summary>
        <Fact>
        Public Sub RestoreThatFailsIsToldAsAFailure()
            ' The file holds plain text, so the restore takes its failure path.
            Dim sFile = IO.Path.Combine(TestSupport.NewTempFolder("adrrestore"), "backup.bak")
            IO.File.WriteAllText(sFile, "not a backup")
            ADRDatesTextsTests.WithADR(Guid.NewGuid(),
                Sub(main, app)
                    Dim lstSeen As New List(Of String)
                    Dim tmrDialog As New Timer With {.Interval = 500}
                    AddHandler tmrDialog.Tick,
                        Sub()
                            For Each msg In Application.OpenForms.OfType(Of frmMsgBox)().Where(Function(f) f.Visible).ToList()
                                ' Only the first word of the caption, the message number, is kept,
                                ' so the trail has the form "1003|1509".
                                lstSeen.Add(msg.Text.Split(" "c)(0))
                                ' Every message is answered with buButton0, so the restore
                                ' continues past its question and the final message is dismissed.
                                CType(msg.Controls.Find("buButton0", True)(0), Button).PerformClick()
                            Next
                            ' The file dialog is found by its type name, and its controls are
                            ' collected with the same stack walk used in the backup test.
                            Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                            If dlg IsNot Nothing Then
                                Dim stack As New Stack(Of Control)(dlg.Controls.Cast(Of Control)())
                                Dim lstAll As New List(Of Control)
                                While stack.Count > 0
                                    Dim c = stack.Pop()
                                    lstAll.Add(c)
                                    For Each child As Control In c.Controls
                                        stack.Push(child)
                                    Next
                                End While
                                ' The visible combo box with an editable drop-down takes the path,
                                ' and clicking Open chooses the file without any browsing.
                                lstAll.OfType(Of ComboBox)().First(Function(cb) cb.Visible AndAlso cb.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                                lstAll.OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = "Open").PerformClick()
                            End If
                        End Sub
                    tmrDialog.Start()
                    Try
                        ' RestoreDB is called directly instead of through a menu item; its
                        ' question and file dialog run modally while the timer answers them.
                        main.RestoreDB()
                    Finally
                        tmrDialog.Dispose()
                    End Try

                    ' Exactly two messages are expected, ending with the failure; a 1004 anywhere
                    ' in the trail would make the comparison fail.
                    Assert.Equal("1003|1509", String.Join("|", lstSeen))
                End Sub)
        End Sub

    End Class

End Namespace
