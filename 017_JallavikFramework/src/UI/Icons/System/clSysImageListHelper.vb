' Keeps a 16-pixel and a 32-pixel ImageList and adds shell icons to them for file paths, so that
' each path or extension gets one index that can be reused. The lists are created on first read,
' or taken from a TreeView or ListView that already has them. GetImageIndexNative and
' GetImageIndex look up the same key cache in the small list, then add the missing icon to both
' lists at the same position. Callers therefore get one index that is valid in either list. Both
' methods rely on the two lists having the same number of images.
Imports Jallavik.Framework.UI.Narbware

Namespace Jallavik.Framework.UI.Icons.System

Public Class clSysImageListHelper

    ''' <summary>
    ''' Backing field for SmallImageList. A constructor can replace it with a control's own list
    ''' before the first read.
    ''' </summary>
    Private ilSmallImageList As ImageList
    Public Property SmallImageList As ImageList
        Get
            ' Created on first read with 32-bit depth, so alpha edges survive. Callers never see
            ' Nothing unless the protected setter stores it.
            If ilSmallImageList Is Nothing Then
                ilSmallImageList = New ImageList()
                ilSmallImageList.ColorDepth = ColorDepth.Depth32Bit
                ilSmallImageList.ImageSize = New Size(16, 16)
            End If
            Return ilSmallImageList
        End Get
        Protected Set(ByVal value As ImageList)
            ilSmallImageList = value
        End Set
    End Property

    Private ilLargeImageList As ImageList
    Public Property LargeImageList() As ImageList
        Get
            ' Same lazy creation as the small list, but at 32x32.
            If ilLargeImageList Is Nothing Then
                ilLargeImageList = New ImageList()
                ilLargeImageList.ColorDepth = ColorDepth.Depth32Bit
                ilLargeImageList.ImageSize = New Size(32, 32)
            End If
            Return ilLargeImageList
        End Get
        Protected Set(ByVal value As ImageList)
            ilLargeImageList = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Integer.MinValue when neither route could add an icon, not the -1 returned by
    ''' GetImageIndex.
    ''' </summary>
    Public Function GetImageIndexNative(ByVal sPath As String) As Integer
        Dim iReturn As Integer = Integer.MinValue  'Empty icon

        Dim sBasePath As String = sPath

        Dim sExt As String = String.Empty
        Dim typeofImage As Boolean = False


        ' Executables, .com files and icons carry their own icon, so they are keyed by full path.
        ' Other files share one entry per lower-cased extension. For example, "C:\a\Report.PDF"
        ' uses ".pdf", but "C:\t\app.exe" keeps its whole path. A path with no extension is keyed
        ' by the path itself.
        If IO.Path.HasExtension(sPath) Then
            sExt = IO.Path.GetExtension(sPath).ToLowerInvariant
            If sExt = ".exe" Or sExt = ".com" Or sExt = ".ico" Then
                sBasePath = sPath
            Else
                sBasePath = sExt
                typeofImage = True
            End If

        End If

        If SmallImageListCollection.ContainsKey(sBasePath) Then
            iReturn = SmallImageListCollection.IndexOfKey(sBasePath)
        Else
            ' A path not on disk always takes the extension route below. The per-file lookup runs
            ' only for existing files.
            If Not Global.System.IO.File.Exists(sPath) Then
                typeofImage = True
            End If
            If Not typeofImage Then
                Try
                    ' The new image lands at the current end of the list, so the count taken
                    ' before adding is its index. SetKeyName then names exactly that slot.
                    iReturn = SmallImageListCollection.Count
                    ImagelistFixed.AddIconOfFile(sBasePath, SmallImageList)
                    SmallImageListCollection.SetKeyName(iReturn, sBasePath)

                    ' The large list gets the same key at the same index. This keeps one returned
                    ' index valid for both lists.
                    ImagelistFixed.AddIconOfFile(sBasePath, LargeImageList)
                    LargeImageListCollection.SetKeyName(iReturn, sBasePath)

                Catch ex As Exception
                    ' If the per-file icon fails, the code falls back to the icon for the
                    ' extension instead of giving up.
                    typeofImage = True
                End Try
            End If
            If typeofImage Then
                Try
                    iReturn = SmallImageListCollection.Count
                    ImagelistFixed.AddIconOfFileExt(sBasePath, SmallImageList)
                    SmallImageListCollection.SetKeyName(iReturn, sBasePath)

                    ImagelistFixed.AddIconOfFileExt(sBasePath, LargeImageList)
                    LargeImageListCollection.SetKeyName(iReturn, sBasePath)

                Catch ex As Exception
                    iReturn = Integer.MinValue
                End Try
            End If


        End If


        Return iReturn

    End Function

    Public Function GetImageIndex(ByVal sPath As String) As Integer
        Dim iReturn As Integer = -1  'Empty icon

        Dim sBasePath As String = String.Empty

        Dim sExt As String = String.Empty
        ' Directories share one "Folder" key, and their path is swapped for the system directory.
        If IO.Directory.Exists(sPath) Then
            sPath = Environment.SystemDirectory
            sBasePath = "Folder"
        ElseIf IO.Path.HasExtension(sPath) Then
            sExt = IO.Path.GetExtension(sPath).ToLowerInvariant
            If sExt = ".exe" Or sExt = ".com" Or sExt = ".ico" Then
                sBasePath = sPath
            Else
                sBasePath = sExt
            End If

        End If

        If SmallImageListCollection.ContainsKey(sBasePath) Then
            iReturn = SmallImageListCollection.IndexOfKey(sBasePath)
        Else
            Try
                If Global.System.IO.File.Exists(sPath) Then


                    Dim ExtractedIcon As Icon = Icon.ExtractAssociatedIcon(sPath)

                    Dim targetIco16 As Icon
                    Dim targetIco32 As Icon

                    ' Icon(Icon, Size) picks the closest size stored in the extracted icon. Once
                    ' both copies exist, the source icon can be disposed.
                    targetIco16 = New Icon(ExtractedIcon, New Size(16, 16))
                    targetIco32 = New Icon(ExtractedIcon, New Size(32, 32))
                    ExtractedIcon.Dispose()

                    ' As in GetImageIndexNative, the count before adding becomes the index of the
                    ' new entry in both lists.
                    iReturn = SmallImageListCollection.Count

                    ImagelistFixed.AddFromImage(targetIco16, SmallImageListCollection)
                    SmallImageListCollection.SetKeyName(iReturn, sBasePath)



                    ' Reads the property, so the large list is created if needed and stays in
                    ' step with the small list.
                    If Not LargeImageList Is Nothing Then
                        ImagelistFixed.AddFromImage(targetIco32, LargeImageListCollection)
                        LargeImageListCollection.SetKeyName(iReturn, sBasePath)
                    End If
                    targetIco16.Dispose()
                    targetIco32.Dispose()

                Else


                    iReturn = -1
                End If
            Catch eARG As ArgumentNullException
                ' Every failure, including a null path, maps to -1.
                iReturn = -1
            Catch ex As Exception
                iReturn = -1
            End Try

        End If


        Return iReturn

    End Function

    Protected ReadOnly Property SmallImageListCollection As ImageList.ImageCollection
        Get
            Return SmallImageList.Images
        End Get
    End Property

    Protected ReadOnly Property LargeImageListCollection As ImageList.ImageCollection
        Get
            Return LargeImageList.Images
        End Get
    End Property

    ''' <summary>
    ''' Chains to the parameterless constructor first. A tree that already has an ImageList keeps
    ''' it, and that list becomes the helper's small list. Otherwise the tree is given the helper's
    ''' lazily created list.
    ''' </summary>
    Public Sub New(ByVal tv As TreeView)
        Me.New()


        If tv.ImageList Is Nothing Then
            tv.ImageList = SmallImageList
        Else
            SmallImageList = tv.ImageList
        End If

    End Sub

    ''' <summary>
    ''' Each of the ListView's two lists is handled separately. An existing list is adopted as the
    ''' helper's list, and a missing one is filled from the helper's lazy property.
    ''' </summary>
    Public Sub New(ByVal list As ListView)

        If list.SmallImageList Is Nothing Then
            list.SmallImageList = SmallImageList
        Else
            SmallImageList = list.SmallImageList
        End If

        If list.LargeImageList Is Nothing Then
            list.LargeImageList = LargeImageList
        Else
            LargeImageList = list.LargeImageList
        End If


    End Sub
    Public Sub New()
        ilSmallImageList = Nothing
        ilLargeImageList = Nothing
    End Sub


End Class
End Namespace
