' The project's own resources: the images that its windows and lists read from My.Resources.
' The project has no resource file for them, so each is a blank placeholder of the size its
' name gives (s16, s24, s32, s48; a banner is 497x60), made once and kept.
Namespace My.Resources

    ''' <summary>
    ''' The images of the windows and lists of this part (blank placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        ''' <summary>
        ''' Cache keyed by resource name, holding either a Bitmap or an Icon, which is why the value
        ''' type is Object and each property casts. Entries are never removed, so every call for one
        ''' name returns the same instance. The module keeps ownership of it, and a caller that
        ''' disposes it disposes it for every later reader too.
        ''' </summary>
        Private ReadOnly dicImages As New Dictionary(Of String, Object)

        ''' <summary>
        ''' Returns the cached object for sName, creating it on the first request. The lock covers
        ''' both the lookup and the Add. Two threads asking for the same name at once therefore
        ''' cannot both build an image, and Add cannot meet a duplicate key. Keys use the
        ''' dictionary's default comparer, so "tbrCopys16" and "TBRCOPYS16" would be two entries.
        ''' </summary>
        Private Function Placeholder(ByVal sName As String) As Object
            Dim obj As Object = Nothing
            SyncLock dicImages
                If Not dicImages.TryGetValue(sName, obj) Then
                    ' The size comes only from the name's suffix; see PlaceholderSize.
                    Dim sz As Size = PlaceholderSize(sName)
                    ' A new Bitmap of this size has every pixel fully transparent in 32-bit ARGB,
                    ' so the image is blank.
                    Dim bmp As New Bitmap(sz.Width, sz.Height)
                    ' The suffix check is case-sensitive. Of the names below, only
                    ' frmWizardRestoreDBICO ends in "ICO". It matches no size suffix, so its icon
                    ' is built from a 32x32 bitmap.
                    If sName.EndsWith("ICO") Then
                        ' GetHicon makes an icon handle from the bitmap's pixels and
                        ' Icon.FromHandle wraps that handle. Only the Icon is stored; the bitmap
                        ' is not.
                        obj = Icon.FromHandle(bmp.GetHicon())
                    Else
                        obj = bmp
                    End If
                    ' Stored under the requested name so later calls take the TryGetValue branch
                    ' and get this same object.
                    dicImages.Add(sName, obj)
                End If
            End SyncLock
            ' On a cache hit, TryGetValue already filled obj; on a miss, obj is the object just
            ' added.
            Return obj
        End Function

        ''' <summary>
        ''' The rules are tried in order: "Banner", then "s16", "s24", "s32", "s48", else 32x32. For
        ''' example, "tbrCopys24" ends with "s24" and gives 24x24, "frmWizardBackupDBBanner" gives
        ''' 497x60, and "bgtile" matches nothing and gives 32x32.
        ''' </summary>
        Private Function PlaceholderSize(ByVal sName As String) As Size
            If sName.EndsWith("Banner") Then Return New Size(497, 60)
            For Each i As Integer In New Integer() {16, 24, 32, 48}
                ' The leading "s" is part of the suffix, so a name ending in "16" without it (such
                ' as "x16") would fall through to 32x32.
                If sName.EndsWith("s" & i) Then Return New Size(i, i)
            Next
            ' Default for names with no known suffix, including "bgtile" and names ending in
            ' "ICO".
            Return New Size(32, 32)
        End Function

        ''' <summary>
        ''' Each property passes its own name as the key. Renaming a property without keeping its
        ''' suffix changes the size it gets. The CType to Bitmap holds because only "ICO" names are
        ''' turned into Icons.
        ''' </summary>
        Friend ReadOnly Property Proxys16() As Bitmap
            Get
                Return CType(Placeholder("Proxys16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property aut000s16() As Bitmap
            Get
                Return CType(Placeholder("aut000s16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property aut001s16() As Bitmap
            Get
                Return CType(Placeholder("aut001s16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property aut255s16() As Bitmap
            Get
                Return CType(Placeholder("aut255s16"), Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' No size suffix, so this tile is 32x32.
        ''' </summary>
        Friend ReadOnly Property bgtile() As Bitmap
            Get
                Return CType(Placeholder("bgtile"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property buNexts16() As Bitmap
            Get
                Return CType(Placeholder("buNexts16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property buPreviouss16() As Bitmap
            Get
                Return CType(Placeholder("buPreviouss16"), Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The "Banner" test comes first, so this is 497x60.
        ''' </summary>
        Friend ReadOnly Property frmWizardBackupDBBanner() As Bitmap
            Get
                Return CType(Placeholder("frmWizardBackupDBBanner"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frmWizardBackupDBs48() As Bitmap
            Get
                Return CType(Placeholder("frmWizardBackupDBs48"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frmWizardRestoreDBBanner() As Bitmap
            Get
                Return CType(Placeholder("frmWizardRestoreDBBanner"), Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The only property typed Icon. Its "ICO" suffix is what makes Placeholder build an Icon,
        ''' so the CType to Icon succeeds; a Bitmap-typed property with an "ICO" name would fail its
        ''' cast.
        ''' </summary>
        Friend ReadOnly Property frmWizardRestoreDBICO() As Icon
            Get
                Return CType(Placeholder("frmWizardRestoreDBICO"), Icon)
            End Get
        End Property

        Friend ReadOnly Property frmWizardRestoreDBs32() As Bitmap
            Get
                Return CType(Placeholder("frmWizardRestoreDBs32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frmWizardRestoreDBs48() As Bitmap
            Get
                Return CType(Placeholder("frmWizardRestoreDBs48"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrAdds32() As Bitmap
            Get
                Return CType(Placeholder("tbrAdds32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrCopys16() As Bitmap
            Get
                Return CType(Placeholder("tbrCopys16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrCopys24() As Bitmap
            Get
                Return CType(Placeholder("tbrCopys24"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrCopys32() As Bitmap
            Get
                Return CType(Placeholder("tbrCopys32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrCuts16() As Bitmap
            Get
                Return CType(Placeholder("tbrCuts16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrCuts24() As Bitmap
            Get
                Return CType(Placeholder("tbrCuts24"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrCuts32() As Bitmap
            Get
                Return CType(Placeholder("tbrCuts32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrDels16() As Bitmap
            Get
                Return CType(Placeholder("tbrDels16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrDels24() As Bitmap
            Get
                Return CType(Placeholder("tbrDels24"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrDels32() As Bitmap
            Get
                Return CType(Placeholder("tbrDels32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrDirFiles16() As Bitmap
            Get
                Return CType(Placeholder("tbrDirFiles16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrDirHdds16() As Bitmap
            Get
                Return CType(Placeholder("tbrDirHdds16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrDirOPEs16() As Bitmap
            Get
                Return CType(Placeholder("tbrDirOPEs16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrHelps16() As Bitmap
            Get
                Return CType(Placeholder("tbrHelps16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPastes16() As Bitmap
            Get
                Return CType(Placeholder("tbrPastes16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPastes24() As Bitmap
            Get
                Return CType(Placeholder("tbrPastes24"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPastes32() As Bitmap
            Get
                Return CType(Placeholder("tbrPastes32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPros16() As Bitmap
            Get
                Return CType(Placeholder("tbrPros16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPros24() As Bitmap
            Get
                Return CType(Placeholder("tbrPros24"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPros32() As Bitmap
            Get
                Return CType(Placeholder("tbrPros32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrRedos16() As Bitmap
            Get
                Return CType(Placeholder("tbrRedos16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrRedos24() As Bitmap
            Get
                Return CType(Placeholder("tbrRedos24"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrRedos32() As Bitmap
            Get
                Return CType(Placeholder("tbrRedos32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrSaves16() As Bitmap
            Get
                Return CType(Placeholder("tbrSaves16"), Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The name ends in "s32", so the image is 32x32, as are the other two translator images.
        ''' </summary>
        Friend ReadOnly Property tbrTranslatorAborts32() As Bitmap
            Get
                Return CType(Placeholder("tbrTranslatorAborts32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrTranslatorDones32() As Bitmap
            Get
                Return CType(Placeholder("tbrTranslatorDones32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrTranslatorRunnings32() As Bitmap
            Get
                Return CType(Placeholder("tbrTranslatorRunnings32"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrUndos16() As Bitmap
            Get
                Return CType(Placeholder("tbrUndos16"), Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrUndos24() As Bitmap
            Get
                Return CType(Placeholder("tbrUndos24"), Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The Undo set comes in three sizes, 16, 24 and 32, chosen by the s16/s24/s32 suffix like
        ''' the Copy, Cut, Delete, Paste, Properties and Redo sets.
        ''' </summary>
        Friend ReadOnly Property tbrUndos32() As Bitmap
            Get
                Return CType(Placeholder("tbrUndos32"), Bitmap)
            End Get
        End Property

    End Module

End Namespace
