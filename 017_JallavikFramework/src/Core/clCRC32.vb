' Computes CRC-32 checksums from a lookup table that the constructor builds once and every
' overload then uses. The Stream overload does the actual hashing; the file and Image overloads
' turn their source into a stream first, and their boThrow variants return 0 instead of throwing.
' GetCRC32FromPath walks a folder, entering subfolders when asked, and maps each file's
' root-relative path to its checksum in hex through the overridable proGetCRC32FromPath.
Imports System.Drawing
Imports System.IO
Imports System.Linq

Namespace Jallavik.Framework.Core
    Public Class clCRC32
        Private crc32Table() As Integer
        Private Const BUFFER_SIZE As Integer = 1024 * 8

        Public Function GetCRC32(ByRef strIN As Stream) As Integer
            ' The register starts with all bits set (-1 as Integer), and the Return statement
            ' inverts it at the end.
            Dim dwCrc32 As Integer = &HFFFFFFFF
            Dim bBuffer(BUFFER_SIZE) As Byte
            Dim dwBufferLen As Integer = BUFFER_SIZE
            ' Hashing starts at the stream's current position and runs to its end; the stream is
            ' not rewound first.
            Dim dwCount As Integer = strIN.Read(bBuffer, 0, dwBufferLen)

            Do While dwCount > 0

                For dwIndex As Integer = 0 To dwCount - 1
                    ' The low byte of the register, XORed with the input byte, picks one of the
                    ' 256 table entries.
                    Dim i As Integer = (dwCrc32 And &HFF) Xor bBuffer(dwIndex)
                    ' The right shift on Integer is arithmetic, so the mask clears the top byte
                    ' that the sign bit would fill. This makes it act as an unsigned shift by 8.
                    dwCrc32 = ((dwCrc32 And &HFFFFFF00) >> 8) And &HFFFFFF
                    dwCrc32 = dwCrc32 Xor crc32Table(i)
                Next

                dwCount = strIN.Read(bBuffer, 0, dwBufferLen)

            Loop

            'return int = 4 bytes
            Return Not (dwCrc32)

        End Function

        Public Function GetCRC32(ByVal sFileName As String) As Integer
            ' This overload lets exceptions propagate.
            Return GetCRC32(sFileName, True)
        End Function

        Public Function GetCRC32(ByVal sFileName As String, ByVal boThrow As Boolean) As Integer
            Dim iReturn As Integer = 0

            Try
                Using fs As New System.IO.FileStream(sFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                    iReturn = GetCRC32(fs)
                    fs.Close()
                End Using
            Catch ex As Exception When Not (boThrow)
                'sì lo so, l'ho fatto apposto
                iReturn = 0
            End Try

            Return iReturn
        End Function

        Public Function GetCRC32(ByVal imaSource As Image) As Integer
            Return GetCRC32(imaSource, True)
        End Function

        Public Function GetCRC32(ByVal imaSource As Image, ByVal boThrow As Boolean) As Integer
            Dim iReturn As Integer = 0

            Try
                Dim ic As New ImageConverter
                If (ic.CanConvertTo(GetType(Byte()))) Then
                    Dim bytImage As Byte() = CType(ic.ConvertTo(imaSource, GetType(Byte())), Byte())
                    Using ms As New MemoryStream(bytImage)
                        iReturn = GetCRC32(ms)
                    End Using
                Else
                    Using ms As New MemoryStream
                        imaSource.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        ' Save leaves the position at the end of the stream, so it is reset to 0;
                        ' otherwise the Stream overload would read nothing and return the checksum
                        ' of empty input.
                        If ms.CanSeek And ms.Position > 0 Then
                            ms.Position = 0
                        End If
                        iReturn = GetCRC32(ms)
                        ms.Close()
                    End Using
                End If
            Catch ex As Exception When Not (boThrow)
                'sì lo so, l'ho fatto apposto
                iReturn = 0
            End Try

            Return iReturn
        End Function

        Public Function GetCRC32FromPath(ByVal sPath As String, ByVal sFilter As String, ByVal boRecursive As Boolean) As IDictionary(Of String, String)
            Dim dicResult As New Dictionary(Of String, String)(30)

            Try
                ' An empty original path tells proGetCRC32FromPath to stay in the given folder.
                ' Passing sPath as the original path turns on recursion and serves as the prefix
                ' stripped from every key.
                proGetCRC32FromPath(sPath, If(boRecursive, sPath, String.Empty), sFilter, dicResult)
            Catch ex As Exception
                ' An error at the top folder gives Nothing rather than a partial dictionary.
                dicResult = Nothing
            End Try

            Return dicResult
        End Function

        Public Function GetCRC32FromPath(ByVal sPath As String, ByVal boRecursive As Boolean) As IDictionary(Of String, String)
            Return GetCRC32FromPath(sPath, String.Empty, boRecursive)
        End Function

        Public Function GetCRC32FromPath(ByVal sPath As String) As IDictionary(Of String, String)
            Return GetCRC32FromPath(sPath, String.Empty, True)
        End Function

        Protected Overridable Function proGetCRC32FromPath(ByVal sCurrentPath As String, ByVal sOriginalPath As String, ByVal sFilter As String, ByRef dicResult As IDictionary(Of String, String)) As Boolean
            Dim boReturn As Boolean = False

            Try
                Dim lisEntries() As String

                If (String.IsNullOrEmpty(sFilter)) Then
                    ' In recursive mode, the filter applies to files only. Every subfolder is
                    ' listed and entered whatever its name.
                    lisEntries = If(String.IsNullOrEmpty(sOriginalPath), IO.Directory.GetFiles(sCurrentPath), IO.Directory.GetFileSystemEntries(sCurrentPath))
                Else
                    lisEntries = If(String.IsNullOrEmpty(sOriginalPath), IO.Directory.GetFiles(sCurrentPath, sFilter), IO.Directory.GetDirectories(sCurrentPath).Concat(IO.Directory.GetFiles(sCurrentPath, sFilter)).ToArray())
                End If

                For Each sEntry As String In lisEntries
                    Dim fileAttributes As IO.FileAttributes
                    Dim boIsDirectory As Boolean = False

                    'recursive (okay, seriously, is there a better way to detect if entry is directory??)
                    If (Not (String.IsNullOrEmpty(sOriginalPath))) Then
                        ' GetFileSystemEntries mixes files and folders, so each entry's attributes
                        ' are checked to decide whether to descend into it.
                        fileAttributes = IO.File.GetAttributes(sEntry)
                        If ((fileAttributes And IO.FileAttributes.Directory) = IO.FileAttributes.Directory) Then
                            boIsDirectory = True
                            proGetCRC32FromPath(sEntry, sOriginalPath, sFilter, dicResult)
                        End If
                    End If
                    'files only
                    If (Not (boIsDirectory)) Then
                        Dim sName As String = IO.Path.Combine(sCurrentPath, IO.Path.GetFileName(sEntry))
                        ' The key becomes relative to the root. For example, root C:\data and
                        ' entry C:\data\sub\a.txt give "sub/a.txt".
                        sName = sName.Replace(If(String.IsNullOrEmpty(sOriginalPath), sCurrentPath, sOriginalPath) & "\", String.Empty)
                        sName = sName.Replace("\"c, "/"c)

                        Try
                            Dim iCRC As Integer = GetCRC32(sEntry)
                            ' The checksum is written as uppercase hex without padding, so -1
                            ' gives "FFFFFFFF" and 255 gives "FF". A file that cannot be read is
                            ' still listed, with the value "0".
                            dicResult.Add(sName, iCRC.ToString("X"))
                        Catch ex As Exception
                            dicResult.Add(sName, "0")
                        End Try
                    End If
                Next

            Catch ex As Exception
                boReturn = False
                ' A failure inside a subfolder is swallowed, so that subtree is skipped while
                ' entries already added remain. At the root, or in non-recursive mode, it is
                ' rethrown to GetCRC32FromPath.
                If (String.IsNullOrEmpty(sOriginalPath) OrElse sCurrentPath = sOriginalPath) Then
                    Throw
                End If
            End Try

            Return boReturn
        End Function

        Public Sub New()
            ' Reflected table generation: each entry is shifted right bit by bit, and the
            ' polynomial is XORed in whenever the bit shifted out is 1.
            Dim dwPolynomial As Integer = &HEDB88320
            Dim dwCrc As Integer

            ReDim crc32Table(256)

            For i As Integer = 0 To 255
                dwCrc = i
                For j As Integer = 8 To 1 Step -1
                    If (dwCrc And &H1) Then
                        ' Clearing bit 0 makes the value even, so dividing by 2 is exact even when
                        ' it is negative. The 0x7FFFFFFF mask then clears the sign bit, which
                        ' gives an unsigned right shift by one.
                        dwCrc = CInt(((dwCrc And Not &H1) \ 2L) And &H7FFFFFFFL)
                        dwCrc = dwCrc Xor dwPolynomial
                    Else
                        dwCrc = CInt(((dwCrc And Not &H1) \ 2L) And &H7FFFFFFFL)
                    End If
                Next
                crc32Table(i) = dwCrc
            Next

        End Sub
    End Class
End Namespace
