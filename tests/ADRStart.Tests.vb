Imports System.Reflection
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 008: ADR's start behind its licence check, by the program's own steps (Program.CreateDatabaseFromScript, Start,
    ''' proInit, proConnect) on the databases made from the scripts it ships, then the ONU search of its grid.
    ''' </summary>
    Public Class ADRStartTests

        ''' <summary>
        ''' Runs ADR's start in the application domain it is made in: a process holds one running application
        ''' (BaseApp.Current) and ADR's start sets what the process shares (the database initializers, the settings), so
        ''' ADR runs in a domain of its own, as in ADRWindowsTests.
        ''' </summary>
        Public Class StartRunner
            Inherits MarshalByRefObject

            Public Sub Run()
                ' An error of the start shows a dialog: closing it lets the test fail instead of waiting
                Dim tmrClose As New System.Windows.Forms.Timer With {.Interval = 10000}
                AddHandler tmrClose.Tick, Sub() Application.OpenForms.OfType(Of Form)().ToList().ForEach(Sub(f) f.Close())
                tmrClose.Start()
                Try
                    Dim app = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
                    Assert.True(app.Start(New String() {}))
                    app.ShowSplashScreen = False

                    ' The databases, made from the shipped scripts where the program looks for them
                    Dim sFolder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources")
                    System.Data.SQLite.SQLiteConnection.ClearAllPools()
                    IO.File.Delete(IO.Path.Combine(sFolder, "adrdata.sqlite"))
                    IO.File.Delete(IO.Path.Combine(sFolder, "adrman.sqlite"))
                    Program.CreateDatabaseFromScript(ADRApp.DATA_DB_KEY)
                    Program.CreateDatabaseFromScript(ADRApp.MAIN_DB_KEY)

                    ' The README's registry value (DatabaseType 3, the main database on SQLite), no connection string stored
                    For Each sKey In {ADRApp.DATA_DB_KEY, ADRApp.MAIN_DB_KEY}
                        app.ConnectionMan(sKey).DatabaseType = enDBMSTypes.SQLite
                        Assert.True(app.ConnectionMan(sKey).SaveToRegistry())
                    Next

                    Dim fnStep = Function(sName As String) CBool(GetType(ADRApp).GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing))
                    Assert.True(fnStep("proInit"))
                    ' The data database counts its ONU rows, the main one its fraVersione rows of product MAN...
                    Assert.True(fnStep("proConnect"))
                    Assert.Contains("adrman.sqlite", app.ConnectionMan(ADRApp.MAIN_DB_KEY).MyConnection.ConnectionString)
                    ' The edition row of the data database names the caption
                    Assert.EndsWith("ADR 2023", app.ADRCaption)
                    ' The main database's log keeps the start's events (131: connected)
                    Using adr As Global.Jallavik.ADR.Entities.Main.adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        Assert.Contains(adr.fraEventLog.ToList(), Function(r) r.IDRif = 131)
                    End Using

                    ' The ONU grid's search, by number and by part of the name, as its button runs it
                    Using frm As New Form, grd As New ucGrdONU With {.Dock = DockStyle.Fill}
                        frm.Controls.Add(grd)
                        frm.Show()
                        Dim dicFound As Dictionary(Of enONUColIndex, Object) = Nothing
                        AddHandler grd.eSelectionDetails, Sub(s, e) dicFound = e.Value

                        grd.CI = "1203"
                        grd.WhereADD = String.Empty
                        Assert.True(grd.Filter())
                        Assert.Equal(1, grd.RowCount)
                        Assert.Equal("BENZINA", CStr(dicFound(enONUColIndex.ONUDS)))

                        dicFound = Nothing
                        grd.CI = String.Empty
                        grd.Controls.Find("txtDS", True).Single().Text = "benzina"
                        grd.WhereADD = String.Empty
                        Assert.True(grd.Filter())
                        Assert.Equal(1, grd.RowCount)
                        Assert.Equal("1203", CStr(dicFound(enONUColIndex.ONU)))
                    End Using
                Finally
                    tmrClose.Dispose()
                    System.Data.SQLite.SQLiteConnection.ClearAllPools()
                End Try
            End Sub
        End Class

        <Fact>
        Public Sub TheShippedDatabasesConnectAndTheONUSearchFindsUN1203()
            Dim setup As New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory,
                                                  .ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
            Dim domain = AppDomain.CreateDomain("ADRStart", Nothing, setup)
            CType(domain.CreateInstanceAndUnwrap(GetType(StartRunner).Assembly.FullName, GetType(StartRunner).FullName), StartRunner).Run()
        End Sub

    End Class

End Namespace
