Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>A machinery document's preview and report from its own window, and the machine's page.</summary>
    Public Class MachinePreviewTests

        ''' <summary>
        ''' Behind the licence check, with the home page closed, a machine's declaration of conformity (DC3) opens as the
        ''' archive opens it, into the empty document area: its preview keeps its accented letters, and its bar merges into
        ''' the main window's, whose Anteprima opens the report chooser with the declaration's report.
        ''' </summary>
        <Fact>
        Public Sub ADeclarationOpenedAloneShowsItsAccentsAndPreviewsFromTheMainBar()
            RunBehindTheCheck(Of PreviewRun, Boolean)("tDCPreview", True,
                Function(run, cs, gMacchina)
                    Dim shown As String() = run.OpenDeclarationAndPreview(cs, gMacchina)
                    Assert.Contains("DICHIARAZIONE CE DI CONFORMITÀ", shown(0))
                    Assert.Equal("Scelta del modello di stampa", shown(1))
                    Assert.Contains("Declaration of Conformity", shown(2))
                    Return True
                End Function)
        End Sub

        ''' <summary>
        ''' Behind the licence check, the page of a machine with its technical file (what a double-click on the machine
        ''' opens) names as its maker the company its project belongs to, when no brand was typed for the machine.
        ''' </summary>
        <Fact>
        Public Sub TheMachinesPageNamesTheCompanyAsItsMaker()
            RunBehindTheCheck(Of PreviewRun, Boolean)("tMacMaker", True,
                Function(run, cs, gMacchina)
                    Assert.Matches("Fabbricante:\s*</th>\s*<td>\s*Officine Rossi\s*</td>", run.MachinePage(cs, gMacchina))
                    Return True
                End Function)
        End Sub
    End Class

    ''' <summary>Works the document windows and the machine's page of the program run behind the licence check.</summary>
    Public Class PreviewRun
        Inherits MachineProgramRun

        ''' <summary>
        ''' Builds the machine's technical file, closes the documents the start opened (the home page), opens the DC3 as the
        ''' archive does and clicks the main window's own Anteprima; returns the preview's text, the title of the window
        ''' that opened and the report it offers (then cancelled).
        ''' </summary>
        Public Function OpenDeclarationAndPreview(ByVal sConnection As String, ByVal gMacchina As Guid) As String()
            Dim sResult As String() = {Nothing, Nothing, Nothing}
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    Dim frmDoc As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmDocDC" AndAlso f.Visible)
                    Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                    Select Case iStep
                        Case 0
                            iStep = 1
                            Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                            For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot frmMain AndAlso Not x.TopLevel AndAlso TypeOf x Is Global.Jallavik.Macchine.Core.frmNavajoBrowser).ToList()
                                f.Close()
                            Next
                        Case 1
                            iStep = 2
                            Dim gDoc As Guid = ds.FascicoloTecnico.First(Function(r) Not r.IsTipoNull AndAlso r.Tipo = "DC3").GUID
                            Global.Jallavik.Macchine.Core.WinManager.WinManager.Current.Open(New Global.Jallavik.Framework.UI.FormManager.Events.OpenDocFormEventArgs("DOCFTDC.DC3", gDoc))
                        Case 2
                            If frmDoc Is Nothing Then Return False
                            iStep = 3
                            sResult(0) = AllControls(frmDoc).First(Function(c) TypeOf c Is RichTextBox).Text
                            ' The main window's own bar, where the shown document's bar merges.
                            Dim itm As ToolStripItem = CType(frmMain.Controls("barMain"), ToolStrip).Items("tbrPrintPreview")
                            If itm Is Nothing Then Return True
                            itm.PerformClick()
                        Case 3
                            If dlg Is Nothing Then Return False
                            sResult(1) = dlg.Text
                            sResult(2) = dlg.Controls.Find("comTitolo", True).First().Text
                            iStep = 4
                            CType(dlg.Controls.Find("buCancel", True).First(), Button).PerformClick()
                        Case 4
                            Return dlg Is Nothing
                    End Select
                    Return False
                End Function)
            Return sResult
        End Function

        ''' <summary>Builds the machine's technical file and opens the machine's page as a double-click does; returns its HTML.</summary>
        Public Function MachinePage(ByVal sConnection As String, ByVal gMacchina As Guid) As String
            Dim sResult As String = Nothing
            Dim iStep As Integer = 0
            RunProgram(sConnection,
                Function(ds As cemfuDataSet, frmMain As Form) As Boolean
                    If iStep = 0 Then
                        iStep = 1
                        Assert.True(Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").GenerateDefaultFT(ds, gMacchina))
                        CType(frmMain, Global.Jallavik.Macchine.App.mdiMain).GoHomeMacchina(gMacchina, 0)
                        Return False
                    End If
                    Dim web As Object = Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f Is Global.Jallavik.Macchine.Core.frmNavajoBrowser AndAlso f.Visible).Select(Function(f) f.Controls.Find("webView", True).FirstOrDefault()).FirstOrDefault()
                    If web Is Nothing OrElse Not CStr(web.DocumentText).Contains("Fabbricante") Then Return False
                    sResult = CStr(web.DocumentText)
                    Return True
                End Function)
            Return sResult
        End Function
    End Class

End Namespace
