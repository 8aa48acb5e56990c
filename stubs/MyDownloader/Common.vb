' Stand-in for MyDownloader: a small working replacement written for this project.
Namespace MyDownloader.Core.Common

    ''' <summary>Sizes as text: bytes, KB, MB or GB with one decimal.</summary>
    Public NotInheritable Class ByteFormatter
        Private Sub New()
        End Sub

        Public Shared Shadows Function ToString(ByVal size As Long) As String
            Dim units As String() = {"bytes", "KB", "MB", "GB", "TB"}
            Dim value As Double = size
            Dim u As Integer = 0
            While Math.Abs(value) >= 1024 AndAlso u < units.Length - 1
                value /= 1024
                u += 1
            End While
            Return If(u = 0, String.Format("{0} {1}", size, units(0)), String.Format("{0:0.0} {1}", value, units(u)))
        End Function
    End Class

    ''' <summary>Durations as text: "d.hh:mm:ss" or "hh:mm:ss".</summary>
    Public NotInheritable Class TimeSpanFormatter
        Private Sub New()
        End Sub

        Public Shared Shadows Function ToString(ByVal ts As TimeSpan) As String
            If ts.Days > 0 Then Return String.Format("{0}.{1:00}:{2:00}:{3:00}", ts.Days, ts.Hours, ts.Minutes, ts.Seconds)
            Return String.Format("{0:00}:{1:00}:{2:00}", ts.Hours, ts.Minutes, ts.Seconds)
        End Function
    End Class

End Namespace
