Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' 008: ADR's program started from its own start (App/Program.vb) on the console path (a first argument -c),
    ''' as a separate process: ADRApp.StartConsoleApplication runs ADRConsole's commands.
    ''' </summary>
    Public Class ADRConsoleTests

        ''' <summary>Runs the built program with the arguments; returns its exit code and what it wrote.</summary>
        Private Shared Function RunADR(ParamArray args As String()) As Tuple(Of Integer, String)
            Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JallavikADR.exe")
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & String.Join(" ", args)) With {
                .UseShellExecute = False,
                .RedirectStandardOutput = True,
                .RedirectStandardError = True,
                .RedirectStandardInput = True,
                .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
            }
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                p.StandardInput.Close()
                Dim tOut = p.StandardOutput.ReadToEndAsync()
                Dim tErr = p.StandardError.ReadToEndAsync()
                If Not p.WaitForExit(120000) Then
                    p.Kill()
                    Throw New TimeoutException("ADR did not end")
                End If
                Return Tuple.Create(p.ExitCode, tOut.Result & tErr.Result)
            End Using
        End Function

        <Fact>
        Public Sub ConsoleWithoutCommandListsTheCommands()
            Dim r = RunADR("-c")
            ' No command handled the arguments: the help is the answer, with exit code 255.
            Assert.Equal(255, r.Item1)
            Assert.Contains("Supported command-line parameters:", r.Item2)
            Assert.Contains("-LogTo", r.Item2)
            Assert.Contains("-Backup", r.Item2)
            Assert.Contains("-Ndj", r.Item2)
        End Sub

        <Fact>
        Public Sub LicenceCheckWithoutKeyIsRefused()
            Dim r = RunADR("-c", "-Ndj", "CHECK")
            ' No key: the activation check answers a status of 128 or more, which the console reports as 128.
            Assert.Equal(128, r.Item1)
            Assert.False(String.IsNullOrWhiteSpace(r.Item2))
        End Sub

        <Fact>
        Public Sub DemoResetWithWrongPasswordIsDenied()
            Dim r = RunADR("-c", "-Ndj", "REDEMO", "wrong")
            ' ADRConsole resets the demo key only after the framework's check of the password, which refuses.
            Assert.Equal(7, r.Item1)
            Assert.Contains("Authorization Denied", r.Item2)
        End Sub

        <Fact>
        Public Sub StartCreatesTheDatabasesThatTheGridAndTheEntitiesRead()
            Dim sFolder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources")
            Dim sData = IO.Path.Combine(sFolder, "adrdata.sqlite")
            Dim sMain = IO.Path.Combine(sFolder, "adrman.sqlite")
            System.Data.SQLite.SQLiteConnection.ClearAllPools()
            IO.File.Delete(sData)
            IO.File.Delete(sMain)

            RunADR("-c")
            Assert.True(IO.File.Exists(sData))
            Assert.True(IO.File.Exists(sMain))

            ' The ONU grid selects the columns named by enONUColIndex and reads them by that index.
            Dim names = [Enum].GetValues(GetType(Jallavik.ADR.Core.UI.Enums.enONUColIndex)).Cast(Of Jallavik.ADR.Core.UI.Enums.enONUColIndex)().OrderBy(Function(i) CInt(i)).Select(Function(i) i.ToString()).ToList()
            Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & sData)
                cn.Open()
                Using cmd = cn.CreateCommand()
                    cmd.CommandText = "SELECT " & String.Join(" , ", names) & " FROM ONU LIMIT 1"
                    Using rd = cmd.ExecuteReader()
                        For i = 0 To names.Count - 1
                            Assert.Equal(names(i), rd.GetName(i), StringComparer.OrdinalIgnoreCase)
                        Next
                    End Using
                    ' The start's check of the data: the ONU rows the program ships.
                    cmd.CommandText = "SELECT COUNT(ID) FROM ONU"
                    Assert.Equal(5L, CLng(cmd.ExecuteScalar()))
                End Using
            End Using

            ' Every entity set of the main database's model reads from the created tables.
            Dim cnn = AdrEntitiesTests.MainConnection("adr-start-main", sMain)
            Using adr As Jallavik.ADR.Entities.Main.adrman = cnn.DbContextFactory.Create()
                For Each p In GetType(Jallavik.ADR.Entities.Main.adrman).GetProperties().Where(Function(x) x.PropertyType.IsGenericType AndAlso x.PropertyType.GetGenericTypeDefinition() Is GetType(System.Data.Entity.DbSet(Of )))
                    Dim lisRows = Enumerable.Cast(Of Object)(DirectCast(adr.Set(p.PropertyType.GetGenericArguments()(0)), IEnumerable)).ToList()
                    ' Empty but for the version row that the connection test counts and the seeded look-up rows (Tipo...)
                    If p.Name.StartsWith("Tipo") Then
                        Assert.NotEmpty(lisRows)
                    Else
                        Assert.Equal(If(p.Name = "fraVersione", 1, 0), lisRows.Count)
                    End If
                Next
            End Using
            System.Data.SQLite.SQLiteConnection.ClearAllPools()
        End Sub

        <Fact>
        Public Sub ExemptionCheckKeepsAnIncompatiblePairAfterALaterWarning()
            ' The ONU's label 3 is barred with the row's 2.1; its label 8 with 2.1 only needs a look
            Dim ds As New Jallavik.ADR.Datasets.adrdataDataSet
            ds.adrCompatibilita.AddadrCompatibilitaRow(1, "3-2.1", 1)
            ds.adrCompatibilita.AddadrCompatibilitaRow(2, "8-2.1", 255)
            Dim rowONU = ds.ONU.NewONURow()
            rowONU.ONU = "1203" : rowONU.Etichetta1 = "3" : rowONU.Etichetta2 = "8"
            Dim lisDocs As New List(Of Jallavik.ADR.Entities.Main.DocEsenzione) From {New Jallavik.ADR.Entities.Main.DocEsenzione With {.Selezionato = True, .ONU = "1965", .Etichetta1 = "2.1"}}
            Dim res = Jallavik.ADR.Extensions.CheckCompatibilityLabels(lisDocs, rowONU)
            Assert.Equal(14002, res.ErrorCode)
            Assert.False(res.UserConfirm)
        End Sub

    End Class

End Namespace
