Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Restituisce l'istanza di ResourceManager nella cache utilizzata da questa classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Jallavik.ADR.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Esegue l'override della proprietà CurrentUICulture del thread corrente per tutte le
        '''  ricerche di risorse eseguite utilizzando questa classe di risorse fortemente tipizzata.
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
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property adrLogos256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adrLogos256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property adrLogos32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("adrLogos32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcAlls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcAlls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcAlls24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcAlls24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcAlls32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcAlls32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcCERs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcCERs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcCERs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcCERs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcCERs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcCERs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcCLAs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcCLAs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcCLAs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcCLAs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcCLAs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcCLAs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcESEs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcESEs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcESEs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcESEs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcESEs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcESEs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcONUs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcONUs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcONUs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcONUs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcONUs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcONUs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcTRAs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcTRAs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcTRAs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcTRAs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property arcTRAs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arcTRAs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property azTMPs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("azTMPs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property azTMPs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("azTMPs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property azTMPs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("azTMPs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property azTMPs48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("azTMPs48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bgWinTitleBlue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bgWinTitleBlue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bookInfos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bookInfos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bookInfos24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bookInfos24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clock16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clock16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docCERs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docCERs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docCERs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docCERs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docCERs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docCERs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docCLAs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docCLAs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docCLAs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docCLAs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docCLAs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docCLAs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docESEs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docESEs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docESEs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docESEs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docESEs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docESEs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docONUs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docONUs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docONUs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docONUs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docONUs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docONUs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docXXXs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docXXXs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docXXXs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docXXXs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property docXXXs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("docXXXs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dummys16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dummys16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Face01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Face01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Face02s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Face02s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Face03s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Face03s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FCs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FCs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FOs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FOs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Icon simile a (Icona).
        '''</summary>
        Friend ReadOnly Property frmADRICO() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("frmADRICO", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmLogins16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmLogins16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmLogins32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmLogins32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmProAziendas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmProAziendas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmProLogos32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmProLogos32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmTranslators32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmTranslators32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeArchCERs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeArchCERs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeArchCLAs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeArchCLAs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeArchESEs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeArchESEs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeArchONUs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeArchONUs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeETIs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeETIs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeFooter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeFooter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeHeader() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeHeader", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeHeaderEN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeHeaderEN", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewCERs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewCERs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewCERs72demo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewCERs72demo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewESEs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewESEs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewESEs72demo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewESEs72demo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewONUs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewONUs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewONUs72demo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewONUs72demo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNewRPTs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNewRPTs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeNORs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeNORs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeRSSs72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeRSSs72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeRubricas72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeRubricas72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Homes32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Homes32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property homeSelect128x80() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("homeSelect128x80", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property infos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("infos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property loader03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loader03", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Materias16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Materias16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFileBackupDBs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFileBackupDBs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFilePrintSetups16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFilePrintSetups16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFileRestoreDBs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFileRestoreDBs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFolderUpdates16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFolderUpdates16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuHelpIndexs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuHelpIndexs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuHelpSearchs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuHelpSearchs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuHelpSuggerimentis16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuHelpSuggerimentis16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLocaleENs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLocaleENs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLocaleITs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLocaleITs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLocales16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLocales16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuSearchs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuSearchs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuToolCnnOptionss16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuToolCnnOptionss16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuToolsProxySettings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuToolsProxySettings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWinBottoms16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWinBottoms16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWinLefts16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWinLefts16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWinRights16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWinRights16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWinTops16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWinTops16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Normativas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Normativas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Normativas24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Normativas24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property palettes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("palettes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pannello1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pannello1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pannello2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pannello2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PRW_acquatico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PRW_acquatico", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Rifiutos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rifiutos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rootCERs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rootCERs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rptONUs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rptONUs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rptONUs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rptONUs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rptSample() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rptSample", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrAdds16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrAdds16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrAdds32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrAdds32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrBugs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrBugs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCheckUpdates16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCheckUpdates16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrClassAvas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrClassAvas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrClonas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrClonas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrConnects16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrConnects16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCopys16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCopys16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCopys32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCopys32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCuts16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCuts16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCuts32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCuts32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDels16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDels16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDels32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDels32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDocInfos32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDocInfos32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDowns24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDowns24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrEditAziendas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrEditAziendas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrEditAziendas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrEditAziendas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrEdits16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrEdits16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrEtis16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrEtis16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrEtis32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrEtis32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExports16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExports16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExports32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExports32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrFilters16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrFilters16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrFinds16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrFinds16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrGoBacks16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrGoBacks16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrGoBacks24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrGoBacks24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrGoForwards16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrGoForwards16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrGoForwards24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrGoForwards24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHelps16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHelps16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHelps24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHelps24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHomes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHomes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrLogos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrLogos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManages32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManages32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewAziendas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewAziendas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewAziendas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewAziendas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocCERs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocCERs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocCERs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocCERs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocCERs48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocCERs48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocCLAs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocCLAs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocCLAs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocCLAs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocESEs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocESEs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocESEs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocESEs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocONUs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocONUs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocONUs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocONUs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocONUs48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocONUs48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocXXXs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocXXXs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewDocXXXs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewDocXXXs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNormas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNormas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrOpacitys16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrOpacitys16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPastes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPastes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPastes32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPastes32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPDFs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPDFs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrintPreviews16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrintPreviews16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrintPreviews32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrintPreviews32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrints16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrints16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrints32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrints32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPro01s32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPro01s32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPros16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPros16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRedos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRedos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRedos32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRedos32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRSSs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRSSs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRSSs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRSSs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRubricas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRubricas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRubricas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRubricas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaveAlls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaveAlls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaveAlls32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaveAlls32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaves16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaves16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaves32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaves32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSetNulls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSetNulls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSQLites24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSQLites24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrTools16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrTools16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUndos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUndos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUndos32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUndos32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUps24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUps24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinCascades16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinCascades16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinCascades24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinCascades24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinCloseAlls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinCloseAlls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinCloseAlls24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinCloseAlls24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinCloses16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinCloses16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinCloses24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinCloses24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinOris16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinOris16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinOris24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinOris24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinVers16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinVers16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrWinVers24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrWinVers24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdZZZs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdZZZs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property URLs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("URLs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property URLs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("URLs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property URLs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("URLs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Warnings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Warnings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
