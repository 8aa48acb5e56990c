Imports Xunit

''' <summary>Helpers shared by the tests of every part.</summary>
Public Module TestSupport
    ''' <summary>A new empty folder under the system's temporary folder.</summary>
    Public Function NewTempFolder(prefix As String) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), prefix & "_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function
End Module
