' Resources that the code reads beyond those of the resource list (the report previews
' without data and the restore wizard's icons); they are read like the others.
Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Public Module Resources

        ''' <summary>
        ''' Each property looks its object up by the property's own name; with Culture left Nothing,
        ''' the ResourceManager uses the current UI culture.
        ''' </summary>
        Public ReadOnly Property frmWizardRestoreDBICO() As System.Drawing.Icon
            Get
                ' GetObject returns Nothing when no resource has that name, so the caller then
                ' gets Nothing rather than an error.
                Return CType(ResourceManager.GetObject("frmWizardRestoreDBICO", Culture), System.Drawing.Icon)
            End Get
        End Property

        Public ReadOnly Property frmWizardRestoreDBs32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frmWizardRestoreDBs32", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' The report previews come in pairs, one name with the "en" suffix and one without;
        ''' choosing between them is left to the caller.
        ''' </summary>
        Public ReadOnly Property rptNoprwADR() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rptNoprwADR", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property rptNoprwADRen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rptNoprwADRen", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property rptNoprwCEM() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rptNoprwCEM", Culture), System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property rptNoprwCEMen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rptNoprwCEMen", Culture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
