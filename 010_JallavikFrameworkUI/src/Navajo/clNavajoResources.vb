' Turns in-memory text and images into files in the user's temporary directory so generated pages
' can refer to them by path. Paths are built by proGetTempFileNamePath and recorded in
' TempFiles.Files, so a registered path passed back as the file name is reused as it is. Failures
' are logged through the application's global logger and reported as an empty string. Library
' icons and images saved without a name are named after their CRC32 in hex, so the same image maps
' to the same file.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Icons
Namespace Navajo

    Public Class clNavajoResources

        Private cParent As clNavajoFakeWebServer = Nothing

        Private cCRC32 As Framework.Core.clCRC32 = Nothing

        Private cDefaultEncoding As System.Text.Encoding = System.Text.Encoding.Default

#Region "Properties"

        Public Property Parent() As clNavajoFakeWebServer
            Get
                Return cParent
            End Get
            Protected Set(ByVal cParentNEW As clNavajoFakeWebServer)
                cParent = cParentNEW
            End Set
        End Property

        ''' <summary>
        ''' Created on first read and reused for every image name.
        ''' </summary>
        Public ReadOnly Property CRC32() As Framework.Core.clCRC32
            Get
                If cCRC32 Is Nothing Then
                    cCRC32 = New Framework.Core.clCRC32
                End If
                Return cCRC32
            End Get
        End Property

        ''' <summary>
        ''' Never returns Nothing; assigning Nothing resets it to Encoding.Default.
        ''' </summary>
        Public Property DefaultEncoding() As System.Text.Encoding
            Get
                If cDefaultEncoding Is Nothing Then
                    Return System.Text.Encoding.Default
                Else
                    Return cDefaultEncoding
                End If
            End Get
            Set(ByVal cEncoding As System.Text.Encoding)
                If cEncoding Is Nothing Then
                    cDefaultEncoding = System.Text.Encoding.Default
                Else
                    cDefaultEncoding = cEncoding
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' The shorter overloads fill in an empty name, an empty extension, overwriting and
        ''' DefaultEncoding.
        ''' </summary>
        Public Overloads Function WriteResource(ByVal sContent As String) As String
            Return WriteResource(sContent, String.Empty, String.Empty, True, DefaultEncoding)
        End Function

        Public Overloads Function WriteResource(ByVal sContent As String, ByVal sFileExtension As String) As String
            Return WriteResource(sContent, String.Empty, sFileExtension, True, DefaultEncoding)
        End Function

        Public Overloads Function WriteResource(ByVal sContent As String, ByVal sFileName As String, ByVal sFileExtension As String) As String
            Return WriteResource(sContent, sFileName, sFileExtension, True, DefaultEncoding)
        End Function

        Public Overloads Function WriteResource(ByVal sContent As String, ByVal sFileName As String, ByVal sFileExtension As String, ByVal boOverWrite As Boolean) As String
            Return WriteResource(sContent, sFileName, sFileExtension, boOverWrite, DefaultEncoding)
        End Function

        Public Overloads Function WriteResource(ByVal sContent As String, ByVal cEncoding As System.Text.Encoding) As String
            Return WriteResource(sContent, String.Empty, String.Empty, True, cEncoding)
        End Function

        Public Overloads Function WriteResource(ByVal sContent As String, ByVal sFileExtension As String, ByVal cEncoding As System.Text.Encoding) As String
            Return WriteResource(sContent, String.Empty, sFileExtension, True, cEncoding)
        End Function

        Public Overloads Function WriteResource(ByVal sContent As String, ByVal sFileName As String, ByVal sFileExtension As String, ByVal cEncoding As System.Text.Encoding) As String
            Return WriteResource(sContent, sFileName, sFileExtension, True, cEncoding)
        End Function

        ''' <summary>
        ''' Returns the path written, or String.Empty on failure or when the file exists and
        ''' boOverWrite is False; unlike WriteImage it does not return the existing path then. A
        ''' name already in TempFiles.Files is used as the full path, any other name is placed in
        ''' the temp directory.
        ''' </summary>
        Public Overloads Function WriteResource(ByVal sContent As String, ByVal sFileName As String, ByVal sFileExtension As String, ByVal boOverWrite As Boolean, ByVal cEncoding As System.Text.Encoding) As String
            Dim sResult As String = String.Empty
            Try
                If TempFiles.Files.Contains(sFileName) Then
                    sResult = sFileName
                Else
                    sResult = proGetTempFileNamePath(sFileName, sFileExtension)
                End If
                Dim boWrite As Boolean = boOverWrite OrElse Not IO.File.Exists(sResult)
                If Not String.IsNullOrEmpty(sResult) AndAlso boWrite Then
                    ' The file is replaced rather than appended to; a Nothing encoding falls back
                    ' to DefaultEncoding.
                    Using cStream As New System.IO.StreamWriter(sResult, False, If(cEncoding Is Nothing, DefaultEncoding, cEncoding))
                        cStream.Write(sContent)
                    End Using
                Else
                    sResult = String.Empty
                End If
            Catch ex As Exception
                sResult = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' Only non-empty results are registered, each path once.
                If Not String.IsNullOrEmpty(sResult) AndAlso Not TempFiles.Files.Contains(sResult) Then
                    TempFiles.Files.Add(sResult)
                End If
            End Try
            Return sResult
        End Function

        ''' <summary>The address of an icon of the library in its smallest size (16x16, as in a table row).</summary>
        Public Function WriteIconIndex(ByVal iIconIndex As Integer) As String
            Return WriteIconIndex(iIconIndex, enIconSize.Size16x16)
        End Function

        ''' <summary>
        ''' Index 0 or below returns String.Empty without touching the library. The image comes from
        ''' the library for the requested size and is written under its CRC32 name with overwriting
        ''' off, so repeated requests reuse its file.
        ''' </summary>
        Public Function WriteIconIndex(ByVal iIconIndex As Integer, ByVal iSize As enIconSize) As String
            Dim sResult As String = String.Empty
            Try
                If iIconIndex > 0 Then
                    Dim imaContent As System.Drawing.Image = absIconManager.Current.Library(iSize).Images(iIconIndex)
                    If (imaContent IsNot Nothing) Then
                        sResult = WriteImage(imaContent)
                    End If
                End If
            Catch ex As Exception
                sResult = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return sResult
        End Function

        Public Overloads Function WriteImage(ByVal imaContent As System.Drawing.Image) As String
            ' The name is the CRC32 in uppercase hex, e.g. a checksum of 0x1A2B gives "1A2B" and,
            ' for a PNG, "1A2B.png"; overwriting is off, so an image already written is not saved
            ' again.
            Return WriteImage(imaContent, CRC32.GetCRC32(imaContent, False).ToString("X"), String.Empty, False)
        End Function

        Public Overloads Function WriteImage(ByVal imaContent As System.Drawing.Image, ByVal sFileExtension As String) As String
            Return WriteImage(imaContent, CRC32.GetCRC32(imaContent, False).ToString("X"), sFileExtension, False)
        End Function

        Public Overloads Function WriteImage(ByVal imaContent As System.Drawing.Image, ByVal sFileName As String, ByVal sFileExtension As String) As String
            Return WriteImage(imaContent, sFileName, sFileExtension, True)
        End Function

        ''' <summary>
        ''' Returns the path even when an existing file is kept; String.Empty for a Nothing image or
        ''' on error.
        ''' </summary>
        Public Overloads Function WriteImage(ByVal imaContent As System.Drawing.Image, ByVal sFileName As String, ByVal sFileExtension As String, ByVal boOverWrite As Boolean) As String
            Dim sResult As String = String.Empty
            Try
                If imaContent IsNot Nothing Then
                    ' With no extension given it follows the image's raw format: BMP, GIF and JPEG
                    ' get their own extensions, every other format ".png".
                    If String.IsNullOrEmpty(sFileExtension) Then
                        Dim guidFormat As Guid = imaContent.RawFormat.Guid
                        If guidFormat = System.Drawing.Imaging.ImageFormat.Bmp.Guid Then
                            sFileExtension = ".bmp"
                        ElseIf guidFormat = System.Drawing.Imaging.ImageFormat.Gif.Guid Then
                            sFileExtension = ".gif"
                        ElseIf guidFormat = System.Drawing.Imaging.ImageFormat.Jpeg.Guid Then
                            sFileExtension = ".jpg"
                        Else
                            sFileExtension = ".png"
                        End If
                    End If
                    If TempFiles.Files.Contains(sFileName) Then
                        sResult = sFileName
                    Else
                        sResult = proGetTempFileNamePath(sFileName, sFileExtension)
                    End If
                    Dim boWrite As Boolean = boOverWrite OrElse Not IO.File.Exists(sResult)
                    If Not String.IsNullOrEmpty(sResult) AndAlso boWrite Then
                        imaContent.Save(sResult)
                    End If
                End If
            Catch ex As Exception
                sResult = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                If Not String.IsNullOrEmpty(sResult) AndAlso Not TempFiles.Files.Contains(sResult) Then
                    TempFiles.Files.Add(sResult)
                End If
            End Try
            Return sResult
        End Function

#End Region

#Region "Protected methods"

        ''' <summary>
        ''' Adds a leading dot when missing, e.g. name "myfile" with extension "txt" gives
        ''' "myfile.txt". With no name, the name comes from TempFiles.GetDefaultFileName with the
        ''' prefix "NAV". The name is then joined to the user's temp directory.
        ''' </summary>
        Protected Function proGetTempFileNamePath(ByVal sFileName As String, ByVal sFileExtension As String) As String
            Dim sResult As String = String.Empty
            If Not String.IsNullOrEmpty(sFileExtension) AndAlso Not sFileExtension.StartsWith(".") Then
                sFileExtension = "." & sFileExtension.Trim
            End If
            If String.IsNullOrEmpty(sFileName) Then
                sFileName = TempFiles.GetDefaultFileName("NAV", sFileExtension.Trim)
            Else
                sFileName &= sFileExtension.Trim
            End If
            sResult = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, sFileName)
            Return sResult
        End Function

#End Region

#Region "Constructors"

        Protected Sub New()
        End Sub

        Friend Sub New(ByVal cParentNEW As clNavajoFakeWebServer)
            Me.New()
            cParent = cParentNEW
        End Sub

#End Region

    End Class

End Namespace
