Imports System.Reflection
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms

Namespace Jallavik.Tests

    ''' <summary>The machinery program's technical-file documents (015's risk-assessment windows).</summary>
    Public Class MacchineDocumentsTests

        ''' <summary>
        ''' The hazard-based risk assessment (VR2) offers its card bar the default signer and role of a card, which the
        ''' card helpers that it shares with the requirement-based one (frmDocVRVR1.8.vb) take from the VR2 document
        ''' the window holds before they fall back to the current user.
        ''' </summary>
        <Fact>
        Public Sub TheHazardRiskAssessmentSignsItsCardsWithItsOwnSignerAndRole()
            ' The program runs in an application domain of its own: its statics (BaseApp.Current) are not the other tests'.
            Dim domain As AppDomain = AppDomain.CreateDomain("CEMDocuments", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                Dim run As DocumentsRun = CType(domain.CreateInstanceAndUnwrap(GetType(DocumentsRun).Assembly.FullName, GetType(DocumentsRun).FullName), DocumentsRun)
                Assert.Equal(New String() {"Mario Rossi", "Responsabile sicurezza"}, run.DefaultSignerAndRole(" Mario Rossi ", "Responsabile sicurezza"))
            Finally
                AppDomain.Unload(domain)
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Runs the machinery program's start steps that set up its windows (Start and proInit of CEMApp, which come
    ''' before the licence check) in its own application domain, and works one of its document windows there.
    ''' </summary>
    Public Class DocumentsRun
        Inherits MarshalByRefObject

        ''' <summary>
        ''' Creates the VR2 window on a VR2 document with that signer and role and asks it, as its card bar does, for a
        ''' card's default signer and role.
        ''' </summary>
        Public Function DefaultSignerAndRole(ByVal sFirma As String, ByVal sMansione As String) As String()
            Dim app As Global.Jallavik.Macchine.App.CEMApp = CType(BaseApp.Current(GetType(Global.Jallavik.Macchine.App.CEMApp)), Global.Jallavik.Macchine.App.CEMApp)
            app.Start(New String() {})
            Assert.True(CBool(GetType(Global.Jallavik.Macchine.App.CEMApp).GetMethod("proInit", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing)))

            Dim ds As New cemfuDataSet()
            Dim rowVR2 As cemfuDataSet.docFTVRRow = ds.docFTVR.NewdocFTVRRow()
            rowVR2.GUID = Guid.NewGuid()
            rowVR2.Firma = sFirma
            rowVR2.Mansione = sMansione
            ds.docFTVR.AdddocFTVRRow(rowVR2)

            Using frm As New frmDocVRVR2()
                GetType(frmDocVR).GetProperty("SelectedVR2").SetValue(frm, rowVR2)
                Dim execute As MethodInfo = GetType(frmDocVRVR2).GetMethod("OnExecuteSchedaCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                Dim eFirma As New ExecuteUICommandCancelEventArgs("FirmaSchedaDefault")
                Dim eMansione As New ExecuteUICommandCancelEventArgs("MansioneSchedaDefault")
                Assert.True(CBool(execute.Invoke(frm, New Object() {frm, eFirma})))
                Assert.True(CBool(execute.Invoke(frm, New Object() {frm, eMansione})))
                Return New String() {CStr(eFirma.Value), CStr(eMansione.Value)}
            End Using
        End Function

    End Class

End Namespace
