Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machinery program's declaration of incorporation (015's frmDocDF) of a partly completed machine.</summary>
    Public Class MachineDFTests

        ''' <summary>
        ''' Behind the licence check, a machine on 2006/42/CE whose CE-marking process has "Quasi macchina" ticked gets a
        ''' declaration of incorporation (DF2); opened as the archive opens it, an essential requirement is chosen in its
        ''' requirements window (Norme > Scegli...); saved, closed and opened again, the requirement is shown, and it is in
        ''' the database row.
        ''' </summary>
        <Fact>
        Public Sub ADeclarationOfIncorporationsChosenRequirementIsThereWhenItIsOpenedAgain()
            RunBehindTheCheck(Of MachineDFRun, Boolean)("tDFReq", True,
                Function(run, cs, gMacchina)
                    Dim shown As String() = run.ChooseRequirementAndReopen(cs, gMacchina, "1.3")

                    Assert.Equal("1.3", shown(0))
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        Using cmd As New SqlClient.SqlCommand("SELECT NormeTDS FROM docFTDF WHERE GUID = @g", cn)
                            cmd.Parameters.AddWithValue("@g", New Guid(shown(1)))
                            Assert.Equal("1.3", cmd.ExecuteScalar())
                        End Using
                    End Using
                    Return True
                End Function)
        End Sub

        ''' <summary>
        ''' The EU declaration of conformity of Regulation (EU) 2023/1230 (DC4), as its window previews it right after the
        ''' technical file makes it (no machine header row read yet), shows its form instead of the preview's exception.
        ''' </summary>
        <Fact>
        Public Sub AnEUDeclarationOfConformityIsPreviewedBeforeItsMachineHeaderIsRead()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDC4Preview", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As MachineDFRun = CType(domain.CreateInstanceAndUnwrap(GetType(MachineDFRun).Assembly.FullName, GetType(MachineDFRun).FullName), MachineDFRun)
                Dim sRtf As String = run.PreviewDC4("Torino")
                Assert.DoesNotContain("eccezione", sRtf)
                Assert.Contains("2023/1230", sRtf)
                Assert.Contains("Torino", sRtf)
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub

        ''' <summary>A declaration of conformity's other directives typed on two lines print as two paragraphs, the second whole.</summary>
        <Fact>
        Public Sub ADeclarationsOtherDirectivesKeepTheirSecondLine()
            Assert.Contains("Alfa\par Beta", PreviewDC1("Alfa" & Environment.NewLine & "Beta")(0))
        End Sub

        ''' <summary>A declaration of conformity with no norm prints form 1 (98/37/CE), so its labels come from form 1's table.</summary>
        <Fact>
        Public Sub ADeclarationWithNoNormReadsItsLabelsFromFormOne()
            Assert.Equal("ReportDC1", PreviewDC1(String.Empty)(1))
        End Sub

        Private Shared Function PreviewDC1(ByVal sAltre As String) As String()
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDC1Preview", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Return CType(domain.CreateInstanceAndUnwrap(GetType(MachineDFRun).Assembly.FullName, GetType(MachineDFRun).FullName), MachineDFRun).PreviewDC1(sAltre)
            Finally
                AppDomain.Unload(domain)
            End Try
        End Function
    End Class

    ''' <summary>Works the declaration of incorporation's window in the program, started in an application domain of its own.</summary>
    Public Class MachineDFRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Builds the machine's technical file from its process with "Quasi macchina" (DF2) ticked, opens the DF2
        ''' document, chooses the requirement in frmToolRequisiti, saves, closes and opens it again; returns the
        ''' requirements shown, and the document's GUID.
        ''' </summary>
        Public Function ChooseRequirementAndReopen(ByVal sConnection As String, ByVal gMacchina As Guid, ByVal sRequisito As String) As String()
            Dim sResult As String() = {Nothing, Nothing}
            Dim gDF As Guid = Guid.Empty
            Dim Open_ = Sub() Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDF.DF2", gDF))
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmDocDF AndAlso f.Visible)
                    Dim frmReq As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is Global.Jallavik.Macchine.Core.frmToolRequisiti AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            ' The machine's process as its property window holds it, "Quasi macchina" ticked (the tree writes
                            ' the step's Check), then the technical file built from it.
                            Dim dfa As Global.Jallavik.Macchine.App.DataObjectFactoryAssistant = Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient")
                            Dim dsProcesso As DataSet = dfa.SyncMacchinaProcessoMarcatura(ds, gMacchina)
                            dsProcesso.Tables("TipoSchemaProcesso").Select("Tipo = 'DF2'").Single()("Check") = 1
                            Assert.True(dfa.GenerateDefaultFT(ds, gMacchina, dsProcesso))
                            gDF = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "DF2").GUID
                            Open_()
                        Case 1
                            If frmDoc Is Nothing Then Return False
                            iStep = 2
                            ' The Norme page, then its Scegli... (requirements).
                            Dim bu As Button = CType(frmDoc.Controls.Find("buNormeT", True).First(), Button)
                            Dim page As Control = bu
                            While Not TypeOf page Is TabPage
                                page = page.Parent
                            End While
                            CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
                            bu.PerformClick()
                        Case 2
                            If frmReq Is Nothing Then Return False
                            iStep = 3
                            Dim lv As ListView = CType(frmReq.Controls.Find("grdRequisiti", True).First(), ListView)
                            lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = sRequisito).Checked = True
                            CType(frmReq.Controls.Find("buOk", True).First(), Button).PerformClick()
                        Case 3
                            If frmReq IsNot Nothing Then Return False
                            iStep = 4
                            ToolStripItemNamed(frmMain, "tbrSave").PerformClick()
                        Case 4
                            iStep = 5
                            frmDoc.Close()
                        Case 5
                            If frmDoc IsNot Nothing Then Return False
                            iStep = 6
                            Open_()
                        Case 6
                            If frmDoc Is Nothing Then Return False
                            sResult = {frmDoc.Controls.Find("txtNormeTDS", True).First().Text, gDF.ToString()}
                            Return True
                    End Select
                    Return False
                End Function)
            Return sResult
        End Function

        ''' <summary>
        ''' Starts the program's windows (Start and proInit, before the licence check) and previews a new DC4 of
        ''' Regulation (EU) 2023/1230 with that place, as frmDocDCDC4 does; returns the RTF.
        ''' </summary>
        Public Function PreviewDC4(ByVal sLuogo As String) As String
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))

            Dim ds As New cemfuDataSet()
            Dim rowFT As cemfuDataSet.FascicoloTecnicoRow = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            rowFT.GUID = Guid.NewGuid()
            rowFT.CI = "DC4-001/000003"
            rowFT.Tipo = "DC4"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)
            Dim rowDC As cemfuDataSet.docFTDCRow = ds.docFTDC.NewdocFTDCRow()
            rowDC.GUID = rowFT.GUID
            rowDC.GUID_Norma = BaseApp.Current.GlobalGUID("Regolamento (UE) 2023/1230")
            rowDC.Luogo = sLuogo
            rowDC.dtDoc = Now
            ds.docFTDC.AdddocFTDCRow(rowDC)
            Return New Global.Jallavik.Macchine.Core.Export.RTF.clDCPreviewRTF(Of cemfuDataSet.docFTDCRow)() With {.Localizzazione = "IT"}.ToFormattedString(rowDC)
        End Function

        ''' <summary>
        ''' After PreviewDC4 (which starts the program's windows), previews a declaration with no norm and those other
        ''' directives; returns the RTF and the locale table the preview read its labels from.
        ''' </summary>
        Public Function PreviewDC1(ByVal sAltre As String) As String()
            PreviewDC4(String.Empty)
            Dim ds As New cemfuDataSet()
            Dim rowDC As cemfuDataSet.docFTDCRow = ds.docFTDC.NewdocFTDCRow()
            rowDC.GUID = Guid.NewGuid()
            rowDC.AltreDirettive = sAltre
            ds.docFTDC.AdddocFTDCRow(rowDC)
            Dim clPreview As New Global.Jallavik.Macchine.Core.Export.RTF.clDCPreviewRTF(Of cemfuDataSet.docFTDCRow)() With {.Localizzazione = "IT"}
            Return {clPreview.ToFormattedString(rowDC), clPreview.LocaleTableName}
        End Function
    End Class

End Namespace
