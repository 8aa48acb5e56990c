Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Jallavik.Macchine.Forms.Resources", GetType(Resources).Assembly)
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
        Friend ReadOnly Property autSistemas24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("autSistemas24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property autSistemas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("autSistemas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buDatas24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buDatas24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buFirmas24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buFirmas24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buNexts16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buNexts16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buNexts24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buNexts24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buPreviouss16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buPreviouss16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buPreviouss24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buPreviouss24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buVRNews16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buVRNews16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FileSharings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FileSharings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FTZZZLNKs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FTZZZLNKs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property imps32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("imps32", resourceCulture)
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
        Friend ReadOnly Property lockavatars64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lockavatars64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLayoutH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLayoutH", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLayoutHs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLayoutHs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLayoutT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLayoutT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLayoutTs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLayoutTs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLayoutV() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLayoutV", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLayoutVs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLayoutVs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResBMPs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResBMPs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResDOCs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResDOCs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResPDFs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResPDFs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResPPTs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResPPTs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResRTFs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResRTFs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResTXTs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResTXTs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResXLSs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResXLSs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuResZZZs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuResZZZs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuVRDel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuVRDel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuVRRen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuVRRen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property noavatars64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("noavatars64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Paper01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Paper01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pericolo01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pericolo01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Req01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Req01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Req02s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Req02s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Req03s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Req03s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ReqApp000s48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReqApp000s48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ReqApp255s48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReqApp255s48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ReqCon000s48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReqCon000s48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ReqCon001s48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReqCon001s48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ReqCon255s48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ReqCon255s48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Stato000Gs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stato000Gs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Stato001Gs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stato001Gs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Stato255Gs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stato255Gs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoBLOs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoBLOs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoBLOs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoBLOs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  The "closed" overlay of the clone progress window's icon (frmCloneProgress):
        '''  a blank placeholder.
        '''</summary>
        Friend ReadOnly Property StatoCLOOvers32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoCLOOvers32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoCon255s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoCon255s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoCon255s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoCon255s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoCREs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoCREs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoCREs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoCREs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoDELs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoDELs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoDELs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoDELs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoINUs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoINUs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoINUs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoINUs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoTERs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoTERs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoTERs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoTERs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoZZZs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoZZZs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoZZZs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoZZZs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrAdd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrAdd", resourceCulture)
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
        Friend ReadOnly Property tbrAdds24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrAdds24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCalcola16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCalcola16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDelPictures16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDelPictures16", resourceCulture)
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
        Friend ReadOnly Property tbrDels24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDels24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDownloads16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDownloads16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDowns16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDowns16", resourceCulture)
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
        Friend ReadOnly Property tbrHelps16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHelps16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrLefts16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrLefts16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrLocks16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrLocks16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrLocks24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrLocks24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewResources16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewResources16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrOpenFs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrOpenFs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrOpenFs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrOpenFs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPicturePreviews16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPicturePreviews16", resourceCulture)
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
        Friend ReadOnly Property tbrPros32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPros32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrReqApp000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrReqApp000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrReqApp255() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrReqApp255", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrReqCon000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrReqCon000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrReqCon001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrReqCon001", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrReqCon255() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrReqCon255", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrResetMa0s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrResetMa0s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrResetMa1s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrResetMa1s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrResetMa2s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrResetMa2s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRights16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRights16", resourceCulture)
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
        Friend ReadOnly Property tbrSaves24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaves24", resourceCulture)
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
        Friend ReadOnly Property tbrToolAdms16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrToolAdms16", resourceCulture)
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
        Friend ReadOnly Property tbrTools24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrTools24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUnlocks16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUnlocks16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUnlocks24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUnlocks24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUps16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUps16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Up000ZZZs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Up000ZZZs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRBand0s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRBand0s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRBand0s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRBand0s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband1s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband1s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband1s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband1s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband2s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband2s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband2s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband2s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband3s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband3s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband3s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband3s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband4s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband4s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband4s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband4s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband5s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband5s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRband5s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRband5s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VRQTabs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VRQTabs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
