' Gathers byte-level utilities around one helper object: raw Deflate compression and
' decompression, TripleDES encryption through clTripleDES, image resizing, rotation and background
' flattening, zip creation and extraction with SharpZipLib, conversions between images, streams,
' files and byte arrays, a SHA1 digest and system-icon previews. The ConvertToByte overloads can
' route their output through Compress and store a CRC32 of the data in LastCRC32, while
' ConvertToImage and SaveToFile can undo that compression with DeCompress. The clCRC32,
' clFileStats and clSysImageListHelper helpers are created on first property access and then
' reused for the instance's lifetime. Many methods log exceptions to the global logger and return
' Nothing or False, the directory-zipping methods log and rethrow, and the image-editing methods
' let exceptions reach the caller.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Icons.System
Imports ICSharpCode.SharpZipLib.Checksums
Imports ICSharpCode.SharpZipLib.Zip

Namespace Jallavik.Framework.Core

    ''' <summary>
    ''' Instances keep state between calls: LastCRC32 holds the checksum of the most recent
    ''' ConvertToByte call that reached its CRC step, so it should be read right after the
    ''' conversion it belongs to.
    ''' </summary>
    Public Class clBLOBMan

#Region "Properties"

        ''' <summary>
        ''' Backing field; the constructor sets it to String.Empty, and each ConvertToByte call that
        ''' gets past saving or copying its input overwrites it.
        ''' </summary>
        Private sLastCRC32 As String

        ''' <summary>
        ''' The getter turns Nothing into String.Empty, so callers can compare without a null check;
        ''' the setter is Protected, so only this class and derived classes write it.
        ''' </summary>
        Public Property LastCRC32() As String
            Get
                If String.IsNullOrEmpty(sLastCRC32) Then
                    Return String.Empty
                Else
                    Return sLastCRC32
                End If
            End Get
            Protected Set(ByVal Value As String)
                sLastCRC32 = Value
            End Set
        End Property

        Private cFileStats As clFileStats

        ''' <summary>
        ''' Created on first read and kept afterwards; the constructor leaves the field Nothing so
        ''' creation waits until it is needed.
        ''' </summary>
        Public ReadOnly Property FileStats() As clFileStats
            Get
                If cFileStats Is Nothing Then
                    cFileStats = New clFileStats
                End If
                Return cFileStats
            End Get
        End Property

        Private cCRC32 As clCRC32

        ''' <summary>
        ''' Same lazy pattern; ConvertToByte uses it for the checksum stored in LastCRC32.
        ''' </summary>
        Public ReadOnly Property CRC32() As clCRC32
            Get
                If cCRC32 Is Nothing Then
                    cCRC32 = New clCRC32
                End If
                Return cCRC32
            End Get
        End Property

        Private cSysIcons As clSysImageListHelper

        ''' <summary>
        ''' Same lazy pattern; GetObjectPreview uses it both to look up an icon index and to draw
        ''' from its large image list.
        ''' </summary>
        Public ReadOnly Property SysIcons() As clSysImageListHelper
            Get
                If cSysIcons Is Nothing Then
                    cSysIcons = New clSysImageListHelper
                End If
                Return cSysIcons
            End Get
        End Property

#End Region 'Properties

#Region "Constructor"

        ''' <summary>
        ''' Resets every lazily created helper to Nothing and the CRC text to empty, so the first
        ''' read of each property builds its helper.
        ''' </summary>
        Public Sub New()
            cCRC32 = Nothing
            cFileStats = Nothing
            sLastCRC32 = String.Empty
            cSysIcons = Nothing
        End Sub

#End Region 'Constructor

#Region "methods"

#Region "Compressione e cifratura"

