Imports System.Reflection
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>Tests of 015 JallavikMacchineForms: the machinery program's document and property windows.</summary>
    Public Class MacchineFormsTests

        ''' <summary>
        ''' The technical file's properties window checks each bound field before a save (frmPro's proValidateField
        ''' hands the field and its value to the window's eValidateFieldValue): the state, the type, the machine and
        ''' the norm are required, and an empty one gives the localised "required" message that blocks the save,
        ''' while a filled one gives none.
        ''' </summary>
        <Fact>
        Public Sub TheTechnicalFileRefusesASaveWithoutItsRequiredFields()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            ' The program's proInit sets its icon manager before any window opens.
            Global.Jallavik.Framework.UI.Icons.absIconManager.Current = New Global.Jallavik.Macchine.Icons.clIconManager

            ' The localised message of an empty field, as the program's locale data set holds it.
            Dim tMessages As DataTable = BaseApp.Current.LocaleDataSet.Tables("FieldErrorMessage")
            If tMessages Is Nothing Then
                tMessages = BaseApp.Current.LocaleDataSet.Tables.Add("FieldErrorMessage")
                tMessages.Columns.Add("ID", GetType(String))
                tMessages.Columns.Add("DS", GetType(String))
                tMessages.PrimaryKey = New DataColumn() {tMessages.Columns("ID")}
            End If
            ' The lists the window binds its combos to, which the program's locale data set holds beside the messages.
            For Each sList In {"StatoFascicoloTecnico", "TipoFascicoloTecnico", "StatoMacchina"}
                If Not BaseApp.Current.LocaleDataSet.Tables.Contains(sList) Then
                    Dim tList As DataTable = BaseApp.Current.LocaleDataSet.Tables.Add(sList)
                    tList.Columns.Add("CI", GetType(String))
                    tList.Columns.Add("DS", GetType(String))
                    tList.Columns.Add("IconIndex", GetType(Integer))
                End If
            Next
            For Each sField In {"TIPO", "STATO"}
                Dim sKey = String.Format("FASCICOLOTECNICO.{0}.{1}", sField, CStr(enFieldErrorType.NullValue))
                If tMessages.Rows.Find(sKey) Is Nothing Then tMessages.Rows.Add(sKey, sField & " required")
            Next

            Using frm As New frmProFascicoloTecnico()
                Dim validate As MethodInfo = GetType(Global.Jallavik.Macchine.Core.WinManager.Forms.frmPro).GetMethod("OnValidateFieldValue", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)

                Assert.Equal("TIPO required", CStr(validate.Invoke(frm, New Object() {"Tipo", String.Empty})))
                Assert.Equal("TIPO required", CStr(validate.Invoke(frm, New Object() {"Tipo", "   "})))
                Assert.Equal("STATO required", CStr(validate.Invoke(frm, New Object() {"Stato", Nothing})))
                Assert.Equal(String.Empty, CStr(validate.Invoke(frm, New Object() {"Tipo", "VR2"})))
                Assert.Equal(String.Empty, CStr(validate.Invoke(frm, New Object() {"Stato", "CRE"})))
            End Using
        End Sub

        ''' <summary>
        ''' A norm's items numbered with letters run a to z, aa to az, then aaa: the 53rd item is "aaa" (it was "a{", the
        ''' character after z).
        ''' </summary>
        <Fact>
        Public Sub TheFiftyThirdLetteredItemIsNumberedAaa()
            Dim nNodo As New clNodoNorma()
            Assert.Equal("az", nNodo.ConvertiAraboIn(52, Global.Jallavik.Macchine.Core.UI.enTipoNumerazione.AlfabetoMinuscolo))
            Assert.Equal("aaa", nNodo.ConvertiAraboIn(53, Global.Jallavik.Macchine.Core.UI.enTipoNumerazione.AlfabetoMinuscolo))
        End Sub

        ''' <summary>
        ''' The card editing tool shows the date of the card selected in it: a card without a date, selected after one
        ''' with a date, leaves the date picker blank, not on the other card's date.
        ''' </summary>
        <Fact>
        Public Sub TheCardEditorShowsNoDateForACardWithoutOne()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As New Global.Jallavik.Macchine.Datasets.cemfuDataSet()
            ds.EnforceConstraints = False
            Dim rowDated = ds.docFTASScheda.NewdocFTASSchedaRow()
            rowDated.GUID = Guid.NewGuid()
            rowDated.dtScheda = New Date(2024, 3, 15)
            ds.docFTASScheda.AdddocFTASSchedaRow(rowDated)
            Dim rowUndated = ds.docFTASScheda.NewdocFTASSchedaRow()
            rowUndated.GUID = Guid.NewGuid()
            ds.docFTASScheda.AdddocFTASSchedaRow(rowUndated)

            Using frm As New frmToolASEditing()
                frm.Show()
                Dim dtp = CType(frm.Controls.Find("comDocdtDoc", True)(0), System.Windows.Forms.DateTimePicker)
                frm.SelectedScheda = rowDated
                Assert.Contains("2024", dtp.Text)
                frm.SelectedScheda = rowUndated
                Assert.Equal(String.Empty, dtp.Text.Trim())
                Assert.True(rowUndated.IsdtSchedaNull)
            End Using
        End Sub

    End Class

End Namespace
