' The project's own resources (My.Resources.Resources): the pictures of the wizards' buttons. Each picture is the
' blank placeholder of Resources.resx.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Jallavik.ADR.Forms.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property tbrCancels48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrCancels48", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrHelps48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrHelps48", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrNewDocCERs48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrNewDocCERs48", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrNewDocCLAs48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrNewDocCLAs48", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbrNewDocONUs48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tbrNewDocONUs48", Culture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