#Region "Compress / DeCompress"

        ''' <summary>
        ''' Produces raw Deflate data with no zlib or gzip header, which DeCompress reads back; a
        ''' Nothing input throws inside the Try, is logged, and the method returns Nothing.
        ''' </summary>
        Public Function Compress(ByVal byOrigine() As Byte) As Byte()
            Dim byReturn() As Byte = Nothing
            Try
                Dim iLung As Int32 = byOrigine.Length
                Using strOUT As New MemoryStream
                    Using stDefl As New IO.Compression.DeflateStream(strOUT, IO.Compression.CompressionMode.Compress, True)
                        stDefl.Write(byOrigine, 0, iLung)
                        stDefl.Flush()
                        ' Closing the DeflateStream writes its final compressed block, so it must
                        ' happen before ToArray; leaveOpen True on the constructor keeps strOUT
                        ' alive for that read.
                        stDefl.Close()
                    End Using
                    byReturn = strOUT.ToArray
                    strOUT.Close()
                End Using
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return byReturn
        End Function

        ''' <summary>
        ''' Compresses from the stream's current position to its end, so callers must rewind a
        ''' seekable stream first; any failure is logged and Nothing is returned.
        ''' </summary>
        Public Function Compress(ByVal strIN As Stream) As Byte()
            Try
                Using strOUT As New MemoryStream
                    Using stDefl As New IO.Compression.DeflateStream(strOUT, IO.Compression.CompressionMode.Compress, True)
                        strIN.CopyTo(stDefl)
                        stDefl.Flush()
                        stDefl.Close()
                    End Using
                    Compress = strOUT.ToArray
                    strOUT.Close()
                End Using
            Catch ex As Exception
                Compress = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Function

        ''' <summary>
        ''' Reverses Compress in 10000-byte chunks until Read returns 0. The MemoryStream and
        ''' DeflateStream are built outside the Try, so a Nothing input raises to the caller, while
        ''' corrupt data is logged and gives Nothing.
        ''' </summary>
        Public Function DeCompress(ByVal byOrigine() As Byte) As Byte()
            Dim byReturn() As Byte = Nothing
            Using strIN As New MemoryStream(byOrigine, 0, byOrigine.Length)
                Using strDefl As New IO.Compression.DeflateStream(strIN, IO.Compression.CompressionMode.Decompress, True)
                    Using strOUT As New MemoryStream
                        Dim iCount As Integer = 1
                        Dim BUFFER_READ_SIZE As Integer = 10000
                        Dim byBuffer(BUFFER_READ_SIZE - 1) As Byte
                        Try
                            iCount = strDefl.Read(byBuffer, 0, BUFFER_READ_SIZE)
                            Do While iCount > 0
                                strOUT.Write(byBuffer, 0, iCount)
                                iCount = strDefl.Read(byBuffer, 0, BUFFER_READ_SIZE)
                            Loop
                            ' Only reached when the whole stream decodes; any error on the way
                            ' leaves byReturn as Nothing.
                            byReturn = strOUT.ToArray
                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        Finally
                            strDefl.Flush()
                            strDefl.Close()
                        End Try
                    End Using
                End Using
            End Using
            Return byReturn
        End Function

#End Region 'Compress / DeCompress

#Region "Encrypt / Decrypt"

        ''' <summary>
        ''' Uses the GUID's hyphenated 36-character string form as the password, so Decrypt(bytes,
        ''' sameGuid) is the matching call.
        ''' </summary>
        Public Function Encrypt(ByVal byOrigine() As Byte, ByVal gGUID As Guid) As Byte()
            Return Encrypt(byOrigine, gGUID.ToString, gGUID)
        End Function

        ''' <summary>
        ''' Builds a new clTripleDES from the password and GUID on each call; decryption needs the
        ''' identical pair.
        ''' </summary>
        Public Function Encrypt(ByVal byOrigine() As Byte, ByVal sPassword As String, ByVal gGUID As Guid) As Byte()
            Dim ctTripleDES As New clTripleDES(sPassword, gGUID)
            Return ctTripleDES.Encrypt(byOrigine)
        End Function

        ''' <summary>
        ''' Counterpart of the single-GUID Encrypt: both the password and the GUID come from gGUID.
        ''' </summary>
        Public Function Decrypt(ByVal byOrigine() As Byte, ByVal gGUID As Guid) As Byte()
            Return Decrypt(byOrigine, gGUID.ToString, gGUID)
        End Function

        ''' <summary>
        ''' Must receive the same password and GUID that Encrypt was given, since both feed the
        ''' clTripleDES instance.
        ''' </summary>
        Public Function Decrypt(ByVal byOrigine() As Byte, ByVal sPassword As String, ByVal gGUID As Guid) As Byte()
            Dim ctTripleDES As New clTripleDES(sPassword, gGUID)
            Return ctTripleDES.Decrypt(byOrigine)
        End Function

#End Region 'Encrypt / Decrypt

#End Region 'Compressione e cifratura

#Region "Elaborazione e manipolazione immagini"

