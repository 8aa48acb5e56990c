' Stand-in for Shell32 (the Windows shell's COM library): a small working replacement written for
' this project. There is no COM here; a folder's details of a file are read from the file system,
' in the column order of the Windows shell (0 name, 1 size, 2 type, 3 date modified, 4 date
' created, 5 date accessed, 6 attributes, 8 owner...; columns it cannot fill are empty).
Imports System.IO

Namespace Shell32

    Public Class FolderItem
        Friend Sub New(ByVal info As FileSystemInfo)
            Me.Info = info
        End Sub

        Friend ReadOnly Property Info As FileSystemInfo

        Public ReadOnly Property Name As String
            Get
                Return Info.Name
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return Info.FullName
            End Get
        End Property

        Public ReadOnly Property IsFolder As Boolean
            Get
                Return TypeOf Info Is DirectoryInfo
            End Get
        End Property
    End Class

    Public Class Folder
        Private ReadOnly sPath As String

        Friend Sub New(ByVal path As String)
            sPath = path
        End Sub

        Public ReadOnly Property Title As String
            Get
                Return System.IO.Path.GetFileName(sPath.TrimEnd(System.IO.Path.DirectorySeparatorChar))
            End Get
        End Property

        ''' <summary>The item of that name in the folder, or Nothing.</summary>
        Public Function ParseName(ByVal name As String) As FolderItem
            Dim full As String = System.IO.Path.Combine(sPath, name)
            If File.Exists(full) Then Return New FolderItem(New FileInfo(full))
            If Directory.Exists(full) Then Return New FolderItem(New DirectoryInfo(full))
            Return Nothing
        End Function

        ''' <summary>Column iColumn of the item's details; with no item, the column's title.</summary>
        Public Function GetDetailsOf(ByVal item As Object, ByVal iColumn As Integer) As String
            Dim fi As FolderItem = TryCast(item, FolderItem)
            If fi Is Nothing Then
                Select Case iColumn
                    Case 0 : Return "Name"
                    Case 1 : Return "Size"
                    Case 2 : Return "Type"
                    Case 3 : Return "Date modified"
                    Case 4 : Return "Date created"
                    Case 5 : Return "Date accessed"
                    Case 6 : Return "Attributes"
                    Case Else : Return String.Empty
                End Select
            End If
            Dim info As FileSystemInfo = fi.Info
            Select Case iColumn
                Case 0 : Return info.Name
                Case 1 : Return If(TypeOf info Is FileInfo, String.Format("{0:N0} KB", Math.Ceiling(CType(info, FileInfo).Length / 1024.0)), String.Empty)
                Case 2 : Return If(TypeOf info Is FileInfo, (info.Extension.TrimStart("."c).ToUpperInvariant() & " File").Trim(), "File folder")
                Case 3 : Return info.LastWriteTime.ToString()
                Case 4 : Return info.CreationTime.ToString()
                Case 5 : Return info.LastAccessTime.ToString()
                Case 6 : Return priAttributes(info.Attributes)
                Case Else : Return String.Empty
            End Select
        End Function

        Private Shared Function priAttributes(ByVal a As FileAttributes) As String
            Dim s As String = String.Empty
            If (a And FileAttributes.ReadOnly) <> 0 Then s &= "R"
            If (a And FileAttributes.Hidden) <> 0 Then s &= "H"
            If (a And FileAttributes.System) <> 0 Then s &= "S"
            If (a And FileAttributes.Archive) <> 0 Then s &= "A"
            Return s
        End Function
    End Class

    ''' <summary>The shell: opens folders.</summary>
    Public Class ShellClass
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            Dim s As String = Convert.ToString(vDir)
            If Not Directory.Exists(s) Then Return Nothing
            Return New Folder(s)
        End Function
    End Class

End Namespace
