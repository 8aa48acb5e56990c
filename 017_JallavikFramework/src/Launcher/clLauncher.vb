' Used by the auto-updaters of this part:
' it starts the update files that the auto-updater downloaded.
Imports System.IO

Namespace Jallavik.Framework.Launcher

    ''' <summary>
    ''' Runs a downloaded update: a setup (.exe or .msi) is started as its own process. LauncherLaunch
    ''' makes the launcher ready; LaunchFile is served only once it is.
    ''' </summary>
    Public Class clLauncher

        Private boLaunched As Boolean

        Public ReadOnly Property IsLaunched As Boolean
            Get
                Return boLaunched
            End Get
        End Property

        Public Function LauncherLaunch() As Boolean
            boLaunched = True
            Return boLaunched
        End Function

        ''' <summary>True while the launcher is ready (LauncherLaunch was called): the program closes it on exit (005's CEMApp).</summary>
        Public ReadOnly Property NeedClose As Boolean
            Get
                Return boLaunched
            End Get
        End Property

        ''' <summary>Closes the launcher: LaunchFile is no longer served until LauncherLaunch.</summary>
        Public Sub LauncherKill()
            boLaunched = False
        End Sub

        ''' <summary>Starts the file with the program the system gives it; False when it is missing or fails.</summary>
        Public Function LaunchFile(ByVal sFileName As String) As Boolean
            If Not boLaunched OrElse String.IsNullOrEmpty(sFileName) OrElse Not File.Exists(sFileName) Then Return False
            Try
                Dim p As Process = Process.Start(New ProcessStartInfo(sFileName) With {.UseShellExecute = True})
                Return p IsNot Nothing
            Catch ex As Exception When TypeOf ex Is System.ComponentModel.Win32Exception OrElse TypeOf ex Is InvalidOperationException
                Return False
            End Try
        End Function

    End Class

End Namespace