#Region "Resize"

        ''' <summary>
        ''' Centres the scaled image in both directions.
        ''' </summary>
        Public Function ResizeFixedSize(ByVal imaSource As Image, ByVal iDestinationWidth As Integer, ByVal iDestinationHeight As Integer, ByVal colourBackground As Color) As Image
            Return ResizeFixedSize(imaSource, iDestinationWidth, iDestinationHeight, colourBackground, StringAlignment.Center, StringAlignment.Center)
        End Function

        ''' <summary>
        ''' Scales the source to fit inside the destination box while keeping its aspect ratio,
        ''' fills the leftover band with colourBackground, and places the image in that band by the
        ''' given alignment. Example: 400x200 into 100x100 gives ratios 0.25 for width and 0.5 for
        ''' height, so 0.25 is used and the image is drawn at 100x50 with y = 25 when centred.
        ''' </summary>
        Public Function ResizeFixedSize(ByVal imaSource As Image, ByVal iDestinationWidth As Integer, ByVal iDestinationHeight As Integer, ByVal colourBackground As Color, ByVal iAlignHorizontal As StringAlignment, ByVal iAlignVertical As StringAlignment) As Image

            Dim iSourceWidth As Integer = imaSource.Width
            Dim iSourceHeight As Integer = imaSource.Height
            Dim iSourceX As Integer = 0
            Dim iSourceY As Integer = 0

            Dim iDestinationX As Integer = 0
            Dim iDestinationY As Integer = 0

            Dim oRatio As Single = 0.0F
            Dim oPercentWidth As Single = CSng(iDestinationWidth) / CSng(iSourceWidth)
            Dim oPercentHeight As Single = CSng(iDestinationHeight) / CSng(iSourceHeight)

            ' The smaller ratio wins so the whole source fits. When height limits, the free space
            ' is horizontal and only iAlignHorizontal matters; otherwise only iAlignVertical does.
            ' Near leaves the offset at 0.
            If oPercentHeight < oPercentWidth Then
                oRatio = oPercentHeight
                Select Case iAlignHorizontal
                    Case StringAlignment.Center
                        ' Center splits the unused width evenly; Far pushes the image to the right
                        ' edge by the whole unused width.
                        iDestinationX = Convert.ToInt16((iDestinationWidth - (iSourceWidth * oRatio)) / 2)
                    Case StringAlignment.Far
                        iDestinationX = Convert.ToInt16(iDestinationWidth - (iSourceWidth * oRatio))
                End Select
            Else
                ' Equal ratios also land here, and then the unused height and the vertical offset
                ' are 0.
                oRatio = oPercentWidth
                Select Case iAlignVertical
                    Case StringAlignment.Center
                        iDestinationY = Convert.ToInt16((iDestinationHeight - (iSourceHeight * oRatio)) / 2)
                    Case StringAlignment.Far
                        iDestinationY = Convert.ToInt16(iDestinationHeight - (iSourceHeight * oRatio))
                End Select
            End If

            ' Drawn size of the source; rounding can make it a pixel smaller than the box, and
            ' that strip shows the background.
            Dim iDestinationWidthRatio As Integer = CInt(iSourceWidth * oRatio)
            Dim iDestinationHeightRatio As Integer = CInt(iSourceHeight * oRatio)

            ' The canvas always matches the requested box and uses 32bpp ARGB, so a transparent
            ' background colour stays transparent.
            Dim bmpReturn As New Bitmap(iDestinationWidth, iDestinationHeight, Imaging.PixelFormat.Format32bppArgb)

            ' The source DPI is carried over only when both values are positive; otherwise the
            ' bitmap keeps its default resolution.
            If imaSource.HorizontalResolution > 0 And imaSource.VerticalResolution > 0 Then
                bmpReturn.SetResolution(imaSource.HorizontalResolution, imaSource.VerticalResolution)
            End If

            Dim graphReturn As Graphics = Graphics.FromImage(bmpReturn)
            graphReturn.Clear(colourBackground)
            graphReturn.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            ' The source rectangle is the full image in pixels; the destination rectangle applies
            ' the offset and scaled size, sampled bicubically.
            graphReturn.DrawImage(imaSource, New Rectangle(iDestinationX, iDestinationY, iDestinationWidthRatio, iDestinationHeightRatio), _
             New Rectangle(iSourceX, iSourceY, iSourceWidth, iSourceHeight), GraphicsUnit.Pixel)

            graphReturn.Dispose()
            Return bmpReturn

        End Function

        ''' <summary>
        ''' Picks a width and height whose product is about iArea while keeping the source's aspect
        ''' ratio, then delegates to ResizeFixedSize with centred alignment. Example: a 400x100
        ''' source with iArea 10000 gives side 100 and geometric mean 200, so the new size is
        ''' 200x50.
        ''' </summary>
        Public Function ResizeFixedArea(ByVal imgSource As Image, ByVal iArea As Integer, ByVal colourBackground As Color) As Image
            Dim iWidth As Int32 = imgSource.Width
            Dim iHeight As Int32 = imgSource.Height

            Dim iNewWidth As Int32 = 0
            Dim iNewHeigth As Int32 = 0

            Dim iSquare As Double = Math.Sqrt(iArea)

            ' Square sources skip the ratio maths and take the rounded square root directly, for
            ' example iArea 2500 gives 50x50.
            If iWidth = iHeight Then
                iNewWidth = CInt(iSquare)
                iNewHeigth = iNewWidth
            Else
                ' The geometric mean is the side of a square with the source's area. Adding each
                ' side's scaled deviation from it simplifies to newWidth = side * width / mean and
                ' newHeight = side * height / mean, so the product equals side squared.
                Dim iGeoMidiumRatio As Double = Math.Sqrt((iWidth * iHeight))
                Dim iWidthFactor As Double = (iWidth - iGeoMidiumRatio)
                Dim iHeightFactor As Double = (iHeight - iGeoMidiumRatio)
                Dim iWidthRatio As Double = (iSquare + ((iSquare * iWidthFactor) / iGeoMidiumRatio))
                Dim iHeightRatio As Double = (iSquare + ((iSquare * iHeightFactor) / iGeoMidiumRatio))
                iNewWidth = CInt(iWidthRatio)
                iNewHeigth = CInt(iHeightRatio)
            End If

            ' Very small areas or extreme ratios can round a side to 0, which a Bitmap cannot
            ' have, so each side is raised to at least 1.
            If iNewWidth <= 0 Then
                iNewWidth = 1
            End If
            If iNewHeigth <= 0 Then
                iNewHeigth = 1
            End If

            Return ResizeFixedSize(imgSource, iNewWidth, iNewHeigth, colourBackground)
        End Function

#End Region 'Resize

        ''' <summary>
        ''' Produces a bitmap just large enough to hold the rotated source, sized |w·cos|+|h·sin|
        ''' wide by |w·sin|+|h·cos| high. Example: 100x50 rotated by 90 degrees gives a 50x100
        ''' bitmap. Pixels outside the rotated image stay transparent.
        ''' </summary>
        Public Function RotateImage(ByVal imgSource As Image, ByVal snRotationAngle As Single) As Image

            ' The absolute angle is enough for the size, since sine and cosine are taken in
            ' absolute value anyway; the signed angle is still used for the rotation itself.
            Dim iRadians As Single = CSng(Math.Abs(snRotationAngle) * (Math.PI / 180))
            Dim iDestinationHeight As Integer = CInt(Math.Abs(imgSource.Width * Math.Sin(iRadians)) + Math.Abs(imgSource.Height * Math.Cos(iRadians)))
            Dim iDestinationWidth As Integer = CInt(Math.Abs(imgSource.Width * Math.Cos(iRadians)) + Math.Abs(imgSource.Height * Math.Sin(iRadians)))

            Dim imgReturn As New Bitmap(iDestinationWidth, iDestinationHeight)
            imgReturn.SetResolution(imgSource.HorizontalResolution, imgSource.VerticalResolution)

            Using graphDestination As Graphics = Graphics.FromImage(imgReturn)
                ' The transforms combine so that the source centre lands on the canvas centre:
                ' move the origin to the canvas centre, rotate about it, then shift back by half
                ' the source size before drawing at (0,0).
                graphDestination.TranslateTransform(CSng(iDestinationWidth / 2), CSng(iDestinationHeight / 2))
                graphDestination.RotateTransform(snRotationAngle)
                graphDestination.TranslateTransform(-CSng(imgSource.Width / 2), -CSng(imgSource.Height / 2))
                graphDestination.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                graphDestination.DrawImage(imgSource, New Point(0, 0))
            End Using

            Return imgReturn

        End Function

        ''' <summary>
        ''' Uses a white background.
        ''' </summary>
        Public Function ReplaceAlphaChannelWithColour(ByVal imgSource As Image) As Image
            Return ReplaceAlphaChannelWithColour(imgSource, Color.White, Imaging.ImageFormat.Jpeg)
        End Function

        Public Function ReplaceAlphaChannelWithColour(ByVal imgSource As Image, ByVal colourBackground As Color) As Image
            Return ReplaceAlphaChannelWithColour(imgSource, colourBackground, Imaging.ImageFormat.Jpeg)
        End Function


        Public Function ReplaceAlphaChannelWithColour(ByVal imgSource As Image, ByVal iFormat As Imaging.ImageFormat) As Image
            Return ReplaceAlphaChannelWithColour(imgSource, Color.White, iFormat)
        End Function

        ''' <summary>
        ''' Draws the source at its own size onto a canvas cleared to colourBackground, so any
        ''' transparent or partly transparent pixel is blended with that colour. The result is still
        ''' a 32bpp ARGB bitmap.
        ''' </summary>
        Public Function ReplaceAlphaChannelWithColour(ByVal imgSource As Image, ByVal colourBackground As Color, ByVal iFormat As Imaging.ImageFormat) As Image
            Dim iWidth As Int32 = imgSource.Width
            Dim iHeight As Int32 = imgSource.Height

            Dim imgReturn As New Bitmap(iWidth, iHeight, Imaging.PixelFormat.Format32bppArgb)
            If imgSource.HorizontalResolution > 0 And imgSource.VerticalResolution > 0 Then
                imgReturn.SetResolution(imgSource.HorizontalResolution, imgSource.VerticalResolution)
            End If

            Dim graphReturn As Graphics = Graphics.FromImage(imgReturn)
            graphReturn.Clear(colourBackground)
            graphReturn.DrawImage(imgSource, New Point(0, 0))
            graphReturn.Dispose()

            Return imgReturn
        End Function

