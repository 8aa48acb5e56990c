' The icon libraries by size under the names the icon manager form uses.
Namespace Jallavik.Framework.UI.Icons

    Partial Public MustInherit Class absIconManager

        ''' <summary>
        ''' Each of these five properties returns Me.Library for its enIconSize value, giving the
        ''' icon manager form a fixed name for each size; 128 and 256 pixel libraries have no
        ''' property here.
        ''' </summary>
        Public ReadOnly Property IconLibrary16 As ImageList
            Get
                Return Me.Library(enIconSize.Size16x16)
            End Get
        End Property

        Public ReadOnly Property IconLibrary24 As ImageList
            Get
                Return Me.Library(enIconSize.Size24x24)
            End Get
        End Property

        Public ReadOnly Property IconLibrary32 As ImageList
            Get
                Return Me.Library(enIconSize.Size32x32)
            End Get
        End Property

        Public ReadOnly Property IconLibrary48 As ImageList
            Get
                Return Me.Library(enIconSize.Size48x48)
            End Get
        End Property

        Public ReadOnly Property IconLibrary64 As ImageList
            Get
                Return Me.Library(enIconSize.Size64x64)
            End Get
        End Property

    End Class

End Namespace
