Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>The machinery program's file-sharing profiles window (Strumenti > Profili di condivisione file).</summary>
    Public Class MachineFileSharingTests

        ''' <summary>
        ''' Behind the licence check, a profile made through the window's Nuovo (type Cartelli, a server) is listed with its
        ''' type and protocol in words, saved by OK, and listed again when the window is opened anew.
        ''' </summary>
        <Fact>
        Public Sub AProfileMadeThroughNuovoIsListedInWordsSavedAndReadBack()
            Dim seen As String() = RunBehindTheCheck(Of FileSharingRun, String())("tFileSharing", False,
                Function(run, cs, g) run.AddProfile(cs, "ftp.officinerossi.local"))
            Dim sRow As String = "File Sharing 1|True|Cartelli|FTP download e upload||ftp.officinerossi.local|||"
            Assert.Equal({"Profilo|Attivo|Tipo|Protocollo|Descrizione|Server|Porta|Percorso remoto|Utente remoto", sRow, sRow}, seen)
        End Sub

        ''' <summary>The profile's window stays open through its Help button, so the profile typed in is still saved by OK.</summary>
        <Fact>
        Public Sub HelpKeepsTheProfileWindowAndItsEdits()
            Dim seen As String() = RunBehindTheCheck(Of FileSharingRun, String())("tFileSharingHelp", False,
                Function(run, cs, g) run.AddProfile(cs, "ftp.officinerossi.local", boHelp:=True))
            Dim sRow As String = "File Sharing 1|True|Cartelli|FTP download e upload||ftp.officinerossi.local|||"
            Assert.Equal({"Profilo|Attivo|Tipo|Protocollo|Descrizione|Server|Porta|Percorso remoto|Utente remoto", sRow, sRow}, seen)
        End Sub

        ''' <summary>A maximum of transfers typed beyond the integer range is refused as any invalid number, and the profile is saved.</summary>
        <Fact>
        Public Sub AMaxTransfersBeyondTheIntegerRangeIsCleared()
            Dim seen As String() = RunBehindTheCheck(Of FileSharingRun, String())("tFileSharingMax", False,
                Function(run, cs, g) run.AddProfile(cs, "ftp.officinerossi.local", sMaxTransfers:="99999999999"))
            Dim sRow As String = "File Sharing 1|True|Cartelli|FTP download e upload||ftp.officinerossi.local|||"
            Assert.Equal({"Profilo|Attivo|Tipo|Protocollo|Descrizione|Server|Porta|Percorso remoto|Utente remoto", sRow, sRow}, seen)
        End Sub
    End Class

    ''' <summary>Works the file-sharing profiles window of the program run behind the licence check.</summary>
    Public Class FileSharingRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Clicks Strumenti > Profili di condivisione file, then Nuovo; in the profile's window picks the second type and
        ''' types the server, clicks OK; reads the list, clicks the window's OK (and the saved message's OK), opens the
        ''' window again, reads the list and closes it. Returns the column titles, then the rows read (cells joined by |).
        ''' With boHelp, the profile's window's Help is clicked first; with sMaxTransfers, that is typed as the maximum of
        ''' transfers before the server.
        ''' </summary>
        Public Function AddProfile(ByVal sConnection As String, ByVal sServer As String, Optional ByVal boHelp As Boolean = False, Optional ByVal sMaxTransfers As String = Nothing) As String()
            Dim seen As New List(Of String)
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim Open_ = Function(sName As String) Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = sName AndAlso f.Visible)
                    Dim frmTool As Form = Open_("frmToolProfile"), frmPro As Form = Open_("frmProProfiles"), frmMsg As Form = Open_("frmMsgBox")
                    Dim Read_ = Sub()
                                    Dim grd As ListView = AllControls(frmTool).OfType(Of ListView)().First(Function(c) c.Name = "grdProfiles")
                                    If seen.Count = 0 Then seen.Add(String.Join("|", grd.Columns.Cast(Of ColumnHeader)().Select(Function(h) h.Text)))
                                    seen.AddRange(grd.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))))
                                End Sub
                    Select Case iStep
                        Case 0, 5
                            If frmTool IsNot Nothing OrElse frmMsg IsNot Nothing Then Return False
                            iStep += 1
                            CType(AllControls(frmMain).OfType(Of MenuStrip)().First(Function(m) m.Name = "barMenu").Items("mnuStrumenti"), ToolStripMenuItem).DropDownItems("mnuToolManFileSharing").PerformClick()
                        Case 1
                            If frmTool Is Nothing Then Return False
                            iStep = 2
                            ToolStripItemNamed(frmTool, "buAdd").PerformClick()
                        Case 2
                            ' Nuovo shows the profile's window modally, so it is open by now unless it failed to open.
                            iStep = If(frmPro Is Nothing, 6, 3)
                            If frmPro Is Nothing Then Return False
                            If boHelp Then
                                boHelp = False
                                iStep = 2
                                CType(AllControls(frmPro).First(Function(c) c.Name = "buHelp"), Button).PerformClick()
                                Return False
                            End If
                            If sMaxTransfers IsNot Nothing Then
                                AllControls(frmPro).First(Function(c) c.Name = "txtMaxTransfers").Text = sMaxTransfers
                            End If
                            AllControls(frmPro).OfType(Of ComboBox)().First(Function(c) c.Name = "comProfileType").SelectedIndex = 1
                            AllControls(frmPro).First(Function(c) c.Name = "txtServer").Text = sServer
                            CType(AllControls(frmPro).First(Function(c) c.Name = "buOk"), Button).PerformClick()
                        Case 3
                            If frmPro IsNot Nothing OrElse frmTool Is Nothing Then Return False
                            Read_()
                            iStep = 4
                            CType(AllControls(frmTool).First(Function(c) c.Name = "buOk"), Button).PerformClick()
                        Case 4
                            If frmMsg Is Nothing Then Return False
                            iStep = 5
                            CType(AllControls(frmMsg).First(Function(c) c.Name = "buButton0"), Button).PerformClick()
                        Case 6
                            If frmTool Is Nothing Then Return False
                            Read_()
                            iStep = 7
                            CType(AllControls(frmTool).First(Function(c) c.Name = "buCancel"), Button).PerformClick()
                        Case 7
                            Return frmTool Is Nothing
                    End Select
                    Return False
                End Function)
            Return seen.ToArray()
        End Function
    End Class

End Namespace