#End Region 'Elaborazione e manipolazione immagini

#Region "Gestione file compressi"

#Region "Compressione Zip"

#Region "Compressione di una directory a zip"

        ''' <summary>
        ''' Writes the zip next to the source folder and names it after that folder, so C:\data\docs
        ''' becomes C:\data\docs.zip, overwriting any existing file. A root folder has no Parent, so
        ''' that call fails, and the exception is logged and rethrown.
        ''' </summary>
        Public Function ZipDirectory(ByVal sSourceFolder As String) As String
            Dim sReturn As String = String.Empty
            Try
                Dim dirToZip As New IO.DirectoryInfo(sSourceFolder)
                sReturn = dirToZip.Parent.FullName & "\" & dirToZip.Name & ".zip"
                ZipDirectory(sSourceFolder, sReturn)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                Throw
            End Try
            Return sReturn
        End Function

        ''' <summary>
        ''' Overwrites an existing archive.
        ''' </summary>
        Public Function ZipDirectory(ByVal sSourceFolder As String, ByVal sZipName As String) As Boolean
            Return ZipDirectory(sSourceFolder, sZipName, True)
        End Function

        ''' <summary>
        ''' Returns True after writing the archive and False when the target exists and boOverWrite
        ''' is False; errors are logged and rethrown. Each file is read whole into memory, one at a
        ''' time, and written as an entry named by its path relative to the source folder.
        ''' </summary>
        Public Function ZipDirectory(ByVal sSourceFolder As String, ByVal sZipName As String, ByVal boOverWrite As Boolean) As Boolean

            Dim boReturn As Boolean = False

            Try
                ' Both paths are made absolute so that the prefix removal which builds entry names
                ' works regardless of the current directory.
                sSourceFolder = IO.Path.GetFullPath(sSourceFolder)
                sZipName = IO.Path.GetFullPath(sZipName)

                BaseApp.Current.GlobalLogger.AppendLine("clBLOBMan", "Zip directory: " & sSourceFolder)


                ' DirExplore returns a Stack, and enumerating it yields items in reverse push
                ' order, which puts any mimetype file first in the archive.
                Dim stAllFiles As Stack(Of FileInfo) = DirExplore(sSourceFolder)
                ' File.Delete does nothing for a missing file, so the first-time case needs no
                ' separate check.
                If Not System.IO.File.Exists(sZipName) Or boOverWrite Then
                    System.IO.File.Delete(sZipName)

                    Dim oCRC As New Crc32

                    Using s As New ZipOutputStream(System.IO.File.Create(sZipName))

                        s.SetLevel(6) ' 0 - store only to 9 - means best compression

                        Dim buffer() As Byte
                        BaseApp.Current.GlobalLogger.AppendFormatLine("clBLOBMan", Core.Log.enGlobalLoggerSeverity.None, "{0} files to zip", CStr(stAllFiles.Count))

                        Dim iCounter As Integer = 0

                        For Each fl As FileInfo In stAllFiles

                            iCounter += 1

                            Using fsIN As FileStream = System.IO.File.OpenRead(fl.FullName)

                            ReDim buffer(CInt(fsIN.Length - 1))

                            fsIN.Read(buffer, 0, buffer.Length)

                            ' Strips the source folder and one separator, then switches to forward
                            ' slashes: with source C:\a, the file C:\a\b\c.txt becomes entry
                            ' b/c.txt. TrimEnd keeps the count right when the folder was given
                            ' with a trailing separator.
                            Dim entry As String = fl.FullName.Remove(0, sSourceFolder.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar).Length + 1).Replace("\", "/")

                            Dim ze As New ZipEntry(entry)

                            ' A file called mimetype, in any letter case, is stored uncompressed;
                            ' every other entry uses the level set above.
                            If fl.Name.ToLowerInvariant = "mimetype" Then
                                ze.CompressionMethod = CompressionMethod.Stored
                            End If

                            ' Entries get the current time, not the file's own timestamp.
                            ze.DateTime = Date.Now

                            ze.Size = fsIN.Length

                            fsIN.Close()

                            s.PutNextEntry(ze)

                            s.Write(buffer, 0, buffer.Length)
                            End Using

                        Next

                        ' Finish writes the central directory that ends the archive.
                        s.Finish()
                        s.Close()

                    End Using

                    boReturn = True

                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                Throw
            End Try

            Return boReturn

        End Function

        ''' <summary>
        ''' Walks the folder tree with a stack of directories instead of recursion and collects
        ''' every listed file. A file named mimetype is held aside and pushed last, so it comes
        ''' first when the returned stack is enumerated; if several folders contain one, only the
        ''' last one found is kept.
        ''' </summary>
        Public Function DirExplore(ByVal stSrcDirPath As String) As Stack(Of FileInfo)
            Dim stFilesReturn As New Stack(Of FileInfo)
            Try
                Dim stDir As New Stack(Of DirectoryInfo)
                Dim srcDir As New DirectoryInfo(Path.GetFullPath(stSrcDirPath))
                Dim fiMimeType As FileInfo = Nothing
                stDir.Push(srcDir)

                While stDir.Count > 0
                    Dim cDir As DirectoryInfo = stDir.Pop()

                    ' If GetFiles fails, the directory adds nothing; if GetDirectories fails, its
                    ' files stay in the result but its subfolders are not visited.
                    Try

                        For Each fl As FileInfo In cDir.GetFiles
                            If fl.Name.ToLowerInvariant = "mimetype" Then
                                fiMimeType = fl
                            Else
                                stFilesReturn.Push(fl)
                            End If
                        Next

                        For Each subdir As DirectoryInfo In cDir.GetDirectories
                            stDir.Push(subdir)
                        Next

                    Catch ex As Exception
                        'Se lancio una exception forse qualche file è in sola lettura e non vale la pena sprecare memoria.
                    End Try

                End While

                ' Pushed after all the others so that enumerating the stack returns it first.
                If fiMimeType IsNot Nothing Then
                    stFilesReturn.Push(fiMimeType)
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                Throw
            End Try
            Return stFilesReturn
        End Function

#End Region 'Compressione di una directory a zip

#Region "Estrazione di un file zip"

        ''' <summary>
        ''' Extracts each entry under sDestinationFolder, creating folders as needed, and returns
        ''' True once the whole archive has been walked, even if single entries failed; only a
        ''' failure to open or walk the archive gives False. File.Create overwrites existing files.
        ''' </summary>
        Public Function UnZipFile(ByVal sSourceZip As String, ByVal sDestinationFolder As String) As Boolean
            Dim boReturn As Boolean = False
            Try
                Dim bBuffer() As Byte
                ' The trailing separator makes the prefix test match whole folder names: C:\out\
                ' is not a prefix of C:\outside\x.
                Dim sBaseFolder As String = Path.GetFullPath(sDestinationFolder & "\")
                Using sReader As New ZipInputStream(File.OpenRead(sSourceZip))
                    Dim iSize As Integer = 1
                    Dim BUFFER_SIZE As Integer = 10000
                    Dim iBufferCount As Integer = 0
                    ReDim bBuffer(BUFFER_SIZE - 1)
                    Dim tTheEntry As ZipEntry = sReader.GetNextEntry
                    While tTheEntry IsNot Nothing
                        Try
                            Dim sFileWrite As String = sDestinationFolder & "\" & tTheEntry.Name
                            ' An entry whose resolved path leaves the destination, such as
                            ' ../x.txt, raises an IOException that the inner Catch logs, and
                            ' extraction moves on to the next entry.
                            If Not Path.GetFullPath(sFileWrite).StartsWith(sBaseFolder, StringComparison.OrdinalIgnoreCase) Then
                                Throw New IOException("Percorso della voce fuori dalla cartella di destinazione: " & tTheEntry.Name)
                            End If
                            If tTheEntry.IsFile Then
                                ' For a name like a/b/c.txt the parts are a, b and c.txt; the loop
                                ' joins all but the last into \a\b and creates that folder under
                                ' the destination before the file is written.
                                If tTheEntry.Name.Contains("/") OrElse tTheEntry.Name.Contains("\") Then
                                    Dim asPath() As String = tTheEntry.Name.Split(New String() {"\", "/"}, StringSplitOptions.RemoveEmptyEntries)
                                    Dim iCount As Integer = UBound(asPath) - 1
                                    Dim sFullPath As String = String.Empty
                                    For iLoop As Integer = 0 To iCount
                                        sFullPath = sFullPath & "\" & asPath(iLoop)
                                    Next
                                    If Not String.IsNullOrEmpty(sFullPath) Then
                                        sFullPath = sDestinationFolder & sFullPath
                                        If Not Directory.Exists(sFullPath) Then
                                            Directory.CreateDirectory(sFullPath)
                                        End If
                                    End If
                                End If
                                ' Entry data is copied in 10000-byte chunks until Read returns 0,
                                ' which marks the end of the current entry.
                                Using sOutStream As FileStream = File.Create(sFileWrite)
                                iSize = sReader.Read(bBuffer, 0, BUFFER_SIZE)
                                While iSize > 0
                                    sOutStream.Write(bBuffer, 0, iSize)
                                    iSize = sReader.Read(bBuffer, 0, BUFFER_SIZE)
                                End While
                                sOutStream.Close()
                                sOutStream.Dispose()
                                End Using
                            ElseIf tTheEntry.IsDirectory Then
                                If Not Directory.Exists(sFileWrite) Then
                                    Directory.CreateDirectory(sFileWrite)
                                End If
                            End If
                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        Finally
                            ' Runs in Finally so the next entry is fetched even after a failed
                            ' one, which keeps the loop from repeating the same entry.
                            iBufferCount += 1
                            tTheEntry = sReader.GetNextEntry
                        End Try
                    End While
                End Using
                boReturn = True
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Reads every entry, folders included, into its own MemoryStream rewound to position 0, in
        ''' archive order; an entry with no data gives an empty stream. A Nothing or unreadable
        ''' stream, or an archive with no entries, returns Nothing; a failure while walking the
        ''' archive is logged and whatever was collected so far is returned.
        ''' </summary>
        Public Function UnZipFile(ByVal fileStreamIN As Stream) As MemoryStream()
            Dim msReturn() As MemoryStream = Nothing
            Try
                ' Checked inside the Try, so the exception is only logged and the caller gets
                ' Nothing.
                If fileStreamIN Is Nothing OrElse Not fileStreamIN.CanRead Then Throw New ArgumentNullException("Il parametro 'filestreamIN' non può essere null")
                Dim bBuffer() As Byte
                Using sReader As New ZipInputStream(fileStreamIN)
                    Dim iSize As Integer = 1
                    Dim BUFFER_SIZE As Integer = 10000
                    Dim iCount As Integer = 0
                    ReDim bBuffer(BUFFER_SIZE - 1)
                    Dim zEntryIn As ZipEntry = sReader.GetNextEntry
                    While zEntryIn IsNot Nothing
                        Try
                            Dim msOut As New MemoryStream
                                iSize = sReader.Read(bBuffer, 0, BUFFER_SIZE)
                                While iSize > 0
                                    msOut.Write(bBuffer, 0, iSize)
                                    iSize = sReader.Read(bBuffer, 0, BUFFER_SIZE)
                                End While
                                msOut.Position = 0
                                ' The array grows to index iCount for each successful entry.
                                ' Because iCount advances even when an entry fails, a failed entry
                                ' leaves a Nothing slot if a later entry succeeds, so the indexes
                                ' of successful entries match their positions in the archive.
                                ReDim Preserve msReturn(iCount)
                                msReturn(iCount) = msOut
                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        End Try
                        iCount += 1
                        zEntryIn = sReader.GetNextEntry
                    End While
                End Using
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return msReturn
        End Function

#End Region 'Estrazione di un file zip

#End Region 'Compressione Zip

#End Region 'Gestione file compressi

#Region "Conversione da e per binario"

#Region "Conversione da e per Stream"

        ''' <summary>
        ''' Returns the Base64 text of the 20-byte SHA1 digest, which is 28 characters long, or
        ''' String.Empty for Nothing; an empty array still hashes normally.
        ''' </summary>
        Public Function ComputeSHA1(ByVal byMatrice() As Byte) As String
            If byMatrice Is Nothing Then
                Return String.Empty
            End If

            Dim sReturn As String = String.Empty
            Using objCRY As New SHA1CryptoServiceProvider
                sReturn = Convert.ToBase64String(objCRY.ComputeHash(byMatrice))
            End Using

            Return sReturn
        End Function

#End Region 'Conversione da e per Stream

#Region "Conversione Image -> Byte"

        ''' <summary>
        ''' Encodes the image in iFormat into memory, records the hexadecimal CRC32 of that encoding
        ''' in LastCRC32, then returns either the raw bytes or the output of Compress. On error the
        ''' exception is logged and the result is Nothing, while LastCRC32 may still hold the value
        ''' from an earlier call.
        ''' </summary>
        Public Function ConvertToByte(ByVal imaOrigine As Image, ByVal iFormat As Imaging.ImageFormat, ByVal boComprimi As Boolean) As Byte()
            Dim bReturn() As Byte = Nothing
            Try
                Using sOut As New IO.MemoryStream
                    imaOrigine.Save(sOut, iFormat)
                    ' Save leaves the stream at its end, so it is rewound before the CRC read.
                    If sOut.CanSeek And sOut.Position > 0 Then
                        sOut.Position = 0
                    End If
                    ' ToString("X") adds no zero padding: a CRC of &H1A2B gives "1A2B", not
                    ' "00001A2B".
                    LastCRC32 = CRC32.GetCRC32(sOut).ToString("X")
                    If boComprimi Then
                        bReturn = Compress(sOut)
                    Else
                        bReturn = sOut.ToArray
                    End If
                    sOut.Close()
                End Using
            Catch ex As Exception
                bReturn = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return bReturn
        End Function

        ''' <summary>
        ''' Keeps the image's RawFormat encoding and does not compress.
        ''' </summary>
        Public Function ConvertToByte(ByVal imaOrigine As Image) As Byte()
            Return ConvertToByte(imaOrigine, imaOrigine.RawFormat, False)
        End Function

        Public Function ConvertToByte(ByVal imaOrigine As Image, ByVal iFormat As Imaging.ImageFormat) As Byte()
            Return ConvertToByte(imaOrigine, iFormat, False)
        End Function

#End Region 'Conversione Image -> Byte

#Region "Conversione Stream -> Byte"

        ''' <summary>
        ''' Copies the stream from its current position into memory, records a CRC32 of the source
        ''' in LastCRC32, and returns the copy, deflated when boComprimi is True. Errors are logged
        ''' and give Nothing.
        ''' </summary>
        Public Function ConvertToByte(ByVal strIN As Stream, ByVal boComprimi As Boolean) As Byte()
            Dim bReturn() As Byte = Nothing
            Try
                ' Length is only an initial capacity; a non-seekable stream starts with the
                ' default size. A seekable stream longer than Int32.MaxValue makes Convert.ToInt32
                ' throw, which ends in Nothing.
                Dim iSize As Int32 = If(strIN.CanSeek, Convert.ToInt32(strIN.Length), 0)
                Dim strOUT As MemoryStream = If(iSize > 0, New MemoryStream(iSize), New MemoryStream)
                strIN.CopyTo(strOUT)
                ' Rewinds the source so the CRC is read from its start; a non-seekable stream is
                ' left where it is.
                If strIN.CanSeek And strIN.Position > 0 Then
                    strIN.Position = 0
                End If
                LastCRC32 = CRC32.GetCRC32(strIN).ToString("X")
                If boComprimi Then
                    ' Compress reads from the current position, and CopyTo left strOUT at its end,
                    ' so it is rewound first.
                    strOUT.Position = 0
                    bReturn = Compress(strOUT)
                Else
                    bReturn = strOUT.ToArray
                End If
                strOUT.Close()
            Catch ex As Exception
                bReturn = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return bReturn
        End Function

#End Region 'Conversione Stream -> Byte

#Region "Conversione File -> Byte"

        ''' <summary>
        ''' Opens the file read-only while still letting others read it, then hands it to the stream
        ''' overload, so LastCRC32 also reflects this file. A missing or locked file is logged and
        ''' gives Nothing.
        ''' </summary>
        Public Function ConvertToByte(ByVal sNomeFile As String, ByVal boComprimi As Boolean) As Byte()
            Dim bReturn() As Byte = Nothing
            Try
                Using fileStreamIN As New FileStream(sNomeFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                    bReturn = ConvertToByte(fileStreamIN, boComprimi)
                    fileStreamIN.Close()
                End Using
            Catch ex As Exception
                bReturn = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return bReturn
        End Function

        Public Function ConvertToByte(ByVal sNomeFile As String) As Byte()
            Return ConvertToByte(sNomeFile, False)
        End Function

        Public Function ConvertToByte(ByVal strIN As System.IO.Stream) As Byte()
            Return ConvertToByte(strIN, False)
        End Function

#End Region 'Conversione File -> Byte

#Region "Conversione Byte -> Image"

        ''' <summary>
        ''' Inflates with DeCompress first when asked; if that returns Nothing, the Length access
        ''' fails, is logged, and Nothing is returned, the same as for unreadable image data.
        ''' </summary>
        Public Function ConvertToImage(ByVal byOrigine() As Byte, ByVal boDecomprimi As Boolean) As Image
            Dim imaReturn As Image = Nothing
            Try
                If boDecomprimi Then
                    byOrigine = DeCompress(byOrigine)
                End If
                ' The MemoryStream is not disposed because GDI+ needs the stream behind an
                ' Image.FromStream image to stay open while the image is in use.
                Dim strIN As New MemoryStream(byOrigine, 0, byOrigine.Length)
                imaReturn = Image.FromStream(strIN)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return imaReturn
        End Function

        ''' <summary>
        ''' Loads an image from disk by one of two routes; neither is wrapped in a Try, so a missing
        ''' or invalid file raises to the caller.
        ''' </summary>
        Public Function ConvertToImage(ByVal sFileName As String, ByVal boMetodo As Boolean) As Image
            Dim bReturn As Image = Nothing
            If boMetodo Then
                ' Copying into a fresh Bitmap and disposing the first one releases the file, which
                ' GDI+ keeps locked while a Bitmap built from a path is alive.
                Dim bmpTMP As New Bitmap(sFileName)
                bReturn = New Bitmap(bmpTMP)
                bmpTMP.Dispose()
            Else
                ' Reads all bytes into a MemoryStream and decodes from there, so the file is
                ' closed at the end of the Using while the image keeps its own copy in memory.
                Using fsStream As New FileStream(sFileName, FileMode.Open)
                Dim bnryReader As New BinaryReader(fsStream)
                Dim msReader As New MemoryStream(bnryReader.ReadBytes(CInt(fsStream.Length)))
                bnryReader.Close()
                bReturn = Image.FromStream(msReader)
                End Using
            End If
            Return bReturn
        End Function

        Public Function ConvertToImage(ByVal byOrigine() As Byte) As Image
            Return ConvertToImage(byOrigine, False)
        End Function

#End Region 'Conversione Byte -> Image

#Region "Conversione Byte -> File"

        ''' <summary>
        ''' Writes the bytes, inflated first if asked, to sNomeFile with FileMode.Create, which
        ''' truncates an existing file. Returns True only when the write and flush finished; any
        ''' error, including a failed decompression, is logged and gives False.
        ''' </summary>
        Public Function SaveToFile(ByVal byOrigine() As Byte, ByVal boDecomprimi As Boolean, ByVal sNomeFile As String) As Boolean
            Dim boReturn As Boolean = False
            Try
                If boDecomprimi Then
                    byOrigine = DeCompress(byOrigine)
                End If
                Using fileStreamOut As New FileStream(sNomeFile, FileMode.Create, FileAccess.Write)
                    fileStreamOut.Write(byOrigine, 0, byOrigine.Length)
                    fileStreamOut.Flush()
                    fileStreamOut.Close()
                    boReturn = True
                End Using
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return boReturn
        End Function

        Public Function SaveToFile(ByVal byOrigine() As Byte, ByVal sNomeFile As String) As Boolean
            Return SaveToFile(byOrigine, False, sNomeFile)
        End Function

#End Region 'Conversione Byte -> File

#End Region 'Conversione da e per binario

#Region "Gestione Icone Windows"

        ''' <summary>
        ''' Returns a 32x32 white-backed bitmap showing the system's large icon for the file, or
        ''' Nothing when the lookup gives a negative index. Exceptions are not logged here; they
        ''' only produce Nothing.
        ''' </summary>
        Public Function GetObjectPreview(ByVal sFileName As String) As Image
            Dim oReturn As Image = Nothing
            Try
                Dim iSysIconIndex As Integer = SysIcons.GetImageIndexNative(sFileName)
                If iSysIconIndex >= 0 Then
                    oReturn = New Bitmap(32, 32, PixelFormat.Format32bppArgb)
                    Using graphReturn As Graphics = Graphics.FromImage(oReturn)
                        graphReturn.Clear(Color.White)
                        graphReturn.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        SysIcons.LargeImageList.Draw(graphReturn, 0, 0, iSysIconIndex)
                    End Using
                End If
            Catch ex As Exception
                oReturn = Nothing
            End Try
            Return oReturn
        End Function

#End Region 'Gestione Icone Windows

#End Region 'methods

    End Class


End Namespace 'Framework.Core
