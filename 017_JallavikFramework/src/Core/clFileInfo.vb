' Collects descriptive data about one existing file into a single object whose properties are read
' after construction. The public constructor first checks that the file exists. It then fills
' name, path, size, dates and a short supported-type code from System.IO.FileInfo. Next it asks
' the Windows shell folder object for thirty detail columns of the same file and copies selected
' column indices into the type, title, author, subject, category and comment properties. A shell
' failure is logged and leaves those properties empty, while a missing file makes the constructor
' throw.
Imports System.IO
Imports System.Data.OleDb
Imports System.Collections

Imports System.Runtime.InteropServices
Imports Jallavik.Framework.App


Namespace Jallavik.Framework.Core
    ''' <summary>
    ''' Instances can only come from the file-path constructor, because the parameterless one is
    ''' private, so every object describes a file that existed when it was built.
    ''' </summary>
    Public Class clFileInfo

#Region " Proprietà "

        ''' <summary>
        ''' Stored as Byte, with values counting up from 0. clFileStats uses the member names, via
        ''' ToString, as the ID key of each statistics row, so renaming a member changes the stored
        ''' IDs and any XML written with them.
        ''' </summary>
        Public Enum enInfoType As Byte
            FileName = 0
            FileExtension
            FileType
            FilePath
            FileSize
            FileCreationDate
            FileModificationDate
            FileTitle
            FileSubject
            FileCategory
            FileComment
            FileAuthor
            FileVersion
            FullFileName
            SupportedFileType
            ' 005: the design type code of a file of the blob manager's statistics
            DesignTypeCode
        End Enum

        ''' <summary>
        ''' Pairs one shell detail column index with the text the shell returned for it;
        ''' priGetDetailedFileInfo builds a list of these and the constructor picks them out by ID.
        ''' </summary>
        Protected Class clDetailedFileInfo

            Public Sub New(ByVal iIDNew As Integer, ByVal sValueNew As String)
                iID = iIDNew
                sValue = sValueNew
            End Sub

            Private iID As Integer
            Private sValue As String

            Public Property ID() As Integer
                Get
                    Return iID
                End Get
                Set(ByVal Value As Integer)
                    iID = Value
                End Set
            End Property

            Public Property Value() As String
                Get
                    Return sValue
                End Get
                Set(ByVal Value As String)
                    sValue = Value
                End Set
            End Property
        End Class


        ''' <summary>
        ''' From here to FileModificationDate the setters are public; priGetBaseInfo fills all of
        ''' these except FileVersion, which keeps its default 0 unless a caller sets it.
        ''' </summary>
        Private sFileName As String = String.Empty
        Public Property FileName() As String
            Get
                Return sFileName
            End Get
            Set(ByVal Value As String)
                sFileName = Value
            End Set
        End Property

        Private sFilePath As String = String.Empty
        Public Property FilePath() As String
            Get
                Return sFilePath
            End Get
            Set(ByVal Value As String)
                sFilePath = Value
            End Set
        End Property

        Private sFullFileName As String = String.Empty
        Public Property FullFileName() As String
            Get
                Return sFullFileName
            End Get
            Set(ByVal Value As String)
                sFullFileName = Value
            End Set
        End Property


        Private sFileExtension As String = String.Empty
        Public Property FileExtension() As String
            Get
                Return sFileExtension
            End Get
            Set(ByVal Value As String)
                sFileExtension = Value
            End Set
        End Property

        Private lngFileSize As Long = 0
        Public Property FileSize() As Long
            Get
                Return lngFileSize
            End Get
            Set(ByVal Value As Long)
                lngFileSize = Value
            End Set
        End Property

        Private lngFileVersion As Long = 0
        Public Property FileVersion() As Long
            Get
                Return lngFileVersion
            End Get
            Set(ByVal Value As Long)
                lngFileVersion = Value
            End Set
        End Property

        Private dtFileCreationDate As Date = Date.MinValue
        Public Property FileCreationDate() As Date
            Get
                Return dtFileCreationDate
            End Get
            Set(ByVal Value As Date)
                dtFileCreationDate = Value
            End Set
        End Property

        Private dtFileModificationDate As Date = Date.MinValue
        Public Property FileModificationDate() As Date
            Get
                Return dtFileModificationDate
            End Get
            Set(ByVal Value As Date)
                dtFileModificationDate = Value
            End Set
        End Property


        ''' <summary>
        ''' FileType through FileComment have protected setters, so only this class and subclasses
        ''' write them; the constructor fills them from shell detail columns, and they keep
        ''' String.Empty when the shell lookup fails.
        ''' </summary>
        Private sFileType As String = String.Empty
        Public Property FileType() As String
            Get
                Return sFileType
            End Get
            Protected Set(ByVal Value As String)
                sFileType = Value
            End Set
        End Property

        Private sFileTitle As String = String.Empty
        Public Property FileTitle() As String
            Get
                Return sFileTitle
            End Get
            Protected Set(ByVal Value As String)
                sFileTitle = Value
            End Set
        End Property

        Private sFileSubject As String = String.Empty
        Public Property FileSubject() As String
            Get
                Return sFileSubject
            End Get
            Protected Set(ByVal Value As String)
                sFileSubject = Value
            End Set
        End Property

        Private sFileAuthor As String = String.Empty
        Public Property FileAuthor() As String
            Get
                Return sFileAuthor
            End Get
            Protected Set(ByVal Value As String)
                sFileAuthor = Value
            End Set
        End Property

        Private sFileCategory As String = String.Empty
        Public Property FileCategory() As String
            Get
                Return sFileCategory
            End Get
            Protected Set(ByVal Value As String)
                sFileCategory = Value
            End Set
        End Property

        Private sFileComment As String = String.Empty
        Public Property FileComment() As String
            Get
                Return sFileComment
            End Get
            Protected Set(ByVal Value As String)
                sFileComment = Value
            End Set
        End Property

        ''' <summary>
        ''' Has no initializer, unlike the others, but priGetBaseInfo always assigns one of its
        ''' codes and construction either runs it or throws, so a built object never holds Nothing
        ''' here.
        ''' </summary>
        Private sSupportedFileType As String
        Public Property SupportedFileType() As String
            Get
                Return sSupportedFileType
            End Get
            Protected Set(ByVal Value As String)
                sSupportedFileType = Value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Reads the metadata the file system keeps for the path and derives the supported-type
        ''' code; there is no error handling here, so a FileInfo failure propagates out of the
        ''' constructor.
        ''' </summary>
        Private Sub priGetBaseInfo(ByVal sFile As String)

            Dim objFile As New FileInfo(sFile)

            FileName = objFile.Name
            FullFileName = objFile.FullName
            FileExtension = objFile.Extension
            FileSize = objFile.Length
            FilePath = objFile.Directory.ToString
            FileCreationDate = objFile.CreationTime
            FileModificationDate = objFile.LastWriteTime

            ' The match is case-insensitive through ToUpperInvariant: "Photo.Jpg" gives ".JPG" and
            ' so "PIC", while a file with no extension has an empty Extension and falls to "USR".
            Select Case FileExtension.ToUpperInvariant()
                Case ".BMP", ".JPG", ".JPE", ".JPEG", ".GIF", ".PNG"
                    SupportedFileType = "PIC"
                Case ".DOC", ".DOCX", ".ODT"
                    SupportedFileType = "DOC"
                Case ".XLS", ".XLW", ".XLSX", ".ODS"
                    SupportedFileType = "XLS"
                Case ".PPT", ".PPS", ".PPTX", ".ODP"
                    SupportedFileType = "PPT"
                Case ".RTF"
                    SupportedFileType = "RTF"
                Case ".TXT", ".LOG"
                    SupportedFileType = "TXT"
                Case ".PDF"
                    SupportedFileType = "PDF"
                Case ".RPT"
                    SupportedFileType = "RPT"
                Case Else
                    SupportedFileType = "USR"
            End Select

        End Sub

        ''' <summary>
        ''' Returns one clDetailedFileInfo per shell detail index, or Nothing for an empty path or
        ''' any exception; the exception goes to the application's global logger instead of being
        ''' rethrown.
        ''' </summary>
        Private Function priGetDetailedFileInfo(ByVal sFile As String) As ArrayList

            Dim arrResult As ArrayList = Nothing

            ' The constructor calls this only after File.Exists succeeded, so sFile is non-null
            ' here.
            If sFile.Length > 0 Then

                Try
                    '
                    ' Instantiate an object for the Shell 
                    '
                    Dim loShell As New Shell32.ShellClass
                    '
                    ' sets the root to the shell object for 
                    ' Getting disk Information later on 
                    '
                    Dim loFolder As Shell32.Folder = loShell.NameSpace(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(sFile)))
                    '
                    ' this object was to check all properties 
                    ' that can be received, in this it is 29. 
                    '
                    Dim loFolderItem As Shell32.FolderItem = loFolder.ParseName(Path.GetFileName(sFile))
                    Dim i As Integer
                    ' The inclusive bounds give thirty entries with IDs 0 to 29; the list grows
                    ' past its starting capacity as needed.
                    For i = 0 To 29
                        '
                        ' get the properties of the file 
                        '
                        Dim strDetail As String = loFolder.GetDetailsOf(loFolderItem, i)

                        ' The list is created lazily inside the loop, so if the first GetDetailsOf
                        ' call throws, the result is still Nothing.
                        If arrResult Is Nothing Then
                            arrResult = New ArrayList(29)
                        End If

                        arrResult.Add(New clDetailedFileInfo(i, strDetail))
                    Next

                Catch ex As Exception
                    ' Any partly filled list is dropped, so a caller sees either all entries or
                    ' none.
                    arrResult = Nothing
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

            End If

            Return arrResult
        End Function

        Private Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal sFile As String)
            Me.New()

            ' Checked before any read, so a missing, null or empty path ends in the exception
            ' below rather than in a FileInfo or shell error.
            If File.Exists(sFile) Then
                '
                ' Getting base file info
                '
                Me.priGetBaseInfo(sFile)
                '
                ' Getting detailed file info
                '
                Dim arrDetailedInfo As ArrayList = Me.priGetDetailedFileInfo(sFile)

                ' Base info is already set, so if the shell step failed only the shell-derived
                ' properties stay empty and the object is still usable.
                If Not arrDetailedInfo Is Nothing AndAlso arrDetailedInfo.Count <> 0 Then
                    Dim objInfo As clDetailedFileInfo
                    For Each objInfo In arrDetailedInfo
                        ' Only these column indices are copied; all other indices are read but
                        ' ignored. Empty shell text becomes an empty property, which clFileStats
                        ' then leaves out.
                        Select Case objInfo.ID
                            Case 2
                                Me.FileType = objInfo.Value

                            Case 9
                                Me.FileAuthor = objInfo.Value

                            Case 10
                                Me.FileTitle = objInfo.Value

                            Case 11
                                Me.FileSubject = objInfo.Value

                            Case 12
                                Me.FileCategory = objInfo.Value

                            Case 14
                                Me.FileComment = objInfo.Value

                            Case 13

                        End Select
                    Next
                End If
            Else
                ' A plain Exception, so callers such as clFileStats.SetFileInfo catch it with a
                ' general handler.
                Throw New Exception("The given File does not exist")
            End If
        End Sub
    End Class
End Namespace
