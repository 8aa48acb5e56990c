' The start of ADR: it creates the program's own ADRApp (BaseApp.Current) and sets it
' going. A first argument -c or -C (/c, /C), BaseConsole's console switch, runs the console commands (ADRConsole);
' any other start opens the main window (splash, connection, licence check, mdiMain).
Imports Jallavik.Framework.App

Namespace App

    Public Module Program

        <STAThread()>
        Public Function Main(ByVal args As String()) As Integer
            CreateDatabaseFromScript(ADRApp.DATA_DB_KEY)
            CreateDatabaseFromScript(ADRApp.MAIN_DB_KEY)
            Dim cApp As ADRApp = CType(BaseApp.Current(GetType(ADRApp)), ADRApp)
            If Not cApp.Start(args) Then Return 2

            If args.Length > 0 AndAlso args(0).Trim.Length = 2 AndAlso "-/".Contains(args(0).Trim.Chars(0)) AndAlso Char.ToUpperInvariant(args(0).Trim.Chars(1)) = "C"c Then
                Return cApp.StartConsoleApplication(args)
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            Return cApp.StartWindowsFormApplication(args)
        End Function

        ''' <summary>
        ''' Creates the SQLite database Resources\&lt;sKey&gt;.sqlite, where proConnect looks for it by default, from the
        ''' script Resources\&lt;sKey&gt;.sql that ships with the program, when the file is missing.
        ''' </summary>
        Public Sub CreateDatabaseFromScript(ByVal sKey As String)
            Dim sFolder As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources")
            Dim sFile As String = System.IO.Path.Combine(sFolder, sKey & ".sqlite")
            Dim sScript As String = System.IO.Path.Combine(sFolder, sKey & ".sql")
            If System.IO.File.Exists(sFile) OrElse Not System.IO.File.Exists(sScript) Then Exit Sub
            Try
                Using cnn As New System.Data.SQLite.SQLiteConnection("Data Source=" & sFile)
                    cnn.Open()
                    Using cmd As New System.Data.SQLite.SQLiteCommand(System.IO.File.ReadAllText(sScript), cnn)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                ' A half-made file would be taken for the database: proConnect then reports the missing data
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
                If System.IO.File.Exists(sFile) Then System.IO.File.Delete(sFile)
                Console.Error.WriteLine(ex.Message)
            End Try
        End Sub

    End Module

End Namespace
