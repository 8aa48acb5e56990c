Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>The machinery program's File menu: the database's backup and restore wizards, Salva tutto.</summary>
    Public Class MachineFileMenuTests

        ''' <summary>
        ''' Behind the licence check, File > Backup del database with no file chosen writes the server's default backup
        ''' file; the company is deleted; File > Ripristino del database with that file chosen in the server's folders
        ''' brings the company back. Neither wizard shows a raw text key nor a message other than its questions and
        ''' reports.
        ''' </summary>
        <Fact>
        Public Sub ACompanyDeletedAfterABackupIsBackAfterTheRestoreOfThatBackup()
            RunBehindTheCheck(Of MachineFileMenuRun, Boolean)("tRestore", True,
                Function(run, cs, gMacchina)
                    Dim sFolder As String = CStr(Scalar(cs, "SELECT SERVERPROPERTY('InstanceDefaultBackupPath')", Nothing))
                    Dim sShown As String() = run.BackupDeleteRestore(cs, sFolder)

                    Assert.DoesNotContain("BackupReq", sShown(0))
                    Assert.Equal("1430 1435 1510 1515", sShown(1))
                    Assert.Equal(1, Scalar(cs, "SELECT COUNT(*) FROM Azienda WHERE RagioneSociale = 'Officine Rossi'", Nothing))
                    Return True
                End Function)
        End Sub

        ''' <summary>
        ''' Behind the licence check, with the machine's DC3 open as the archive opens it and its place typed, Salva tutto
        ''' (the main window's buSaveAll) saves it: the place is in the docFTDC row and the window is no longer modified.
        ''' </summary>
        <Fact>
        Public Sub SalvaTuttoSavesAModifiedDocumentWindow()
            RunBehindTheCheck(Of MachineFileMenuRun, Boolean)("tSaveAll", True,
                Function(run, cs, gMacchina)
                    Dim gDoc As Guid = run.TypeDeclarationPlaceAndSaveAll(cs, gMacchina, "Torino")

                    Assert.Equal("Torino", Scalar(cs, "SELECT Luogo FROM docFTDC WHERE GUID = @g", gDoc))
                    Return True
                End Function)
        End Sub

        Friend Shared Function Scalar(ByVal cs As String, ByVal sql As String, ByVal g As Object) As Object
            Using cn As New SqlClient.SqlConnection(cs), cmd As New SqlClient.SqlCommand(sql, cn)
                If g IsNot Nothing Then cmd.Parameters.AddWithValue("@g", g)
                cn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Function
    End Class

    ''' <summary>Works the File menu's windows in the program, started in an application domain of its own.</summary>
    Public Class MachineFileMenuRun
        Inherits MachineProgramRun

        ''' <summary>The item of that name on the main window's menus, at any depth.</summary>
        Private Shared Function MenuItemNamed(ByVal frmMain As Form, ByVal sName As String) As ToolStripMenuItem
            Dim Find_ As Func(Of ToolStripItemCollection, ToolStripMenuItem) = Nothing
            Find_ = Function(col) col.OfType(Of ToolStripMenuItem)().Select(Function(i) If(i.Name = sName, i, Find_(i.DropDownItems))).FirstOrDefault(Function(i) i IsNot Nothing)
            Return AllControls(frmMain).OfType(Of MenuStrip)().Select(Function(m) Find_(m.Items)).First(Function(i) i IsNot Nothing)
        End Function

        Private Shared Sub Click_(ByVal frm As Form, ByVal sName As String)
            CType(frm.Controls.Find(sName, True).First(), Button).PerformClick()
        End Sub

        ''' <summary>
        ''' Runs the backup wizard through with no file chosen, deletes the company, project and machine, then runs the
        ''' restore wizard choosing the default backup file in the server's folder sFolder; returns the wizards'
        ''' requirements and the numbers of the messages shown.
        ''' </summary>
        Public Function BackupDeleteRestore(ByVal sConnection As String, ByVal sFolder As String) As String()
            Dim lisShown As New List(Of String), sRequirements As String = ""
            Dim iPhase As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmTop As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso (f.Modal OrElse f.Name.StartsWith("frmWizard")))
                    If frmTop Is Nothing Then
                        If iPhase = 2 Then Return True
                        Dim mnu As ToolStripMenuItem = MenuItemNamed(frmMain, If(iPhase = 0, "mnuFileBackupDB", "mnuFileRestoreDB"))
                        If Not mnu.Enabled Then Return False
                        If iPhase = 1 Then
                            For Each sql As String In {"DELETE FROM Macchina", "DELETE FROM Progetto", "DELETE FROM Azienda"}
                                MachineFileMenuTests.Scalar(sConnection, sql, Nothing)
                            Next
                        End If
                        iPhase += 1
                        mnu.PerformClick()
                        Return False
                    End If
                    If TypeOf frmTop Is Global.Jallavik.Framework.App.frmMsgBox Then
                        lisShown.Add(frmTop.Text.Split(" "c)(0))
                        Click_(frmTop, "buButton0")
                    ElseIf TypeOf frmTop Is Global.Jallavik.Framework.UI.Data.Sql.frmBackupRestoreProgress Then
                        Click_(frmTop, "buOk")
                    ElseIf TypeOf frmTop Is Global.Jallavik.Framework.UI.Data.Sql.frmBrowseServerDirectories Then
                        ' The server's drive, then its folders down to sFolder, then the backup file, as a user opens them.
                        Dim tv As TreeView = CType(frmTop.Controls.Find("tvDir", True).First(), TreeView)
                        Dim n As TreeNode = tv.Nodes(0)
                        For Each sPart As String In sFolder.Split({"/"c, "\"c}, StringSplitOptions.RemoveEmptyEntries).Concat({"CEMFUL.BAK"})
                            n.Expand()
                            n = n.Nodes.Cast(Of TreeNode)().First(Function(x) x.Text = sPart)
                        Next
                        tv.SelectedNode = n
                        Click_(frmTop, "buOk")
                    Else
                        Dim wiz As Control = frmTop.Controls.Find("wizMain", True).First()
                        Dim sPage As String = CType(wiz.GetType().GetProperty("Page").GetValue(wiz), Control).Name
                        If sPage = "pagRequirements" Then
                            sRequirements &= frmTop.Controls.Find("txtRequirements", True).First().Text
                            CType(frmTop.Controls.Find("cheAgreement", True).First(), CheckBox).Checked = True
                        End If
                        If sPage = "pagSource" AndAlso frmTop.Controls.Find("txtSetDevice", True).First().Text = "" Then
                            Click_(frmTop, "buBrowseServer")
                        Else
                            Click_(frmTop, "buNext")
                        End If
                    End If
                    Return False
                End Function)
            Return {sRequirements, String.Join(" ", lisShown)}
        End Function
        ''' <summary>
        ''' Builds the machine's technical file, opens its DC3 as the archive does, types the place and clicks Salva tutto
        ''' on the main window; returns the document's GUID once the window is no longer modified.
        ''' </summary>
        Public Function TypeDeclarationPlaceAndSaveAll(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sLuogo As String) As Guid
            Dim gDoc As Guid = Guid.Empty
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmDocDC" AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            gDoc = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "DC3").GUID
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDC.DC3", gDoc))
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            Dim txt As Control = frmDoc.Controls.Find("txtLuogo", True).First()
                            txt.Focus()
                            txt.Text = sLuogo
                        Case 2
                            iStep = 3
                            ToolStripItemNamed(frmMain, "buSaveAll").PerformClick()
                        Case 3
                            Return Not CType(frmDoc, Global.Jallavik.Macchine.Core.WinManager.Forms.frmDoc).isModi
                    End Select
                    Return False
                End Function)
            Return gDoc
        End Function
    End Class

End Namespace
