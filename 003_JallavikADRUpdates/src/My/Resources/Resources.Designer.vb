Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Jallavik.ADR.Updates.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        '''<summary>
        '''  Looks up a localized string similar to RIFIUTI PRODOTTI DA AGRICOLTURA, ORTICOLTURA, ACQUACOLTURA, ....
        '''</summary>
        Friend ReadOnly Property CALVIVAN02() As String
            Get
                Return ResourceManager.GetString("CALVIVAN02", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to RIFIUTI DELLA PRODUZIONE, FORMULAZIONE, FORNITURA ED USO (PF....
        '''</summary>
        Friend ReadOnly Property CALVIVAN08() As String
            Get
                Return ResourceManager.GetString("CALVIVAN08", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to veicoli fuori uso appartenenti a diversi modi di trasporto (....
        '''</summary>
        Friend ReadOnly Property CALVIVAN1601() As String
            Get
                Return ResourceManager.GetString("CALVIVAN1601", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to rifiuti della pulizia di serbatoi e fusti per trasporto e st....
        '''</summary>
        Friend ReadOnly Property CALVIVAN1607() As String
            Get
                Return ResourceManager.GetString("CALVIVAN1607", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to rifiuti liquidi acquosi destinati ad essere trattati fuori s....
        '''</summary>
        Friend ReadOnly Property CALVIVAN1610() As String
            Get
                Return ResourceManager.GetString("CALVIVAN1610", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to rifiuti stabilizzati/solidificati.
        '''</summary>
        Friend ReadOnly Property CALVIVAN1903() As String
            Get
                Return ResourceManager.GetString("CALVIVAN1903", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to emulsioni clorurate.
        '''</summary>
        Friend ReadOnly Property CALVIVAN130104() As String
            Get
                Return ResourceManager.GetString("CALVIVAN130104", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to emulsioni non clorurate.
        '''</summary>
        Friend ReadOnly Property CALVIVAN130105() As String
            Get
                Return ResourceManager.GetString("CALVIVAN130105", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_Eti_1_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_Eti_1_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_Eti_1_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_Eti_1_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_Eti_1_6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_Eti_1_6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_Eti_etichetta15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_Eti_etichetta15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_PRW_1_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_PRW_1_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_PRW_1_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_PRW_1_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_PRW_1_6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_PRW_1_6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_PRW_acaldo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_PRW_acaldo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_PRW_etichetta15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_PRW_etichetta15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB011_acaldo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB011_acaldo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB020_PRW_limited() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB020_PRW_limited", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB020_limited() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB020_limited", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB021_BannerADR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB021_BannerADR", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB031_Eti_AXF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB031_Eti_AXF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB031_PRW_Eti_AXF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB031_PRW_Eti_AXF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB038_Eti_EQ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB038_Eti_EQ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB038_PRW_Eti_EQ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB038_PRW_Eti_EQ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB041_Eti_A5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB041_Eti_A5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB041_Eti_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB041_Eti_R", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB041_PRW_Eti_A5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB041_PRW_Eti_A5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB041_PRW_Eti_R() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB041_PRW_Eti_R", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB044_PRW_etichetta21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB044_PRW_etichetta21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB044_PRW_litio() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB044_PRW_litio", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB044_etichetta21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB044_etichetta21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property patchDB044_litio() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("patchDB044_litio", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
    End Module
End Namespace
