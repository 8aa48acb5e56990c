Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' The console commands of both programs (017's BaseConsole, through ADRConsole and CEMConsole), each program
    ''' started from its own start on the console path (a first argument -c) as a separate process.
    ''' </summary>
    Public Class ConsoleTests

        ''' <summary>Runs the built program with the arguments, with HOME in the given folder (Mono's registry is
        ''' there); returns its exit code and what it wrote.</summary>
        Friend Shared Function Run(exe As String, home As String, ParamArray args As String()) As Tuple(Of Integer, String)
            Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """ " & String.Join(" ", args)) With {
                .UseShellExecute = False,
                .RedirectStandardOutput = True,
                .RedirectStandardError = True,
                .RedirectStandardInput = True,
                .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
            }
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            psi.EnvironmentVariables("HOME") = home
            Using p As Process = Process.Start(psi)
                p.StandardInput.Close()
                Dim tOut = p.StandardOutput.ReadToEndAsync()
                Dim tErr = p.StandardError.ReadToEndAsync()
                If Not p.WaitForExit(120000) Then
                    p.Kill()
                    Throw New TimeoutException(exe & " did not end")
                End If
                Return Tuple.Create(p.ExitCode, tOut.Result & tErr.Result)
            End Using
        End Function

        ''' <summary>
        ''' The help lists each command once: its entries are read from the commands' attributes, which Mono
        ''' returned twice for a command method that the program's console inherits without overriding.
        ''' </summary>
        <Theory>
        <InlineData("JallavikADR.exe")>
        <InlineData("JallavikMacchineCore.exe")>
        Public Sub HelpListsEachCommandOnce(exe As String)
            Dim r = Run(exe, NewTempFolder("tcon"), "-c")
            Assert.Equal(255, r.Item1)
            Dim entries = r.Item2.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim()).
                Where(Function(l) l.StartsWith("-") AndAlso Not l.Contains(" ")).ToList()
            Assert.Equal({"-Backup", "-C", "-LogTo", "-Ndj", "-c"}, entries.OrderBy(Function(l) l, StringComparer.Ordinal).ToArray())
        End Sub

    End Class

End Namespace
