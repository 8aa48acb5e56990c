' Creates uniquely named files and folders under the system temp directory and records their full
' paths in two shared lists, so that one cleanup call can delete them later. Names come from
' GetDefaultFileName, which stamps a product code with the current time to the second. When a path
' already exists, AddFile and AddFolder wait 100 ms and retry with a counter as the product code
' until the path is free. Clean works on a copy of each list: it deletes what still exists and
' drops entries whose item is already gone, so only entries whose deletion failed remain. Errors
' are logged through the global logger instead of thrown, except by Clean(True).
Namespace Jallavik.Framework.App

#Region " TempFiles "

  Public Class TempFiles

    ''' <summary>
    ''' Created lazily by the Files and Folders getters; Clean reads the fields directly and skips a
    ''' list that is still Nothing.
    ''' </summary>
    Private Shared lisFiles As List(Of String)
    Private Shared lisFolders As List(Of String)

    Public Shared ReadOnly Property Files() As List(Of String)
      Get
        If lisFiles Is Nothing Then
          lisFiles = New List(Of String)
        End If
        Return lisFiles
      End Get
    End Property

    Public Shared ReadOnly Property Folders() As List(Of String)
      Get
        If lisFolders Is Nothing Then
          lisFolders = New List(Of String)
        End If
        Return lisFolders
      End Get
    End Property

    Public Shared Function GetDefaultFileName() As String
      ' Uses the first three characters of ProductInternalCode, so that code must be at least
      ' three characters long.
      Return GetDefaultFileName(BaseApp.Current.ProductInternalCode.Substring(0, 3), ".BAK")
    End Function

    Public Shared Function GetDefaultFileName(ByVal sProduct As String) As String
      Return GetDefaultFileName(sProduct, ".BAK")
    End Function

    Public Shared Function GetDefaultFileName(ByVal sProduct As String, ByVal sFileExtension As String) As String
      Dim oDateTime As Date = Now

      If String.IsNullOrEmpty(sProduct) Then
        sProduct = "AUTO"
      End If

      ' An extension "tmp" becomes ".tmp". An empty extension stays empty, so folder names end in
      ' "-400".
      If Not String.IsNullOrEmpty(sFileExtension) Then
        If Not sFileExtension.StartsWith(".") Then
          sFileExtension = "." & sFileExtension.Trim()
        End If
      End If
      ' For example, product "TMP" and extension ".tmp" give a name shaped like
      ' "TMP-yyyyMMdd-HHmmss-400.tmp". Two calls in the same second give the same name.
      Return $"{sProduct}-{oDateTime:yyyyMMdd-HHmmss}-400{sFileExtension.Trim()}"
    End Function

    Public Shared Function AddFile(ByVal sFileExtension As String) As String
      Dim sFileName As String = TempFiles.GetDefaultFileName("TMP", sFileExtension)
      Return TempFiles.AddFile(sFileName, sFileExtension, True)
    End Function

    Public Shared Function AddFile(ByVal sFileExtension As String, ByVal boFileCreate As Boolean) As String
      Dim sFileName As String = TempFiles.GetDefaultFileName("TMP", sFileExtension)
      Return TempFiles.AddFile(sFileName, sFileExtension, boFileCreate)
    End Function

    ''' <summary>
    ''' Returns the full path, or an empty string on failure. sFileName is passed back with the name
    ''' actually used, which may differ after a clash.
    ''' </summary>
    Public Shared Function AddFile(ByRef sFileName As String, ByVal sFileExtension As String, ByVal boFileCreate As Boolean) As String
      Dim sFilePath As String = String.Empty

      Try
        ' Check the file extension
        If Not sFileName.EndsWith(sFileExtension) Then
          If sFileExtension.StartsWith(".") Then
            sFileName = sFileName & sFileExtension
          Else
            sFileName = sFileName & "." & sFileExtension
          End If
        End If

        ' Add the file to TEMP system dir
        Dim sTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp
        sFilePath = IO.Path.Combine(sTemp, sFileName)

        ' Check the new file name
        Dim ndx As Int32 = 0
        ' The 100 ms sleep lets the seconds in the timestamp advance. Meanwhile the counter ("000"
        ' to "999", then wrapping to "000") replaces the product code, so names can also differ
        ' within one second.
        Do While IO.File.Exists(sFilePath)
          Threading.Thread.Sleep(100)

          sFileName = GetDefaultFileName(ndx.ToString("000"), sFileExtension)
          sFilePath = IO.Path.Combine(sTemp, sFileName)

          ndx = ndx + 1
          If ndx = 1000 Then
            ndx = 0
          End If
        Loop

        If boFileCreate Then
          ' File.Create returns an open stream; closing it at once leaves the empty file free for
          ' the caller to open.
          IO.File.Create(sFilePath).Close()
        End If

      Catch oExc As Exception
        sFilePath = String.Empty
        BaseApp.Current.GlobalLogger.Append(oExc)

      Finally
        ' The path is recorded even when boFileCreate is False, so a name that was only reserved
        ' is still cleaned up. A failure empties the path, so nothing is recorded then. The
        ' Contains check keeps the list free of duplicates.
        If Not String.IsNullOrEmpty(sFilePath) Then
          If Not Files.Contains(sFilePath) Then
            Files.Add(sFilePath)
          End If
        End If
      End Try

      Return sFilePath
    End Function

    Public Shared Function AddFolder() As String
      Dim sFolderName = GetDefaultFileName("TMP", String.Empty)
      Return TempFiles.AddFolder(sFolderName)
    End Function

    Public Shared Function AddFolder(ByRef sFolderName As String) As String
      Dim sFolderPath As String = String.Empty
      Try
        ' Put the File in the Temp Dir 
        Dim sTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp
        sFolderPath = IO.Path.Combine(sTemp, sFolderName)

        ' Check the new file name
        Dim ndx As Int32 = 0
        ' Same clash handling as in AddFile, but checked against directories.
        Do While IO.Directory.Exists(sFolderPath)
          Threading.Thread.Sleep(100)

          sFolderName = GetDefaultFileName(ndx.ToString("000"), String.Empty)
          sFolderPath = IO.Path.Combine(sTemp, sFolderName)

          ndx = ndx + 1
          If ndx = 1000 Then
            ndx = 0
          End If
        Loop

        ' Create the Dir
        If IO.Directory.CreateDirectory(sFolderPath) IsNot Nothing Then
          ' Unlike AddFile, a folder is recorded only once its directory exists.
          Folders.Add(sFolderPath)
        Else
          sFolderPath = String.Empty
        End If

      Catch oExc As Exception
        sFolderPath = String.Empty
        BaseApp.Current.GlobalLogger.Append(oExc)
      End Try

      Return sFolderPath
    End Function

    Public Shared Function Clean() As Boolean
      Dim boOk As Boolean = True

      ' File
      If lisFiles IsNot Nothing AndAlso lisFiles.Count > 0 Then
        ' Loops over a snapshot because entries are removed from lisFiles during the loop, which a
        ' For Each over the list itself would not allow.
        Dim aryFiles() As String = lisFiles.ToArray()
        For Each sFileName In aryFiles

          If IO.File.Exists(sFileName) Then
            Try
              ' If the delete throws, the entry stays in the list so a later Clean retries it, and
              ' the result becomes False. The loop goes on with the next item.
              IO.File.Delete(sFileName)
              If lisFiles.Contains(sFileName) Then
                lisFiles.Remove(sFileName)
              End If
            Catch oExc As Exception
              boOk = False
              BaseApp.Current.GlobalLogger.Append(oExc)
            End Try

          Else
            If lisFiles.Contains(sFileName) Then
              lisFiles.Remove(sFileName)
            End If
          End If
        Next
      End If

      ' Folder
      If lisFolders IsNot Nothing AndAlso lisFolders.Count > 0 Then
        Dim aryFolder() As String = lisFolders.ToArray()
        For Each sFolderName In aryFolder

          If IO.Directory.Exists(sFolderName) Then
            Try
              ' The recursive delete removes the folder together with everything inside it.
              IO.Directory.Delete(sFolderName, True)
              If lisFolders.Contains(sFolderName) Then
                lisFolders.Remove(sFolderName)
              End If
            Catch oExc As Exception
              boOk = False
              BaseApp.Current.GlobalLogger.Append(oExc)
            End Try

          Else
            If lisFolders.Contains(sFolderName) Then
              lisFolders.Remove(sFolderName)
            End If
          End If
        Next
      End If

      Return boOk
    End Function

    ''' <summary>
    ''' Unlike Clean(), the first exception ends the whole pass, leaving later entries untouched.
    ''' With boThrow True the filter does not match, so the exception reaches the caller; otherwise
    ''' it is logged and False is returned.
    ''' </summary>
    Public Shared Function Clean(ByVal boThrow As Boolean) As Boolean
      Dim boOk As Boolean = True
      Try
        ' File
        If lisFiles IsNot Nothing AndAlso lisFiles.Count > 0 Then
          Dim aryFiles() As String = lisFiles.ToArray()
          For Each sFileName In aryFiles

            If IO.File.Exists(sFileName) Then
              IO.File.Delete(sFileName)
              If lisFiles.Contains(sFileName) Then
                lisFiles.Remove(sFileName)
              End If

            Else
              If lisFiles.Contains(sFileName) Then
                lisFiles.Remove(sFileName)
              End If
            End If
          Next
        End If

        ' Folder
        If lisFolders IsNot Nothing AndAlso lisFolders.Count > 0 Then
          Dim aryFolder() As String = lisFolders.ToArray()
          For Each sFolderName In aryFolder

            If IO.Directory.Exists(sFolderName) Then
              IO.Directory.Delete(sFolderName, True)
              If lisFolders.Contains(sFolderName) Then
                lisFolders.Remove(sFolderName)
              End If

            Else
              If lisFolders.Contains(sFolderName) Then
                lisFolders.Remove(sFolderName)
              End If
            End If
          Next
        End If

      Catch oExc As Exception When Not boThrow
        boOk = False
        BaseApp.Current.GlobalLogger.Append(oExc)
      End Try

      Return boOk
    End Function

    ''' <summary>
    ''' Private, so the class cannot be instantiated; all of its members are shared.
    ''' </summary>
    Private Sub New()
    End Sub

  End Class

#End Region ' TempFiles

End Namespace
