Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Xunit
Imports FM = Jallavik.Framework.UI.FormManager.FormManager

Namespace Jallavik.Tests

    ''' <summary>The smallest application, as a program derives it from BaseApp.</summary>
    Public Class UiTestApp
        Inherits BaseApp

        Public Overrides ReadOnly Property WindowsTitle As String
            Get
                Return "UI test"
            End Get
        End Property

        Public Overrides ReadOnly Property ProductInternalCode As String
            Get
                Return "TSTUI"
            End Get
        End Property

        Public Overrides ReadOnly Property DatabaseInternalCode(iDatabaseVersion As Integer) As String
            Get
                Return "TSTUI" & iDatabaseVersion.ToString()
            End Get
        End Property

        Public Overrides Function StartWindowsFormApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function StartConsoleApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function WindowsFormApplicationLoop() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>A program's document window for the entity Etichetta, registered by its attribute.</summary>
    <CALVIVANWindow("Etichetta.doc", False)>
    Public Class frmDocEtichettaTest
        Inherits DockContent
        Implements IFormManagerSupport(Of OpenDocFormEventArgs)

        Public Property Parameters As OpenDocFormEventArgs Implements IFormManagerSupport(Of OpenDocFormEventArgs).Parameters

        Public ReadOnly Property Activations As New List(Of OpenDocFormEventArgs)

        Public Function ActivateWithParameters(args As OpenDocFormEventArgs) As Boolean Implements IFormManagerSupport(Of OpenDocFormEventArgs).ActivateWithParameters
            Activations.Add(args)
            Parameters = args
            Return True
        End Function
    End Class

    ''' <summary>010: the FormManager opens a program's windows by entity name in the main window's dock panel.</summary>
    Public Class FormManagerTests

        Private Shared Function StartedApp() As BaseApp
            Dim app As BaseApp = BaseApp.Current(GetType(UiTestApp))
            app.Start(New String() {})
            Return app
        End Function

        ''' <summary>The main window's dock panel, given to the manager as mdiMain does, with the forms of this assembly.</summary>
        Private Shared Function InitManager(host As Form) As FM
            Dim dp As New WeifenLuo.WinFormsUI.Docking.DockPanel With {.Dock = DockStyle.Fill, .Theme = New Jallavik.Framework.UI.DockingSuite.ThemeVS2015.VS2015BlueTheme()}
            host.Controls.Add(dp)
            host.Show()
            Dim fm As FM = FM.Current(GetType(FM))
            fm.AddFormType(GetType(frmDocEtichettaTest).Assembly)
            fm.Init(dp)
            Return fm
        End Function

        <Fact>
        Public Sub OpenDOC_ByEntityName_ShowsTheRegisteredWindowOnceAnObject()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)
                Dim opened As New List(Of Object)
                AddHandler fm.eOpenedForm, Sub(sender, e) opened.Add(sender)
                Dim gEtichetta As Guid = Guid.NewGuid()

                Dim res As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("Etichetta", gEtichetta))

                Assert.True(res.Item1)
                Dim doc As frmDocEtichettaTest = Assert.IsType(Of frmDocEtichettaTest)(res.Item2)
                Assert.Same(fm.Parent, doc.DockPanel)
                Assert.Equal(gEtichetta, doc.Parameters.ObjectGUID)
                Assert.Equal(New Object() {doc}, opened.ToArray())
                Assert.Equal(1, fm.MainDisplaySession.CurrentContent.Select("State = 'CRE' AND Key = 'etichetta.doc'").Length)

                ' The same object again (any case of the name) activates that window with the new arguments.
                Dim again As New OpenDocFormEventArgs("etichetta", gEtichetta)
                Dim res2 As Tuple(Of Boolean, Form) = fm.OpenDOC(again)
                Assert.True(res2.Item1)
                Assert.Same(doc, res2.Item2)
                Assert.Same(again, Assert.Single(doc.Activations))

                ' Another object gets a window of its own.
                Dim res3 As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("Etichetta", Guid.NewGuid()))
                Assert.True(res3.Item1)
                Assert.NotSame(doc, res3.Item2)
                Assert.Equal(2, fm.Parent.Contents.Count)
            End Using
        End Sub

        <Fact>
        Public Sub OpenDOC_UnknownEntity_OpensNothing()
            StartedApp()
            Using host As New Form With {.Width = 800, .Height = 600}
                Dim fm As FM = InitManager(host)

                Dim res As Tuple(Of Boolean, Form) = fm.OpenDOC(New OpenDocFormEventArgs("NoSuchEntity", Guid.NewGuid()))

                Assert.False(res.Item1)
                Assert.Null(res.Item2)
                Assert.Equal(0, fm.Parent.Contents.Count)
            End Using
        End Sub

        <Fact>
        Public Sub OnReload_RaisesTheApplicationsReloadEventForTheObject()
            Dim app As BaseApp = StartedApp()
            Dim got As OpenDocFormEventArgs = Nothing
            Dim handler As EventHandler(Of OpenDocFormEventArgs) = Sub(sender, e) got = e
            app.AddCustomHandler(Of OpenDocFormEventArgs)(FM.RELOAD_EVENT, handler)
            Try
                Dim gEtichetta As Guid = Guid.NewGuid()
                Assert.True(FM.Current.OnReload("Etichetta", gEtichetta))
                Assert.Equal("Etichetta", got.Object)
                Assert.Equal(gEtichetta, got.ObjectGUID)
            Finally
                app.RemoveCustomHandler(Of OpenDocFormEventArgs)(FM.RELOAD_EVENT, handler)
            End Try
        End Sub

    End Class

End Namespace
