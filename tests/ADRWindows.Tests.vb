Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.Framework.App
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 008: ADR's main window (mdiMain, laid out by its .resx), built behind the licence check: the program's own start
    ''' steps before the check (Start, proInit, proConnect) and after it (Login), never the check itself. A process holds
    ''' one running application (BaseApp.Current) and the other tests make their own, so ADR runs in an application
    ''' domain of its own.
    ''' </summary>
    Public Class ADRWindowsTests

        ''' <summary>Starts ADR in the domain it is made in and builds its main window.</summary>
        Public Class MainWindowBuilder
            Inherits MarshalByRefObject

            Private Shared Function Run(app As ADRApp, sStep As String) As Boolean
                Return CBool(GetType(ADRApp).GetMethod(sStep, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic,
                                                       Nothing, Type.EmptyTypes, Nothing).Invoke(app, Nothing))
            End Function

            ''' <summary>The name and text of each item of the main window's File menu, as "name=text".</summary>
            Public Function FileMenu(sDataFile As String, sMainFile As String) As String()
                Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
                Assert.True(app.Start(New String() {}), "Start")
                ' Where proConnect reads the data and main databases: the registry values that it saves itself
                For Each kv In {Tuple.Create(ADRApp.DATA_DB_KEY, sDataFile), Tuple.Create(ADRApp.MAIN_DB_KEY, sMainFile)}
                    Dim sKey = BaseApp.RegistryKeyName & "\" & kv.Item1
                    Microsoft.Win32.Registry.SetValue(sKey, "DatabaseConnectionString", "data source=" & kv.Item2 & ";version=3;binaryguid=False")
                    Microsoft.Win32.Registry.SetValue(sKey, "DatabaseType", "3")
                Next
                ' What StartWindowsFormApplication does before proInit
                app.EventMan.UseFrameworkUsers = False
                Global.Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Global.Jallavik.ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper))
                Assert.True(Run(app, "proInit"), "proInit")
                Assert.True(Run(app, "proConnect"), "proConnect")
                Assert.True(app.Login(), "Login")
                Try
                    Using frm As New mdiMain
                        Dim mnuFile = CType(frm.MainMenuStrip.Items("mnuFile"), ToolStripMenuItem)
                        Return {"mnuFile=" & mnuFile.Text}.Concat(
                            mnuFile.DropDownItems.OfType(Of ToolStripMenuItem).Select(Function(i) i.Name & "=" & i.Text)).ToArray()
                    End Using
                Finally
                    Global.Jallavik.Framework.UI.SplashScreen.SplashScreen.CloseForm()
                End Try
            End Function
        End Class

        ''' <summary>A database made from a script that ADR ships (its Resources).</summary>
        Private Shared Function NewDatabase(sKey As String) As String
            Dim file = IO.Path.Combine(TestSupport.NewTempFolder("adrwindows"), sKey & ".sqlite")
            Dim sScript = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", sKey & ".sql")
            Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & file)
                cn.Open()
                Using cmd As New System.Data.SQLite.SQLiteCommand(IO.File.ReadAllText(sScript), cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return file
        End Function

        <Fact>
        Public Sub TheMainWindowIsBuiltBehindTheCheckWithItsFileMenu()
            ' proConnect goes on with the shipped scripts: ONU rows in the data database, the version row of the product
            ' (internal code MANFUL) that the main database's test query counts
            Dim sData = NewDatabase(ADRApp.DATA_DB_KEY)
            Dim sMain = NewDatabase(ADRApp.MAIN_DB_KEY)
            Dim setup As New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory,
                                                  .ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
            Dim domain = AppDomain.CreateDomain("ADR", Nothing, setup)
            Dim builder = CType(domain.CreateInstanceAndUnwrap(GetType(MainWindowBuilder).Assembly.FullName, GetType(MainWindowBuilder).FullName), MainWindowBuilder)

            Dim items = builder.FileMenu(sData, sMain)

            Assert.Equal({"mnuFile=&File", "mnuFileNew=&Nuovo", "mnuFileReportONU=Report materie &ONU", "mnuFileOpen=&Apri",
                          "mnuFileAziende=A&ziende", "mnuFileSaveAll=&Salva tutto", "mnuFilePrinterSetup=&Imposta stampante...",
                          "mnuFileBackup=&Backup del database...", "mnuFileRestore=&Ripristino del database...", "mnuFileExit=&Esci"}, items)
        End Sub

    End Class

End Namespace
