Option Strict On
Option Explicit On

Imports System

Namespace Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Jallavik.Macchine.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property autSistemas24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("autSistemas24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property autSistemas32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("autSistemas32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bgWinTitle01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bgWinTitle01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buNexts16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buNexts16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buNexts24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buNexts24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buPreviouss16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buPreviouss16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buPreviouss24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buPreviouss24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEM4v4s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEM4v4s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEM4v4s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEM4v4s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEM4v4s256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEM4v4s256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEM4v4s32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEM4v4s32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEM4v4s48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEM4v4s48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEMpigs256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEMpigs256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CEMpigs300() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEMpigs300", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property dbs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dbs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property exps32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("exps32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FileSharings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FileSharings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FileSharings24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FileSharings24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FileSharings32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FileSharings32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FileSharings48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FileSharings48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icona).
        '''</summary>
        Friend ReadOnly Property frmCEMICO() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("frmCEMICO", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmGlobalLoggers16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmGlobalLoggers16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmGlobalLoggers32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmGlobalLoggers32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icona).
        ''' </summary>
        Friend ReadOnly Property frmPig() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("frmPig", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmTaskSchedulers16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmTaskSchedulers16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frmTaskSchedulers32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("frmTaskSchedulers32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GenericWizardBanner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GenericWizardBanner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property imps32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("imps32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Keys32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Keys32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property loader01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loader01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property loader04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loader04", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFileBackupDBs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFileBackupDBs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFilePrintSetups16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFilePrintSetups16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFileRestoreDBs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFileRestoreDBs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFileRestoreDBs48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFileRestoreDBs48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuFolderUpdates16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuFolderUpdates16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuHelpIndexs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuHelpIndexs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuHelpSearchs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuHelpSearchs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuHelpSuggerimenti() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuHelpSuggerimenti", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLocaleENs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLocaleENs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLocaleITs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLocaleITs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuLocaleXXs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuLocaleXXs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuSearchs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuSearchs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuToolCheckLists16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuToolCheckLists16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuToolCnnOptionss16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuToolCnnOptionss16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuToolManSchemis16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuToolManSchemis16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWindowCloseAlls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWindowCloseAlls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWindowLastSessions16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWindowLastSessions16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property mnuWindowStoreCurrentSessions16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mnuWindowStoreCurrentSessions16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property palettes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("palettes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Paper01s16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Paper01s16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pigs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pigs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pigs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pigs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pigs255() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pigs255", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pigs32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pigs32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pigs55() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pigs55", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pigs64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pigs64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sessions64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sessions64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoBLOs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoBLOs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoBLOs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoBLOs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoCLOOvers32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoCLOOvers32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoDELs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoDELs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoDELs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoDELs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property statoROZs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statoROZs10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property statoRWZs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statoRWZs10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoTERs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoTERs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoTERs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoTERs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property statoZZRs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statoZZRs10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property statoZZXs10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("statoZZXs10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoZZZs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoZZZs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StatoZZZs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StatoZZZs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrAdds16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrAdds16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrAdds24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrAdds24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrBugs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrBugs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrBuys16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrBuys16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrBuys24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrBuys24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrBuys32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrBuys32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCheckUpdates16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCheckUpdates16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCloneAborts32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCloneAborts32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCloneDones32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCloneDones32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCloneRunnings32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCloneRunnings32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrConnects16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrConnects16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCopys16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCopys16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCopys24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCopys24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCuts16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCuts16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrCuts24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrCuts24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDeleteAborts32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDeleteAborts32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDeleteAborts321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDeleteAborts321", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDeleteDones32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDeleteDones32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDeleteDones321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDeleteDones321", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDeleteRunnings32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDeleteRunnings32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDeleteRunnings321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDeleteRunnings321", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDels16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDels16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrDels24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrDels24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExportAborts32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExportAborts32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExportDones32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExportDones32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExportRunnings32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExportRunnings32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExports16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExports16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExports24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExports24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExports32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExports32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrExports48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrExports48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHelps16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHelps16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHelpTopics16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHelpTopics16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHomes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHomes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHomes24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHomes24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHomes32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHomes32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHomeSettings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHomeSettings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrHomeSettings24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrHomeSettings24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrImportAborts32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrImportAborts32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrImportDones32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrImportDones32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrImportRunnings32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrImportRunnings32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrImports48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrImports48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrInfos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrInfos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManages16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManages16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManages24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManages24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManages32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManages32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManages48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManages48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManPericolis16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManPericolis16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManSegnaletica16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManSegnaletica16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManSezionis16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManSezionis16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrManUtentis16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrManUtentis16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewWizards16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewWizards16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewWizards24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewWizards24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewWizards32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewWizards32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNewWizards48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNewWizards48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNormas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNormas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrNormes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrNormes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrOpenFs24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrOpenFs24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrOptions24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrOptions24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPastes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPastes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPastes24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPastes24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPauses16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPauses16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPDF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPDF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPicture() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPicture", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPlayAlls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPlayAlls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPlays16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPlays16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrintPreviews16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrintPreviews16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrintPreviews24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrintPreviews24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrintPreviews32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrintPreviews32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrintPreviews48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrintPreviews48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrints16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrints16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrints24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrints24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrints32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrints32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPrints48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPrints48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPro01s24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPro01s24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrPros16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrPros16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrProxySettings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrProxySettings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrProxySettings24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrProxySettings24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrProxySettings32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrProxySettings32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRedos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRedos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRedos24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRedos24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrRefreshs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrRefreshs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaveAlls16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaveAlls16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaveAlls24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaveAlls24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaves16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaves16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSaves24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSaves24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSearchs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSearchs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrShares16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrShares16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrShares24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrShares24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrShutDowns16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrShutDowns16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrSocietas16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrSocietas16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrToolAdms16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrToolAdms16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrTools16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrTools16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUndos16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUndos16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUndos24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUndos24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrUtentes16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrUtentes16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewDetailss16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewDetailss16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewDetailss24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewDetailss24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewIconss16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewIconss16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewIconss24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewIconss24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewLists16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewLists16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewLists24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewLists24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewTiless16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewTiless16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tbrViewTiless24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tbrViewTiless24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TextModels16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TextModels16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TextModels32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TextModels32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdEndeds16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdEndeds16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdEndedWithErrors16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdEndedWithErrors16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdPauseds16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdPauseds16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdWaitings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdWaitings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdWorkings16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdWorkings16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property UpdZZZs16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UpdZZZs16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Wizards55b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wizards55b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
