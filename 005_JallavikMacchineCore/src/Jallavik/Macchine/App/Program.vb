' The start of the machinery program: it creates the program's own CEMApp
' (BaseApp.Current) and sets it going. A first argument -c or -C (/c, /C), BaseConsole's console switch, runs the
' console commands (CEMConsole); any other start opens the main window (splash, connection, licence check, login,
' mdiMain).
Imports Jallavik.Framework.App

Namespace Global.Jallavik.Macchine.App

    Public Module Program

        <STAThread()>
        Public Function Main(ByVal args As String()) As Integer
            Dim cApp As CEMApp = CType(BaseApp.Current(GetType(CEMApp)), CEMApp)
            If Not cApp.Start(args) Then Return 2

            If args.Length > 0 AndAlso args(0).Trim.Length = 2 AndAlso "-/".Contains(args(0).Trim.Chars(0)) AndAlso Char.ToUpperInvariant(args(0).Trim.Chars(1)) = "C"c Then
                Return cApp.StartConsoleApplication(args)
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            Return cApp.StartWindowsFormApplication(args)
        End Function

    End Module

End Namespace
