Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>The machinery program's File menu: export and import of machines and norms, import of collections.</summary>
    Public Class MachineExportImportTests

        ''' <summary>
        ''' Behind the licence check, File > Esporta > Macchina lists MAC-01 with its project and company; checked and
        ''' exported to a file, the file imported with File > Importa > Macchina into a new database brings the machine,
        ''' its project and company and its technical file.
        ''' </summary>
        <Fact>
        Public Sub AnExportedMachineIsThereWithItsProjectCompanyAndTechnicalFileWhenImportedIntoAnotherDatabase()
            Dim sFile As String = IO.Path.Combine(NewTempFolder("tMacExp"), "MAC-01.zxml")
            Dim sListed As String = RunBehindTheCheck(Of MachineExportImportRun, String)("tMacExpDb", True,
                Function(run, cs, gMacchina) run.ExportMachine(cs, gMacchina, sFile))
            Assert.Contains("MAC-01", sListed)
            Assert.Contains("PRJ-01", sListed)
            Assert.Contains("Officine Rossi", sListed)
            Assert.True(IO.File.Exists(sFile))

            RunBehindTheCheck(Of MachineExportImportRun, Boolean)("tMacImpDb", False,
                Function(run, cs, gNone)
                    run.ImportMachine(cs, sFile)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT Azienda.RagioneSociale + '/' + Progetto.CI + '/' + Macchina.CI FROM Macchina JOIN Progetto ON Macchina.GUIDP_Progetto = Progetto.GUID JOIN Azienda ON Progetto.GUIDP_Azienda = Azienda.GUID", cn)
                            Assert.Equal("Officine Rossi/PRJ-01/MAC-01", cmd.ExecuteScalar())
                        End Using
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM FascicoloTecnico JOIN Macchina ON FascicoloTecnico.GUIDP_Macchina = Macchina.GUID WHERE Macchina.CI = 'MAC-01' AND FascicoloTecnico.Tipo = 'DC3'", cn)
                            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                        End Using
                        ' The archive's company is this database's own company's (Societa), not the source's.
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM Azienda JOIN Societa ON Azienda.GUIDP_Societa = Societa.GUID WHERE Azienda.RagioneSociale = 'Officine Rossi'", cn)
                            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

        ''' <summary>A machine exported from an export window whose list holds no pending rows is still written to its file.</summary>
        <Fact>
        Public Sub AMachineExportedWithNoPendingRowsIsWritten()
            Dim sFile As String = IO.Path.Combine(NewTempFolder("tMacExpNone"), "MAC-01.xml")
            Assert.True(RunBehindTheCheck(Of MachineExportImportRun, Boolean)("tMacExpNoneDb", True, Function(run, cs, gMacchina) run.ExportUnlisted(cs, gMacchina, sFile)))
            Assert.True(IO.File.Exists(sFile))
        End Sub

        ''' <summary>File > Importa > Raccolta lists only the collections of the file browsed last, not those of the one before.</summary>
        <Fact>
        Public Sub ASecondFileBrowsedListsOnlyItsOwnCollections()
            Dim sFolder As String = NewTempFolder("tImpRaccolte")
            Dim sFiles As String() = {IO.Path.Combine(sFolder, "meccanici.imp"), IO.Path.Combine(sFolder, "elettrici.imp")}
            For k As Integer = 0 To 1
                Dim dsFile As New cemfuDataSet()
                dsFile.norPericoloGruppoView.AddnorPericoloGruppoViewRow("IT", {"Rischi meccanici", "Rischi elettrici"}(k), 3)
                Using fs As New IO.FileStream(sFiles(k), IO.FileMode.Create), z As New IO.Compression.DeflateStream(fs, IO.Compression.CompressionMode.Compress)
                    dsFile.WriteXml(z)
                End Using
            Next
            Dim seen As String() = RunBehindTheCheck(Of MachineExportImportRun, String())("tImpRaccolteRun", False, Function(run, cs, g) run.BrowseCollections(cs, sFiles))
            Assert.Equal({"Rischi meccanici", "Rischi elettrici"}, seen)
        End Sub

        ''' <summary>
        ''' Behind the licence check, a user's norm chosen in File > Esporta > Norma and exported to a file, the file
        ''' imported with File > Importa > Norma (its norm chosen) into a new database: the norm is there.
        ''' </summary>
        <Fact>
        Public Sub AnExportedNormIsThereWhenImportedIntoAnotherDatabase()
            Dim sFile As String = IO.Path.Combine(NewTempFolder("tNorExp"), "EN-TEST-1.zxml")
            RunBehindTheCheck(Of MachineExportImportRun, Boolean)("tNorExpDb", False,
                Function(run, cs, gNone)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        For Each sql As String In {"INSERT INTO Norma (GUID, GUIDP_Societa, Tipo, CI, DS, SYS, Area, Localizzazione) VALUES (@n, (SELECT TOP 1 GUID FROM Societa), 'A', 'EN-TEST-1', 'Prova', 0, 'Sicurezza', 'EN')",
                                                   "INSERT INTO Statistiche (GUID, ContatoreEsportazioni, ContatoreImportazioni, ContatoreModifiche, Tabella, dtCreazione, dtModifica) VALUES (@n, 0, 0, 0, 'Norma', GETDATE(), GETDATE())"}
                            Using cmd As New SqlClient.SqlCommand(sql, cn)
                                cmd.Parameters.AddWithValue("@n", Guid.NewGuid())
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    run.ExportImportNorm(cs, sFile, False)
                    Return True
                End Function)
            Assert.True(IO.File.Exists(sFile))

            RunBehindTheCheck(Of MachineExportImportRun, Boolean)("tNorImpDb", False,
                Function(run, cs, gNone)
                    run.ExportImportNorm(cs, sFile, True)
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM Norma WHERE CI = 'EN-TEST-1'", cn)
                            Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works the export and import windows in the program, started in an application domain of its own.</summary>
    Public Class MachineExportImportRun
        Inherits MachineProgramRun

        Private Const STEP_END As Integer = 9

        ''' <summary>The item of that name in the main window's menus, at any depth.</summary>
        Private Shared Function MenuItem(ByVal frmMain As Form, ByVal sName As String) As ToolStripItem
            Dim lisItems As List(Of ToolStripItem) = AllControls(frmMain).OfType(Of MenuStrip)().SelectMany(Function(m) m.Items.Cast(Of ToolStripItem)()).ToList()
            For k As Integer = 0 To lisItems.Count * 100
                If lisItems(k).Name = sName Then Return lisItems(k)
                If TypeOf lisItems(k) Is ToolStripDropDownItem Then lisItems.AddRange(CType(lisItems(k), ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem)())
            Next
            Return Nothing
        End Function

        ''' <summary>The visible window of that class name, or Nothing.</summary>
        Private Shared Function Shown(ByVal sType As String) As Form
            Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = sType AndAlso f.Visible)
        End Function

        ''' <summary>
        ''' Closes what an export or import leaves open, one each call: its message box (first button), then its progress
        ''' window (Chiudi); True when neither is left.
        ''' </summary>
        Private Shared Function CloseTheEnd() As Boolean
            For Each sForm As String In {"frmMsgBox", "frmGenericProgressLog"}
                Dim frm As Form = Shown(sForm)
                If frm IsNot Nothing Then
                    CType(frm.Controls.Find(If(sForm = "frmMsgBox", "buButton0", "buCancel"), True).First(), Button).PerformClick()
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Builds the machine's technical file, then File > Esporta > Macchina: checks the machine listed, names the file
        ''' and presses Esporta; returns the texts of the row listed.
        ''' </summary>
        Public Function ExportMachine(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sFile As String) As String
            Dim sListed As String = Nothing
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmExp As Form = Shown("frmExportMacchina")
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            MenuItem(frmMain, "mnuFileExportMacchina").PerformClick()
                        Case 1
                            If frmExp Is Nothing Then Return False
                            Dim lv As ListView = AllControls(frmExp).OfType(Of ListView)().First(Function(c) c.Name = "grdPreview")
                            sListed = String.Join(";", lv.Items.Cast(Of ListViewItem)().SelectMany(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
                            frmExp.Controls.Find("txtFileName", True).First().Text = sFile
                            lv.Items(0).Checked = True
                            CType(frmExp.Controls.Find("buOk", True).First(), Button).PerformClick()
                            iStep = STEP_END
                        Case Else
                            ' The end of the job is its message (LastPop).
                            If iStep = STEP_END AndAlso Shown("frmMsgBox") Is Nothing Then Return False
                            iStep = STEP_END + 1
                            Return CloseTheEnd()
                    End Select
                    Return False
                End Function)
            Return sListed
        End Function

        ''' <summary>
        ''' Builds the machine's technical file and exports the machine, as File > Esporta > Macchina does, from an export
        ''' window never shown (so nothing is pending in its list); returns whether the export ran.
        ''' </summary>
        Public Function ExportUnlisted(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sFile As String) As Boolean
            Dim boRes As Boolean = False, iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    If iStep = 0 Then
                        iStep = STEP_END
                        Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                        Dim frm As New Global.Jallavik.Macchine.Core.Export.frmExportMacchina(False) With {.FileName = sFile, .SelectedKeys = New List(Of Guid) From {gMacchina}}
                        ' Returns once the steps below have closed its progress window.
                        boRes = Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.OpenPerfExport(New Global.Jallavik.Macchine.Core.WinManager.Events.OpenProFormConsumerEventArgs(frm.DataMemberTable, Guid.Empty, frm.Parameters) With {.ParentConsumer = frm})
                        Return Not boRes
                    End If
                    If iStep = STEP_END AndAlso Shown("frmMsgBox") Is Nothing Then Return False
                    iStep = STEP_END + 1
                    Return CloseTheEnd()
                End Function)
            Return boRes
        End Function

        ''' <summary>
        ''' File > Esporta > Norma: chooses the listed norm, names the file and presses Esporta; or File > Importa > Norma:
        ''' opens the file, chooses its norm and presses Importa.
        ''' </summary>
        Public Sub ExportImportNorm(ByVal sConnection As String, ByVal sFile As String, ByVal boImport As Boolean)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frm As Form = Shown(If(boImport, "frmImportNorma", "frmExportNorma"))
                    Select Case iStep
                        Case 0
                            iStep = If(boImport, 1, 3)
                            MenuItem(frmMain, If(boImport, "mnuFileImportNorma", "mnuFileExportNorma")).PerformClick()
                        Case 1
                            If frm Is Nothing Then Return False
                            iStep = 2
                            CType(frm.Controls.Find("buBrowse", True).First(), Button).PerformClick()
                        Case 2
                            Dim frmDia As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f IsNot frm AndAlso f.Modal)
                            If frmDia Is Nothing Then Return False
                            iStep = 3
                            AllControls(frmDia).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.Visible).Text = sFile
                            AllControls(frmDia).OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Apri").PerformClick()
                        Case 3
                            If frm Is Nothing OrElse Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso f IsNot frm AndAlso f.Modal AndAlso f.GetType().Name = "DialogForm") Then Return False
                            Dim lv As ListView = AllControls(frm).OfType(Of ListView)().First(Function(c) c.Name = "grdPreview")
                            If lv.Items.Count = 0 Then Return False
                            If Not boImport Then frm.Controls.Find("txtFileName", True).First().Text = sFile
                            lv.Items(0).Selected = True
                            lv.Items(0).Focused = True
                            ' The click returns once its message is closed.
                            iStep = STEP_END
                            CType(frm.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case Else
                            ' The end of the job is its message (LastPop).
                            If iStep = STEP_END AndAlso Shown("frmMsgBox") Is Nothing Then Return False
                            iStep = STEP_END + 1
                            Return CloseTheEnd()
                    End Select
                    Return False
                End Function)
        End Sub

        ''' <summary>
        ''' File > Importa > Raccolta: browses each file in turn in the same window; returns, for each, the collections then
        ''' listed (their names as the list shows them, joined by |), and closes the window.
        ''' </summary>
        Public Function BrowseCollections(ByVal sConnection As String, ByVal sFiles As String()) As String()
            Dim seen As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmImp As Form = Shown("frmImportRaccoltaGenerica")
                    Dim frmDia As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f IsNot frmImp AndAlso f.Modal)
                    If seen.Count = sFiles.Length Then Return frmImp Is Nothing
                    If iStep = 0 Then
                        iStep = 1
                        MenuItem(frmMain, "mnuFileImportCollection").PerformClick()
                    ElseIf iStep Mod 2 = 1 Then
                        ' The window, with the file browsed before listed.
                        If frmImp Is Nothing OrElse frmDia IsNot Nothing OrElse (iStep > 1 AndAlso Not frmImp.Controls.Find("grdPreview", True).First().Enabled) Then Return False
                        If iStep > 1 Then seen.Add(String.Join("|", CType(frmImp.Controls.Find("grdPreview", True).First(), ListView).Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(1).Text)))
                        iStep += 1
                        CType(frmImp.Controls.Find(If(seen.Count < sFiles.Length, "buBrowse", "buCancel"), True).First(), Button).PerformClick()
                    Else
                        If frmDia Is Nothing Then Return False
                        AllControls(frmDia).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.Visible).Text = sFiles(iStep \ 2 - 1)
                        iStep += 1
                        AllControls(frmDia).OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Apri").PerformClick()
                    End If
                    Return False
                End Function)
            Return seen.ToArray()
        End Function

        ''' <summary>File > Importa > Macchina: opens the file, checks all its machines and presses OK.</summary>
        Public Sub ImportMachine(ByVal sConnection As String, ByVal sFile As String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmImp As Form = Shown("frmImportMacchina")
                    Select Case iStep
                        Case 0
                            iStep = 1
                            MenuItem(frmMain, "mnuFileImportMacchina").PerformClick()
                        Case 1
                            If frmImp Is Nothing Then Return False
                            iStep = 2
                            CType(frmImp.Controls.Find("buBrowse", True).First(), Button).PerformClick()
                        Case 2
                            Dim frmDia As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f IsNot frmImp AndAlso f.Modal)
                            If frmDia Is Nothing Then Return False
                            iStep = 3
                            Dim cb As ComboBox = AllControls(frmDia).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.Visible)
                            cb.Text = sFile
                            AllControls(frmDia).OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Apri").PerformClick()
                        Case 3
                            If frmImp Is Nothing Then Return False
                            CType(frmImp.Controls.Find("buAll", True).First(), Button).PerformClick()
                            CType(frmImp.Controls.Find("buOk", True).First(), Button).PerformClick()
                            iStep = STEP_END
                        Case Else
                            ' The end of the job is its message (LastPop).
                            If iStep = STEP_END AndAlso Shown("frmMsgBox") Is Nothing Then Return False
                            iStep = STEP_END + 1
                            Return CloseTheEnd()
                    End Select
                    Return False
                End Function)
        End Sub
    End Class

End Namespace
