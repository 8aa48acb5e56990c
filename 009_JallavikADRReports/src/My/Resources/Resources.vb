' The strongly typed resources (My.Resources.Resources) that the
' preview windows read; their pictures are blank placeholders (Resources.resx, blank.png).
Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' HideModuleName lets callers reach these members as My.Resources.tbrPrints16 and the like,
    ''' without writing the module name Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        ''' <summary>
        ''' Built on the first read of ResourceManager and then reused by every picture property
        ''' below, so the resource set is located once per process.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Stays Nothing until Culture is set; a Nothing culture makes GetObject use the thread's
        ''' current UI culture.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' ReferenceEquals compares the reference directly, so the manager is created only
                ' while the field is still Nothing.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must equal the name of the resource set embedded in this
                    ' assembly; if it differs, the first GetObject call throws
                    ' MissingManifestResourceException instead of returning a picture.
                    resourceMan = New Global.System.Resources.ResourceManager("Jallavik.ADR.Reports.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' Every getter below passes this value to GetObject, so setting it changes which culture's
        ''' entries all later reads return.
        ''' </summary>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property tbrDels24() As System.Drawing.Bitmap
            Get
                ' The key is the property's own name; a key with no entry makes GetObject return
                ' Nothing, and CType then yields Nothing rather than throwing.
                Return CType(ResourceManager.GetObject("tbrDels24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' Each picture comes as a pair of entries, one ending in 16 and one in 24, read in the
        ''' same way.
        ''' </summary>
        Friend ReadOnly Property tbrExports16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrExports16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrExports24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrExports24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The toolbar's page-navigation pictures (first, last, next, previous) follow, each as a
        ''' 16 and 24 pair.
        ''' </summary>
        Friend ReadOnly Property tbrPageFirsts16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPageFirsts16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPageFirsts24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPageFirsts24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPageLasts16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPageLasts16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPageLasts24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPageLasts24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPageNexts16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPageNexts16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPageNexts24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPageNexts24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The key keeps the double s of the property name; renaming either one alone breaks the
        ''' lookup, because key and entry must match exactly.
        ''' </summary>
        Friend ReadOnly Property tbrPagePreviouss16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPagePreviouss16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPagePreviouss24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPagePreviouss24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPrints16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPrints16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrPrints24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrPrints24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The tree pictures are read like the others; a missing entry comes back as Nothing.
        ''' </summary>
        Friend ReadOnly Property tbrTrees16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrTrees16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrTrees24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrTrees24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrZooms16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrZooms16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' This is the last entry: the module exposes eight 16/24 pairs, sixteen pictures in all,
        ''' each read through the shared manager and culture.
        ''' </summary>
        Friend ReadOnly Property tbrZooms24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrZooms24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
