Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>015's windows as the program opens them: their layout (texts, places, sizes) read from their resources.</summary>
    Public Class MacchineFormsWindowsTests

        ''' <summary>The controls inside a control, at every depth.</summary>
        Private Shared Iterator Function Descendants(c As Control) As IEnumerable(Of Control)
            For Each child As Control In c.Controls
                Yield child
                For Each d In Descendants(child)
                    Yield d
                Next
            Next
        End Function

        ''' <summary>
        ''' File > New > Company opens the window registered as "Azienda.pro", which the program's window manager finds
        ''' in JallavikMacchineForms.dll and creates by that name. Its general page (the company's name and registry data)
        ''' shows every field: each label carries its Italian text, and each label, box and list lies inside its
        ''' container, up to the window, once the window is laid out at its size.
        ''' </summary>
        <Fact>
        Public Sub TheCompanyWindowShowsEveryFieldWithItsText()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            ' The program's proInit sets its icon manager before any window opens.
            Global.Jallavik.Framework.UI.Icons.absIconManager.Current = New Global.Jallavik.Macchine.Icons.clIconManager
            ' The list of company states that the window binds its state box to, which the program's locale data set holds.
            If Not BaseApp.Current.LocaleDataSet.Tables.Contains("StatoAzienda") Then
                Dim tList As DataTable = BaseApp.Current.LocaleDataSet.Tables.Add("StatoAzienda")
                tList.Columns.Add("CI", GetType(String))
                tList.Columns.Add("DS", GetType(String))
                tList.Columns.Add("IconIndex", GetType(Integer))
            End If

            ' The machinery program's forms only: the tests' folder also holds ADR's, which name their company window alike
            Dim fm As New FormManager(String.Empty)
            fm.AddFormType(GetType(frmProAzienda).Assembly)
            Using frm As Form = fm.CreateForm("Azienda.pro")
                Assert.IsType(Of frmProAzienda)(frm)
                Assert.Equal("Proprietà dell'azienda", frm.Text)
                ' Laid out as the window shows, without its Load (which reads the company from the database).
                For Each c In New Control() {frm}.Concat(Descendants(frm))
                    Dim h = c.Handle
                Next
                For Each c In New Control() {frm}.Concat(Descendants(frm))
                    c.PerformLayout()
                Next

                Dim page As Control = frm.Controls.Find("P1", True).Single()
                Assert.Equal("Generale", page.Text)
                Dim fields = Descendants(page).Where(Function(c) TypeOf c Is Label OrElse TypeOf c Is TextBox OrElse TypeOf c Is ComboBox).ToList()
                Assert.Contains(fields, Function(c) c.Name = "txtRagioneSociale")
                Assert.Contains(fields, Function(c) c.Name = "txtSito")
                For Each c In fields
                    If TypeOf c Is Label Then Assert.False(String.IsNullOrWhiteSpace(c.Text), c.Name & " has no text")
                    Assert.True(c.Width > 0 AndAlso c.Height > 0, c.Name & " has no size")
                    Dim child As Control = c
                    Do While child IsNot frm
                        Dim parent As Control = child.Parent
                        Assert.True(parent.ClientRectangle.Contains(child.Bounds),
                                    String.Format("{0} ({1}) lies outside {2} ({3})", child.Name, child.Bounds, parent.Name, parent.ClientRectangle))
                        child = parent
                    Loop
                Next
            End Using
        End Sub

    End Class

End Namespace
